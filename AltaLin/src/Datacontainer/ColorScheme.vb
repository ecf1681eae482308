' Defines named four-colour palettes for the AxTable control and a list of them. Each ColorScheme
' keeps four MyColor values that hold "#RRGGBB" strings and parse them into red, green and blue
' components only when read. SetColorSheme pushes those components into the table's background,
' overview, even-row and odd-row colours. ColorSchemeList identifies schemes by their SchemeType
' alone, refuses a second scheme of the same type, and Reset refills it with the built-in
' palettes.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Reflection

Imports Microsoft.Win32

Imports Act.Framework

Imports System
Imports System.ComponentModel.Design.Serialization

Namespace Datacontainer
    <Serializable()> Public Class ColorScheme
        ''' <summary>
        ''' Ordered from darkest to brightest; SetColorSheme decides which table area gets each one.
        ''' </summary>
        Public Dark, Middle, Brighter, Brightest As MyColor
        Public SchemeType As ColorSchemeTypes

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The strings are stored unchecked; a malformed one only shows up later as 128 components
        ''' when the colour is read.
        ''' </summary>
        Public Sub New(ByVal Type As ColorSchemeTypes, ByVal sColorDark As String, _
                       ByVal sColorMiddle As String, ByVal sColorBrighter As String, _
                       ByVal sColorBrightest As String)
            SchemeType = Type
            Dark = New MyColor(sColorDark)
            Middle = New MyColor(sColorMiddle)
            Brighter = New MyColor(sColorBrighter)
            Brightest = New MyColor(sColorBrightest)
        End Sub

        <CLSCompliant(False)> _
        Public Sub SetColorSheme(ByRef oCurrentIZ As AxAxTable.AxCtrl)
            'Setzt das ColorScheme im AxTable Control
            If oCurrentIZ Is Nothing Then
                Exit Sub
            End If
            ' Dark fills the background, Brightest the overview area, Middle the even rows and
            ' Brighter the odd rows.
            With oCurrentIZ.Table
                .BackgroundColor(Dark.CodeRed, Dark.CodeGreen, Dark.CodeBlue)
                .OverviewColor(Brightest.CodeRed, Brightest.CodeGreen, Brightest.CodeBlue)
                .EvenColor(Middle.CodeRed, Middle.CodeGreen, Middle.CodeBlue)
                .OddColor(Brighter.CodeRed, Brighter.CodeGreen, Brighter.CodeBlue)
            End With
        End Sub

        Public Overrides Function ToString() As String
            Return SchemeType.ToString
        End Function

        Public Function IsEqualTo(ByRef Value As ColorScheme) As Boolean
            ' Only the scheme type counts: two schemes of the same type with different colours are
            ' treated as equal, which is what lets ColorSchemeList refuse a second scheme per
            ' type.
            If SchemeType = Value.SchemeType Then
                Return True
            End If
            Return False
        End Function
    End Class
    <Serializable()> Public Class MyColor
        Public ColorString As String
        Public Sub New()
        End Sub

        Public Sub New(ByVal sColorString As String)
            ColorString = sColorString
        End Sub

        Public ReadOnly Property CodeRed() As Integer
            Get
                Try
                    ' Reads characters 1 and 2 after the leading "#" as hex: for "#B81414" the
                    ' text "&HB8" converts to 184. Green uses characters 3 and 4, blue 5 and 6,
                    ' giving 20 and 20 here. A null, too short or non-hex string throws, and the
                    ' catch returns 128 for that component alone.
                    Return CType(("&H" + ColorString.Substring(1, 2)), Integer)
                Catch ex As Exception
                    Return 128
                End Try
            End Get
        End Property
        Public ReadOnly Property CodeGreen() As Integer
            Get
                Try
                    Return CType(("&H" + ColorString.Substring(3, 2)), Integer)
                Catch ex As Exception
                    Return 128

                End Try
            End Get
        End Property
        Public ReadOnly Property CodeBlue() As Integer
            Get
                Try
                    Return CType(("&H" + ColorString.Substring(5, 2)), Integer)
                Catch ex As Exception
                    Return 128

                End Try
            End Get
        End Property

        Public ReadOnly Property SystemColor() As System.Drawing.Color
            Get
                ' Builds an opaque colour from the parsed components; each falls back to 128 on
                ' its own, so a wholly unreadable string yields mid-grey (128, 128, 128).
                Return System.Drawing.Color.FromArgb(CodeRed, CodeGreen, CodeBlue)
            End Get
        End Property
    End Class
    <Serializable()> Public Class ColorSchemeList
        Inherits System.Collections.CollectionBase

        Default Public ReadOnly Property Item(ByVal Index As Integer) As ColorScheme
            Get
                Return CType(List.Item(Index), ColorScheme)
            End Get
        End Property

        ''' <summary>
        ''' Returns the scheme of that type, or Nothing when the list has none.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal ColorSchemeType As ColorSchemeTypes) As ColorScheme
            Get
                Dim Index As Integer
                Index = IndexOf(ColorSchemeType)
                If Index = -1 Then
                    Return Nothing
                Else
                    Return Item(Index)
                End If
            End Get
        End Property

        Public Sub New()
        End Sub

        Public Sub Reset()
            ' Clearing first discards any custom schemes; the thirteen built-in schemes are then
            ' added in this order, so index positions after Reset follow it.
            List.Clear()
            Add(New ColorScheme(ColorSchemeTypes.ScarletRed, "#B81414", "#FF1414", "#FF3C3C", "#FFD0D0"))
            Add(New ColorScheme(ColorSchemeTypes.Rose, "#ED6467", "#F0858C", "#F2999F", "#FAD5DC"))

            Add(New ColorScheme(ColorSchemeTypes.Chocolate, "#A36C15", "#D59124", "#FDCD81", "#FFFFE6"))
            Add(New ColorScheme(ColorSchemeTypes.Sahara, "#EABF6B", "#EEC88B", "#F1D2A0", "#FAEADB"))
            Add(New ColorScheme(ColorSchemeTypes.Butter, "#D8B414", "#EDD400", "#FFFD62", "#FFFFDB"))

            Add(New ColorScheme(ColorSchemeTypes.Orange, "#E26F14", "#FF8D14", "#FFC351", "#FFF7D0"))
            Add(New ColorScheme(ColorSchemeTypes.Lime, "#ABBF04", "#E7FA11", "#F6FD3C", "#FFFEBF"))
            Add(New ColorScheme(ColorSchemeTypes.Chameleon, "#61AE19", "#87E629", "#9EF647", "#E3FFBF"))

            Add(New ColorScheme(ColorSchemeTypes.Turquoise, "#0ABB94", "#19F4B9", "#40FBC8", "#BFFFEA"))
            Add(New ColorScheme(ColorSchemeTypes.SkyBlue, "#355F9D", "#578ED9", "#86B3E3", "#E0F0FF"))
            Add(New ColorScheme(ColorSchemeTypes.BlueSteele, "#8C9FCB", "#A5B6D6", "#B5C3DE", "#E4EBF3"))

            Add(New ColorScheme(ColorSchemeTypes.Plum, "#6F4879", "#AC7DB2", "#C193BC", "#F7E6F5"))
            Add(New ColorScheme(ColorSchemeTypes.Aluminium, "#BABDB6", "#D3D7CF", "#EEEEEC", "#FFFFFF"))

        End Sub

        Public Overloads Function Add(ByVal ColorSchemeItem As ColorScheme) As Integer
            ' A scheme whose type is already present is dropped without any message and -1 is
            ' returned, unlike Remove, which reports failures in a message box.
            If IndexOf(ColorSchemeItem) = -1 Then
                Return List.Add(ColorSchemeItem)
            End If
            Return -1
        End Function

        Public Overloads Sub Remove(ByVal Index As Integer)
            ' An out-of-range index is reported to the user in a message box rather than thrown,
            ' and the list stays unchanged.
            If Index > Count - 1 Or Index < 0 Then
                MsgBox(String.Format(ResAltaLin.ErrorWrongIndexNumber, MethodInfo.GetCurrentMethod.DeclaringType.Name, MethodInfo.GetCurrentMethod.Name, Index.ToString), MsgBoxStyle.Exclamation)
            Else
                List.RemoveAt(Index)
            End If
        End Sub

        Public Overloads Sub Remove(ByVal ColorScheme As ColorScheme)
            Dim Index As Integer
            ' Finds the stored scheme by type, so the argument need not be the same object or
            ' carry the same colours.
            Index = IndexOf(ColorScheme)
            If Index = -1 Then
                MsgBox(String.Format(ResAltaLin.ErrorWrongIndexNumber, MethodInfo.GetCurrentMethod.DeclaringType.Name, MethodInfo.GetCurrentMethod.Name, ColorScheme.ToString), MsgBoxStyle.Exclamation)
            Else
                Remove(Index)
            End If
        End Sub

        Public Function Contains(ByVal ColorScheme As ColorScheme) As Boolean
            If IndexOf(ColorScheme) = -1 Then
                Return False
            Else
                Return True
            End If
        End Function

        Private Overloads Function IndexOf(ByVal ColorSchemeItem As ColorScheme) As Integer
            Dim i As Integer
            For i = 0 To Count - 1
                If Me.Item(i).IsEqualTo(ColorSchemeItem) Then
                    Return i
                End If
            Next
            Return -1
        End Function

        Public Overloads Function IndexOf(ByVal ColorSchemeType As ColorSchemeTypes) As Integer
            Dim i As Integer
            For i = 0 To Count - 1
                If Me.Item(i).SchemeType = ColorSchemeType Then
                    Return i
                End If
            Next
            Return -1
        End Function

    End Class

End Namespace
