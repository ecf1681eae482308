' Keeps an ordered, serializable list of Attribute objects whose IDs Add keeps distinct, comparing
' case-insensitively. Lookups run a linear scan through one of two private IndexOf overloads, by
' ID or by Name, and each returns the first match or -1. The string indexers turn -1 into Nothing
' on read and into a silent no-op on write.
Namespace Datacontainer
    <Serializable()> Public Class AttributeList
        Inherits System.Collections.CollectionBase

        Public Sub New()
        End Sub

        Default Public Overloads Property Item(ByVal Index As Integer) As Attribute
            Get
                Return List.Item(Index)
            End Get
            Set(ByVal Value As Attribute)
                List.Item(Index) = Value
            End Set
        End Property

        ''' <summary>
        ''' Takes the bare ID; unlike Contains(String), it does not strip the IZID prefix, so
        ''' passing an IZID finds nothing unless some stored ID itself starts with that prefix.
        ''' </summary>
        Default Public Overloads Property Item(ByVal ID As String) As Attribute
            Get
                Dim Index As Integer
                Index = IndexOf(ID)
                If Index = -1 Then
                    Return Nothing
                Else
                    Return Item(Index)
                End If
            End Get
            Set(ByVal Value As Attribute)
                Dim Index As Integer
                Index = IndexOf(ID)
                If Index > -1 Then
                    Item(Index) = Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Looks the attribute up by its Name, ignoring case; when several attributes share a name
        ''' the earliest one wins.
        ''' </summary>
        Default Public Overloads Property Item(ByVal Name As String, ByVal IsDisplayName As Boolean) As Attribute
            Get
                Dim Index As Integer
                Index = IndexOf(Name, IsDisplayName)
                If Index = -1 Then
                    Return Nothing
                Else
                    Return Item(Index)
                End If
            End Get
            Set(ByVal Value As Attribute)
                Dim Index As Integer
                Index = IndexOf(Name, IsDisplayName)
                If Index > -1 Then
                    Item(Index) = Value
                End If
            End Set
        End Property

        Public Overloads Function Add(ByVal Item As Attribute) As Integer
            ' Duplicates are judged by ID only, ignoring case, so an attribute with ID "a1" is
            ' refused when "A1" is present; the user gets a message box and the caller gets -1
            ' instead of an index.
            If Contains(Item) = False Then
                Return List.Add(Item)
            Else
                MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "Attribute", Item.ToString), MsgBoxStyle.Exclamation)
                Return -1
            End If
        End Function


        Public Function Contains(ByVal Attribute As Attribute) As Boolean
            If IndexOf(Attribute.ID) = -1 Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Function Contains(ByVal Name As String, ByVal IsDisplayName As Boolean) As Boolean
            If IndexOf(Name, IsDisplayName) = -1 Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Function Contains(ByVal ID As String) As Boolean
            'Falls das Prefix übergeben wurde, wird es entfernt
            If ID.IndexOf(ModMain.g_IZAttributeIDPrefix) = 0 And ID.Length > ModMain.g_IZAttributeIDPrefix.Length Then
                ID = ID.Substring(ModMain.g_IZAttributeIDPrefix.Length)
            End If
            If IndexOf(ID) = -1 Then
                Return False
            Else
                Return True
            End If
        End Function


        Private Function IndexOf(ByVal ID As String) As Integer
            Dim i As Integer
            For i = 0 To Count - 1
                If String.Compare(Me.Item(i).ID, ID, True) = 0 Then
                    Return i
                End If
            Next
            Return -1
        End Function

        Private Function IndexOf(ByVal Name As String, ByVal IsDisplayName As Boolean) As Integer
            Dim i As Integer
            For i = 0 To Count - 1
                If String.Compare(Me.Item(i).Name, Name, True) = 0 Then
                    Return i
                End If
            Next
            Return -1
        End Function

        Public Function GetSelectedAttributes() As AttributeList
            Dim SelectedAttributes As AttributeList
            Dim i As Integer
            SelectedAttributes = New AttributeList
            ' Builds a new list holding the same Attribute objects, not copies, so changing one
            ' through the result changes it here as well; the original order is kept.
            For i = 0 To Me.Count - 1
                If Me.Item(i).Selected Then
                    SelectedAttributes.Add(Me.Item(i))
                End If
            Next i
            Return SelectedAttributes
        End Function

    End Class

End Namespace
