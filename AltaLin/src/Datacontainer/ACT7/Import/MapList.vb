' Map pairs a source Attribute with a destination Attribute and derives a text identity
' "source->destination" from their IDs. MapList keeps Maps in a CollectionBase and uses that
' identity, compared ignoring case, for lookup and for rejecting duplicates. It copies its
' contents to and from ComboBox and ListBox controls and remembers a selected Map that must match
' an entry already in the list. Searches scan the list from the start and return the first match,
' or Nothing or -1 when nothing matches.
Imports Microsoft.VisualBasic
Imports AltaLin.KeyValue
Imports AltaLin.ToStr2

Namespace Datacontainer.ACT7.Import

Public Class Map
    ''' <summary>
    ''' Both attributes start as Nothing, and ID and ToString read their IDs, so both must be set
    ''' before either is called.
    ''' </summary>
    Private m_Source As Attribute = Nothing
    Private m_Destination As Attribute = Nothing
    Private m_bIsSelected As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Source As Attribute, ByVal Destination As Attribute)
        Me.New()
        m_Source = Source
        m_Destination = Destination
    End Sub

    Public Property Source() As Attribute
        Get
            Return m_Source
        End Get
        Set(ByVal value As Attribute)
            m_Source = value
        End Set
    End Property

    Public Property Destination() As Attribute
        Get
            Return m_Destination
        End Get
        Set(ByVal value As Attribute)
            m_Destination = value
        End Set
    End Property

    Public ReadOnly Property ID() As String
        Get
            ' For example, source "Name" and destination "CustName" give "Name->CustName". MapList
            ' treats two maps with equal keys, ignoring case, as duplicates even when they are
            ' different objects.
            Return (String.Format("{0}->{1}", m_Source.ID, m_Destination.ID))
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' To prevent an error if a combobox or listbox should be filled  from a collection with an IEnumerable interface.
        If m_Source.ID.Length = 0 Then Return (String.Empty)
        ' An empty ID on either side gives empty text, so the entry appears blank in a list
        ' control.
        If m_Destination.ID.Length = 0 Then Return (String.Empty)

        ' Only when neither side wraps a table attribute is the "A (B)" form used; otherwise the
        ' text matches the ID form "A->B".
        If m_Source.Attribute Is Nothing And m_Destination.Attribute Is Nothing Then
            ' For example, "Name (CustName)".
            Return (String.Format("{0} ({1})", m_Source.ID, m_Destination.ID))
        Else
            Return (String.Format("{0}->{1}", m_Source.ID, m_Destination.ID))
        End If
    End Function
End Class


Public Class MapList
    Inherits System.Collections.CollectionBase            '' CollectionBase class 
    ''' <summary>
    ''' Set only through SelectedItem. Clear leaves this field unchanged.
    ''' </summary>
    Private m_SelectedItem As Map = Nothing

    Public Default Property Item(ByVal Index As Integer) As Map
        Get
            ' DirectCast throws if the stored object is not a Map.
            Return (DirectCast(List.Item(Index), Map))
        End Get
        Set(ByVal Value As Map)
            List.Item(Index) = Value
        End Set
    End Property

    Public Default Property Item(ByVal ID As String) As Map
        Get
            Dim Index As Integer = IndexOf(ID)

            ' An unknown ID returns Nothing instead of throwing. The setter below ignores an
            ' unknown ID.
            If Index = -1 Then Return (Nothing)
            Return (Me(Index))
        End Get
        Set(ByVal Value As Map)
            Dim Index As Integer = IndexOf(ID)

            If Index > -1 Then Me(Index) = Value
        End Set
    End Property


    ''' <summary>
    ''' Get from a given destination attribute ID the source attribute
    ''' </summary>
    ''' <param name="ID">ID for a attribute from the destination domain</param>
    ''' <returns>The source attribute which is linked.</returns>
    ''' <history>
    ''' 	27.05.2008	Created
    ''' </history>
    Public Function GetSourceAttributeFromDestinationID(ByVal ID As String) As Attribute
        ' The destination ID is compared ignoring case, and the first matching map's source is
        ' returned.
        For n As Integer = 0 To Me.Count - 1
            If String.Compare(Me(n).Destination.ID, ID, True) = 0 Then Return (Me(n).Source)
        Next
        Return (Nothing)
    End Function


#Region "CollectionBase implementation"
    Public Function Add(ByVal Item As Map) As Integer
        ' Duplicates are found by ID, not by reference. A duplicate is not added: the user gets a
        ' warning box and the call returns -1.
        If Me.Contains(Item) = False Then
            Return (List.Add(Item))
        End If
        MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "Map", Item.ToString), MsgBoxStyle.Exclamation)
        Return (-1)
    End Function

    Public Function Contains(ByVal Item As Map) As Boolean
        If IndexOf(Item.ID) = -1 Then Return (False)
        Return (True)
    End Function

    Public Function Contains(ByVal ID As String) As Boolean
        If IndexOf(ID) = -1 Then Return (False)
        Return (True)
    End Function

    ''' <summary>
    ''' Contains and the string indexer depend on this scan. It returns the first index whose ID
    ''' matches ignoring case.
    ''' </summary>
    Private Function IndexOf(ByVal ID As String) As Integer
        For n As Integer = 0 To (Me.Count - 1)
            If String.Compare(Me(n).ID, ID, True) = 0 Then Return (n)
        Next
        Return (-1)
    End Function

    Public Sub FillComboBox(ByVal oComboBox As ComboBox)
        Dim n As Integer

        With oComboBox
            .Items.Clear()
            .BeginUpdate()
            For Index As Integer = 0 To (Count - 1)
                n = .Items.Add(Me(Index))
                ' This is a reference comparison, so the selection is restored only when the
                ' stored object itself is in the list. Otherwise the fallback below selects the
                ' first entry.
                If Me(Index) Is m_SelectedItem Then
                    .SelectedIndex = n
                End If
            Next
            ' A non-empty box always ends with a selection, while an empty box keeps index -1.
            If .SelectedIndex < 0 And .Items.Count > 0 Then .SelectedIndex = 0

            .EndUpdate()
        End With
    End Sub

    Public Sub GetFromComboBox(ByVal oComboBox As ComboBox)
        Dim n As Integer

        Me.Clear()
        With oComboBox
            For Index As Integer = 0 To (.Items.Count - 1)
                ' Each item must be a Map. When Add rejects a duplicate, the index of the entry
                ' already stored under that ID is used, so the selected row still resolves to a
                ' list entry.
                n = Add(.Items(Index))
                If n = -1 Then n = IndexOf(DirectCast(.Items(Index), Map).ID)
                ' Me(n) is the stored object, which differs from the combo item when the item was
                ' a duplicate.
                If .SelectedIndex = Index Then Me.SelectedItem = Me(n)
            Next
        End With
    End Sub

    Public Sub FillListBox(ByVal oListbox As ListBox)
        With oListbox
            .Items.Clear()
            .BeginUpdate()
            For Index As Integer = 0 To (Count - 1)
                .Items.Add(Me(Index))
            Next
            .EndUpdate()
        End With
    End Sub


    Public Sub GetFromListBox(ByVal oListBox As ListBox)
        Me.Clear()
        With oListBox
            For Index As Integer = 0 To (.Items.Count - 1)
                ' Each duplicate raises its own warning box and is dropped, and no selection is
                ' taken from the list box.
                Me.Add(.Items(Index))
            Next
        End With
    End Sub

    ''' <summary>
    ''' The last seleted item in the MapList
    ''' </summary>
    ''' <history>
    ''' 	15.05.2008	Created
    ''' </history>
    Public Property SelectedItem() As Map
        Get
            Return (m_SelectedItem)
        End Get
        Set(ByVal value As Map)
            ' Contains checks by ID, so an object whose ID equals a member's ID is accepted even
            ' if it is not itself in the list.
            If Contains(value) Then
                m_SelectedItem = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' To get the attribute which define the record.
    ''' </summary>
    ''' <returns>Source attribute.</returns>
    ''' <history>
    ''' 	08.09.2008	Created
    ''' </history>
    Public ReadOnly Property PrimeSourceAttribute() As Attribute
        Get
            For n As Integer = 0 To Count - 1
                ' Only the destination's prime flag is checked, and the source of the first
                ' flagged map is returned.
                If Me(n).Destination.IsPrimeAttribute Then Return (Me(n).Source)
            Next
            Return (Nothing)
        End Get
    End Property

    ''' <summary>
    ''' To get the attribute which define the record.
    ''' </summary>
    ''' <returns>Destination attribute.</returns>
    ''' <history>
    ''' 	08.09.2008	Created
    ''' </history>
    Public ReadOnly Property PrimeDestinationAttribute() As Attribute
        Get
            For n As Integer = 0 To Count - 1
                ' The same search as PrimeSourceAttribute, except that it returns the destination
                ' side.
                If Me(n).Destination.IsPrimeAttribute Then Return (Me(n).Destination)
            Next
            Return (Nothing)
        End Get
    End Property
#End Region

End Class
End Namespace
