' Downloads one web page into memory and finds regular-expression matches in it, reporting
' failures through SetError instead of throwing. The constructor stores a URL template, optional
' format arguments and a compiled pattern. Browse fills HTMLCode, Search runs the pattern over
' that text, and MatchCount and Match read the stored matches. Browse and Search each clear the
' error first, so the error state reflects only the latest of them. Browse must run before Search,
' since Search on empty text drops any earlier matches.
Imports System.Net
Imports System.Text


Public Class HTTPBrowser
    Inherits BaseErrorMessage

    Private m_sURL As String
    Private m_aURLArgs As String()
    Private m_sRegExp As String
    Private m_sHTMLCode As String
    Private m_oRegExp As Text.RegularExpressions.Regex
    Private m_oMatches As Text.RegularExpressions.MatchCollection


    Public ReadOnly Property HTMLCode() As String
        Get
            Return m_sHTMLCode
        End Get
    End Property


    Public Sub New()
        m_sURL = String.Empty
        m_aURLArgs = Nothing
        m_sRegExp = String.Empty
        m_sHTMLCode = String.Empty
    End Sub

    Public Sub New(ByVal URL As String, ByVal Args As String(), ByVal RegExp As String, ByVal RegOptions As Text.RegularExpressions.RegexOptions)
        m_sURL = URL
        m_aURLArgs = Args
        m_sRegExp = RegExp

        ' An empty pattern leaves m_oRegExp unset, and a pattern that fails to compile is recorded
        ' through SetError instead of thrown.
        If m_sRegExp.Length > 0 Then
            Try
                m_oRegExp = New Text.RegularExpressions.Regex(m_sRegExp, RegOptions)
            Catch ex As Exception
                SetError(ex.Message)
            End Try
        End If
    End Sub

    Public Sub Browse()
        Dim bBuffer(8191) As Byte
        Dim iReadCount As Integer
        Dim iRunCount As Integer
        Dim oEncoding As Encoding
        Dim oWebRequest As HttpWebRequest
        Dim oWebResponse As HttpWebResponse
        Dim oStream As IO.Stream
        Dim oHTMLBuffer As StringBuilder
        Dim sURL As String

        ClearError()
        m_sHTMLCode = String.Empty

        ' With arguments the URL is a format template: "find?q={0}" with Args {"abc"} becomes
        ' "find?q=abc".
        If m_aURLArgs Is Nothing Then
            sURL = m_sURL
        Else
            sURL = String.Format(m_sURL, m_aURLArgs)
        End If

        ' A failure creating or sending the request is recorded and ends the call with HTMLCode
        ' still empty.
        Try
            oWebRequest = WebRequest.Create(sURL)
        Catch ex As Exception
            SetError(ex.Message)
            Exit Sub
        End Try

        Try
            oWebResponse = oWebRequest.GetResponse()
        Catch ex As Exception
            SetError(ex.Message)
            Exit Sub
        End Try

        oStream = oWebResponse.GetResponseStream()
        iRunCount = 0
        oEncoding = System.Text.Encoding.UTF8
        oHTMLBuffer = New StringBuilder
        ' Reads in 8192-byte chunks (the array's upper bound is 8191) until Read returns 0 at end
        ' of stream; DoEvents lets the window process messages between chunks of a slow download.
        Do
            iReadCount = oStream.Read(bBuffer, 0, bBuffer.Length)
            If iReadCount > 0 Then
                oHTMLBuffer.Append(oEncoding.GetString(bBuffer, 0, iReadCount))
                Application.DoEvents()
            End If

            iRunCount += 1
        Loop While iReadCount <> 0

        m_sHTMLCode = oHTMLBuffer.ToString()
        oStream.Close()
        oWebResponse.Close()

    End Sub

    Public Sub Search()
        ClearError()
        ' Empty text clears any previous matches, so MatchCount falls back to 0.
        If m_sHTMLCode.Length = 0 Then
            m_oMatches = Nothing
            Exit Sub
        End If

        Try
            m_oMatches = m_oRegExp.Matches(m_sHTMLCode)
        Catch ex As Exception
            SetError(ex.Message)
        End Try
    End Sub

    Public ReadOnly Property MatchCount() As Integer
        Get
            If m_oMatches Is Nothing Then
                Return 0
            Else
                Return m_oMatches.Count
            End If
        End Get
    End Property

    Default Public ReadOnly Property Match(ByVal lIndex As Integer, ByVal GroupName As String) As String
        Get
            ' An index outside 0 to MatchCount - 1 yields an empty string, and a group name the
            ' pattern lacks also gives an empty value because that group's text is empty.
            If lIndex < 0 Or lIndex > (MatchCount - 1) Then Return String.Empty

            Try
                Return m_oMatches(lIndex).Groups(GroupName).ToString.Trim
            Catch ex As Exception
                SetError(ex.Message)
                Return String.Empty
            End Try
        End Get
    End Property

End Class
