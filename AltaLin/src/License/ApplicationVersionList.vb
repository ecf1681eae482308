' Keeps product editions in a list looked up by index or by Name, and turns those that have a code
' into two parallel arrays: GetNameArray gives their names and GetCodeArray their codes as digit
' strings. Both arrays skip the same items in the same order, so entry J of one belongs with entry
' J of the other. Adding a duplicate shows a message box rather than throwing.
Namespace License
    Public Class ApplicationVersionList
        Inherits CollectionBase

        Public Default Property Item(ByVal Index As Integer) As ApplicationVersion
            Get
                Return CType(List(Index), ApplicationVersion)
            End Get
            Set(ByVal Value As ApplicationVersion)
                List(Index) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the first item whose Name equals the argument, or Nothing when none does.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal Name As String) As ApplicationVersion
            Get
                Dim iPos As Integer = IndexOf(Name)

                If iPos > -1 Then
                    Return CType(List(iPos), ApplicationVersion)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Function Add(ByVal Item As ApplicationVersion) As Integer
            ' List.Contains compares with Equals, which ApplicationVersion does not override, so
            ' only the very same object counts as already present; a duplicate returns -1 after
            ' the message.
            If Not List.Contains(Item) Then
                Return List.Add(Item)
            Else
                MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "ApplicationVersion", Item.ToString), MsgBoxStyle.Exclamation)
                Return -1
            End If
        End Function

        Public Function Add(ByVal AppDisplayName As String, ByVal AppName As String, ByVal AppCode As String, ByVal AppType As ApplicationType) As ApplicationVersion
            Dim Item As New ApplicationVersion(AppDisplayName, AppName, AppCode, AppType)

            If Not List.Contains(Item) Then
                List.Add(Item)
                Return Item
            Else
                MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "ApplicationVersion", Item.ToString), MsgBoxStyle.Exclamation)
                Return Nothing
            End If
        End Function

        Public Function Contains(ByVal Item As ApplicationVersion) As Boolean
            Return List.Contains(Item)
        End Function

        Public Function Contains(ByVal Name As String) As Boolean
            Return IndexOf(Name) > -1
        End Function

        ''' <summary>
        ''' Uses the same Equals comparison, so only that very object is removed; an item not in the
        ''' list is ignored.
        ''' </summary>
        Public Sub Remove(ByVal Item As ApplicationVersion)
            Dim iPos As Integer = List.IndexOf(Item)

            If iPos > -1 Then
                List.RemoveAt(iPos)
            End If
        End Sub


        Public Function IndexOf(ByVal Item As ApplicationVersion) As Integer
            Return MyBase.List.IndexOf(Item)
        End Function

        ''' <summary>
        ''' Linear scan by Name; when names repeat, the first match wins.
        ''' </summary>
        Public Function IndexOf(ByVal AppName As String) As Integer
            Dim I As Integer

            For I = 0 To List.Count - 1
                If Me.Item(I).Name = AppName Then
                    Return I
                End If
            Next

            Return -1
        End Function

        Public Function GetCodeArray() As String()
            Dim aText As String()
            Dim I As Integer
            Dim J As Integer

            Dim iCount As Integer = GetCountWithCode()
            ' With no coded items iCount is 0, and ReDim to an upper bound of -1 gives an empty
            ' array.
            ReDim aText(iCount - 1)

            J = 0
            For I = 0 To List.Count - 1
                ' A Nothing code is skipped as well, because VB compares Nothing as equal to an
                ' empty string.
                If Me.Item(I).Code <> String.Empty Then
                    aText(J) = GetASCIIValuesOfString(Me.Item(I).Code)
                    J = J + 1
                End If
            Next
            Return aText
        End Function

        Public Function GetNameArray() As String()
            Dim aText As String()
            Dim I As Integer
            Dim J As Integer

            Dim iCount As Integer = GetCountWithCode()
            ReDim aText(iCount - 1)

            J = 0
            For I = 0 To List.Count - 1
                If Me.Item(I).Code <> String.Empty Then
                    aText(J) = Me.Item(I).Name
                    J = J + 1
                End If
            Next
            Return aText
        End Function

        ''' <summary>
        ''' Joins the decimal character codes with no separator, so "AB" gives "6566" and the result
        ''' is digits only.
        ''' </summary>
        Private Function GetASCIIValuesOfString(ByVal sText As String) As String
            Dim I As Integer
            Dim sASCII As String = String.Empty

            For I = 0 To sText.Length - 1
                sASCII &= Asc(sText.Chars(I)).ToString.Trim
            Next

            Return sASCII
        End Function

        Private Function GetCountWithCode() As Integer
            Dim I As Integer
            Dim iCount As Integer = 0

            For I = 0 To List.Count - 1
                If Me.Item(I).Code <> String.Empty Then
                    iCount = iCount + 1
                End If
            Next

            Return iCount
        End Function

    End Class
End Namespace
