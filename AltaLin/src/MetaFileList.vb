''' <summary>
''' Holds MetaFile entries keyed by their full Name: lookups, Contains and Add compare names, while
''' Remove with an object compares identity. Adding a name already present shows a message box and
''' returns -1, and Copy relies on that when filling another list.
''' </summary>
<Serializable()> _
Public Class MetaFileList
    Inherits CollectionBase

    Public Default Property Item(ByVal Index As Integer) As MetaFile
        Get
            Return CType(List(Index), MetaFile)
        End Get
        Set(ByVal Value As MetaFile)
            List(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns Nothing for an unknown name; the setter ignores one, so it never adds an
    ''' entry.
    ''' </summary>
    Public Default Property Item(ByVal FullName As String) As MetaFile
        Get
            Dim iPos As Integer = IndexOf(FullName)

            If iPos = -1 Then Return Nothing
            Return CType(List(iPos), MetaFile)
        End Get
        Set(ByVal Value As MetaFile)
            Dim iPos As Integer = IndexOf(FullName)

            If iPos > -1 Then
                List(iPos) = Value
            End If
        End Set
    End Property

    Public Function Add(ByVal Item As MetaFile) As Integer
        If Not Contains(Item) Then
            Return List.Add(Item)
        Else
            MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "MetaFile", Item.ToString), MsgBoxStyle.Exclamation)
            Return -1
        End If
    End Function

    Public Function Add(ByVal Name As String, ByVal DataContainerType As String) As Integer
        Dim Item As New MetaFile(Name, DataContainerType)
        Return Add(Item)
    End Function

    Public Function Contains(ByVal MetaFile As MetaFile) As Boolean
        ' Two different objects with the same Name count as the same entry here.
        If IndexOf(MetaFile.Name) = -1 Then Return False
        Return True
    End Function

    Public Function Contains(ByVal Name As String) As Boolean
        If IndexOf(Name) = -1 Then Return False
        Return True
    End Function

    Public Overloads Sub Remove(ByVal Name As String)
        Dim iPos As Integer = IndexOf(Name)

        If iPos > -1 Then
            RemoveAt(iPos)
        End If
    End Sub

    Public Overloads Sub Remove(ByVal Metafile As MetaFile)
        Dim iPos As Integer = IndexOf(Metafile)

        If iPos > -1 Then
            RemoveAt(iPos)
        End If
    End Sub

    ''' <summary>
    ''' Each entry gets its prefix replaced; there is no duplicate check, so "A.t" and "B.t" both
    ''' become "P.t", and name lookups then find only the first.
    ''' </summary>
    Public Sub SetProjectName(ByVal ProjectName As String)
        Dim I As Integer

        For I = 0 To Me.Count - 1
            Me.Item(I).SetProjectName(ProjectName)
        Next
    End Sub

    Public Sub Copy(ByVal Target As MetaFileList)
        Dim I As Integer

        For I = 0 To Me.Count - 1
            ' Each copy gets fresh strings, and Target.Add skips, after showing its message, any
            ' name Target already holds.
            Target.Add(New MetaFile(String.Copy(Me.Item(I).Name), String.Copy(Me.Item(I).DataContainerType)))
        Next
    End Sub

    Private Overloads Function IndexOf(ByVal Metafile As MetaFile) As Integer
        Dim I As Integer

        For I = 0 To Me.Count - 1
            ' Is compares references, so an equal but separate MetaFile is not found.
            If Me.Item(I) Is Metafile Then Return I
        Next

        Return -1
    End Function

    Private Overloads Function IndexOf(ByVal Name As String) As Integer
        Dim I As Integer

        For I = 0 To Me.Count - 1
            If Me.Item(I).Name = Name Then Return I
        Next

        Return -1
    End Function

End Class
