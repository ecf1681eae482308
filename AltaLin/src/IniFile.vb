Imports System.IO
Imports System.Text

''' <summary>
''' Writes the keys of an INI text file such as schema.ini: "[Section]" lines, each followed by its
''' "Key=Value" lines. Every call reads the file, changes it and writes it back, so the other
''' sections and keys stay. Errors are thrown to the caller.
''' </summary>
Public Class IniFile
    Private m_sFileName As String

    Public Sub New(ByVal FileName As String)
        m_sFileName = FileName
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            Return m_sFileName
        End Get
    End Property

    ''' <summary>
    ''' Replaces the value of the key, or adds the key at the end of the section, or adds the
    ''' section at the end of the file. Names of sections and keys are compared case-insensitively.
    ''' </summary>
    Public Sub WriteString(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim Lines As List(Of String) = ReadLines()
        Dim i As Integer = IndexOfSection(Lines, Section)

        If i < 0 Then
            Lines.Add("[" & Section & "]")
            Lines.Add(Key & "=" & Value)
        Else
            i += 1
            Do While i < Lines.Count AndAlso Not Lines(i).TrimStart.StartsWith("[")
                If String.Compare(Lines(i).Split("="c)(0).Trim, Key, True) = 0 Then Exit Do
                i += 1
            Loop
            If i < Lines.Count AndAlso Not Lines(i).TrimStart.StartsWith("[") Then
                Lines(i) = Key & "=" & Value
            Else
                Lines.Insert(i, Key & "=" & Value)
            End If
        End If
        File.WriteAllLines(m_sFileName, Lines.ToArray, Encoding.Default)
    End Sub

    Public Sub WriteInteger(ByVal Section As String, ByVal Key As String, ByVal Value As Integer)
        WriteString(Section, Key, Value.ToString)
    End Sub

    ''' <summary>
    ''' Removes the section with all its keys.
    ''' </summary>
    Public Sub ClearSection(ByVal Section As String)
        Dim Lines As List(Of String) = ReadLines()
        Dim i As Integer = IndexOfSection(Lines, Section)

        If i < 0 Then Exit Sub
        Do
            Lines.RemoveAt(i)
        Loop While i < Lines.Count AndAlso Not Lines(i).TrimStart.StartsWith("[")
        File.WriteAllLines(m_sFileName, Lines.ToArray, Encoding.Default)
    End Sub

    Private Function ReadLines() As List(Of String)
        If File.Exists(m_sFileName) Then Return New List(Of String)(File.ReadAllLines(m_sFileName, Encoding.Default))
        Return New List(Of String)
    End Function

    Private Function IndexOfSection(ByVal Lines As List(Of String), ByVal Section As String) As Integer
        For i As Integer = 0 To Lines.Count - 1
            If String.Compare(Lines(i).Trim, "[" & Section & "]", True) = 0 Then Return i
        Next
        Return -1
    End Function

End Class
