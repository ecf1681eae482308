#Region " Imports "
Imports System.Data.SqlClient
#End Region

Namespace Datacontainer.ACT7

   ''' -----------------------------------------------------------------------------
   ''' Project	 : AltaLin
   ''' Class	 : Datacontainer.ACT7.ACTFieldList	
   ''' 
   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' This is a container to contain fields, if one data query for act! will be undertaking.
   ''' 
   ''' This will contain all fields for our data-queries, therefore it is needed to contain 
   ''' the GUID of the field in the database.
   ''' 
   ''' This is required, to build up FieldFilters, if the designer already selected.
   ''' 
   ''' No fields will be held in this container outside of ACTfieldtable
   ''' </summary>
   ''' -----------------------------------------------------------------------------
   Public Class ACTFieldList
      Inherits CollectionBase

      ''' -----------------------------------------------------------------------------
      ''' <summary>
      ''' Constructor for a collection of fields, the FieldItems will be created via DataReader
      ''' </summary>
      ''' <param name="drFields" type="SqlClient.SqlDataReader">The field is a row of DataReader</param>
      ''' -----------------------------------------------------------------------------
      Public Sub New(ByVal drFields As SqlDataReader)
         ' The reader is consumed to its end and closed here, so callers must not read it
         ' afterwards. A Nothing reader leaves an empty list.
         If drFields Is Nothing Then
            Exit Sub
         End If

         If drFields.HasRows Then
            While drFields.Read
               ' A row that fails conversion in ACTField throws out of this constructor, so no
               ' partial list is returned.
               Dim FieldItem As New ACTField(drFields)
               Me.Add(FieldItem)
            End While
         End If

         drFields.Close()
      End Sub

      Public Sub New()
      End Sub

      Default Public ReadOnly Property Item(ByVal Index As Integer) As ACTField
         Get
            ' An index outside 0 to Count-1 throws, unlike the Guid and name overloads, which
            ' return Nothing.
            Return CType(Me.List.Item(Index), ACTField)
         End Get
      End Property

      Default Public ReadOnly Property Item(ByVal ID As System.Guid) As ACTField
         Get
            Dim nIndex As Integer

            nIndex = Me.IndexOf(ID)

            ' A missing id returns Nothing, so callers must test the result.
            If nIndex = -1 Then _
               Return Nothing

            Return Me.Item(nIndex)
         End Get
      End Property

      Default Public ReadOnly Property Item(ByVal Name As String) As ACTField
         Get
            Dim nIndex As Integer

            ' This matches the internal Name, not DisplayName, and ignores case.
            nIndex = Me.IndexOf(Name)

            If nIndex = -1 Then _
               Return Nothing

            Return Me.Item(nIndex)
         End Get
      End Property

      Default Public ReadOnly Property Item(ByVal Name As String, ByVal DisplayName As Boolean) As ACTField
         Get
            Dim nIndex As Integer

            ' With DisplayName True, display names are searched instead; if several fields share
            ' one, the first in list order wins.
            nIndex = Me.IndexOf(Name, DisplayName)

            If nIndex = -1 Then _
               Return Nothing

            Return Me.Item(nIndex)
         End Get
      End Property

      ''' -----------------------------------------------------------------------------
      ''' <summary>
      ''' Adds an Item to the collection / list
      ''' </summary>
      ''' <param name="Item" type="ActField">The Item to add</param>
      ''' -----------------------------------------------------------------------------
      Public Sub Add(ByVal Item As ACTField)
         If Not Me.List.Contains(Item.Name) Then
            Me.List.Add(Item)
         Else
            MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "ACTField", Item.ToString), MsgBoxStyle.Exclamation)
         End If
      End Sub ' Add

      Public Function Contains(ByVal ACTFieldItem As ACTField) As Boolean
         Return Me.List.Contains(ACTFieldItem)
      End Function
      Public Function Contains(ByVal Name As String) As Boolean
         Return IndexOf(Name) > -1
      End Function
      Public Function Contains(ByVal Name As String, ByVal DisplayName As Boolean) As Boolean
         Return IndexOf(Name, DisplayName) > -1
      End Function

      Public Function IndexOf(ByVal ACTFieldItem As ACTField) As Integer
         Return Me.List.IndexOf(ACTFieldItem)
      End Function
      Public Function IndexOf(ByVal ID As Guid) As Integer
         Dim nItem As Integer

         For nItem = 0 To Me.Count - 1
            ' This is a linear search, and the first field with an equal GUID wins.
            If Me.Item(nItem).ID.CompareTo(ID) = 0 Then
               Return nItem
            End If
         Next

         Return -1
      End Function
      Public Function IndexOf(ByVal Name As String) As Integer

         Return Me.IndexOf(Name, False)
      End Function
      Public Function IndexOf(ByVal Name As String, ByVal DisplayName As Boolean) As Integer
         Dim nItem As Integer
         If DisplayName Then
            For nItem = 0 To Me.Count - 1
               ' String.Compare with ignoreCase True uses the current culture, so "company" and
               ' "COMPANY" match.
               If String.Compare(Me.Item(nItem).DisplayName, Name, True) = 0 Then
                  Return nItem
               End If
            Next
         Else
            For nItem = 0 To Me.Count - 1
               If String.Compare(Me.Item(nItem).Name, Name, True) = 0 Then
                  Return nItem
               End If
            Next
         End If

         Return -1
      End Function
      ''' -----------------------------------------------------------------------------
      ''' <summary>
      ''' Removes an Item from the collection / list
      ''' </summary>
      ''' <param name="ACTFieldItem"></param>
      ''' -----------------------------------------------------------------------------
      Public Sub Remove(ByVal ACTFieldItem As ACTField)
         ' CollectionBase throws ArgumentException when the item is not in the list.
         Me.List.Remove(ACTFieldItem)
      End Sub

      ''' -----------------------------------------------------------------------------
      ''' <summary>
      ''' Clears the Referenzlinknumbers of the ReferenceField to 0, to recalculate them for the next query
      ''' </summary>
      ''' -----------------------------------------------------------------------------
      Public Sub ClearRefLinkNumbers()
         Dim nItem As Integer
         For nItem = 0 To Me.Count - 1
            ' Fields without a Reference are skipped. Both link numbers go back to 0 so the next
            ' query can number them from scratch.
            If Not Me.Item(nItem).Reference Is Nothing Then
               Me.Item(nItem).Reference.LinkNumber = 0
               Me.Item(nItem).Reference.SubLinkNumber = 0
            End If
         Next nItem
      End Sub


   End Class

End Namespace
