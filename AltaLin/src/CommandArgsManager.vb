' Reads the program's start arguments once, in the constructor, and keeps the results in read-only
' properties. It looks for an "-o" option followed by a project file and an "-l" option followed
' by a language code. After parsing, the constructor settles the user-interface language. English
' or an unknown language becomes English only if an English satellite resource assembly sits next
' to the running assembly; otherwise it becomes German. LanguageCode, LanguageNumber and
' IZResourceFile all derive from that settled value, and each falls back to German when the value
' is not English.
Option Explicit On
Option Strict On
Option Infer On

Imports System.IO
Imports System.Reflection


Public Class CommandArgsManager

    Private m_bCommandOpenProjectExist As Boolean = False
    Private m_sCommandOpenProjectFile As String = String.Empty

    ''' <summary>
    ''' Stays Unkown until an "-l" option sets it. The constructor always replaces Unkown with
    ''' English or German.
    ''' </summary>
    Private m_lCommandUILanguage As UILanguage = UILanguage.Unkown

    'Expext the following start parameters
    Private cCommandPrefix As String = "-"
    'Command -o=open
    Private cCommandOpenProject As String = "o"
    'Command -l=language
    Private cCommandUILanguage As String = "l"

    ''' <summary>
    ''' Args must not be Nothing, because its Length is read at once. If the same option appears
    ''' twice, the later one wins.
    ''' </summary>
    Public Sub New(ByVal Args As String())

        'split the args
        If Args.Length > 0 Then
            For i As Integer = 0 To Args.Length - 1
                Dim sCommandArg As String = Args(i).Trim

                ' Only tokens of exactly two characters after trimming are options, and the match
                ' is case-sensitive. So "-O", "-open" and "/o" are all ignored.
                If sCommandArg.Length = 2 Then

                    If sCommandArg(0).ToString = cCommandPrefix Then

                        Select Case sCommandArg(1).ToString
                            Case cCommandOpenProject 'Command -o=open
                                ' An option in the last position has no value after it and is
                                ' ignored.
                                If i < Args.Length - 1 Then
                                    sCommandArg = Args(i + 1).Trim
                                    If sCommandArg.Length > 0 Then
                                        m_bCommandOpenProjectExist = True
                                        m_sCommandOpenProjectFile = sCommandArg
                                        ' Raising the loop index skips the value just used. With
                                        ' "-o a.prj -l en", i goes 0 to 2 instead of stepping
                                        ' through "a.prj".
                                        i += 1
                                    End If
                                End If
                            Case cCommandUILanguage 'Command -l=language
                                If i < Args.Length - 1 Then
                                    sCommandArg = Args(i + 1).Trim
                                    If sCommandArg.Length > 0 Then
                                        Select Case sCommandArg
                                            Case "en"
                                                m_lCommandUILanguage = UILanguage.English
                                            Case "de"
                                                m_lCommandUILanguage = UILanguage.German
                                            ' Any code other than the lower-case "en" or "de"
                                            ' still uses up its value, but it leaves the language
                                            ' Unkown.
                                            Case Else
                                                m_lCommandUILanguage = UILanguage.Unkown
                                        End Select
                                        i += 1
                                    End If
                                End If
                        End Select
                    End If
                End If
            Next 'next argument 


        End If

        ' Example: "-l fr" gives Unkown. It becomes English if the "en" satellite resource file
        ' exists, else German. A "-l de" always stays German.
        Select Case m_lCommandUILanguage
            Case UILanguage.English, UILanguage.Unkown
                If ResouceFileExist("en") Then
                    m_lCommandUILanguage = UILanguage.English
                Else
                    m_lCommandUILanguage = UILanguage.German
                End If
            Case Else
                m_lCommandUILanguage = UILanguage.German
        End Select

    End Sub

    Public ReadOnly Property CommandOpenProjectExist() As Boolean
        Get
            Return m_bCommandOpenProjectExist
        End Get
    End Property

    Public ReadOnly Property CommanOpenProjectFile() As String
        Get
            Return m_sCommandOpenProjectFile
        End Get
    End Property

    Public ReadOnly Property Language() As UILanguage
        Get
            Return m_lCommandUILanguage
        End Get
    End Property

    ''' <summary>
    ''' Anything that is not English maps to "de". After the constructor the value is only ever
    ''' English or German.
    ''' </summary>
    Public ReadOnly Property LanguageCode() As String
        Get
            Select Case m_lCommandUILanguage
                Case UILanguage.English
                    Return "en"
                Case UILanguage.German
                    Return "de"
                Case Else
                    Return "de"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' These are the Windows locale identifiers for US English (1033) and German (1031), with
    ''' German as the default.
    ''' </summary>
    Public ReadOnly Property LanguageNumber() As Integer
        Get
            Select Case m_lCommandUILanguage
                Case UILanguage.English
                    Return 1033
                Case UILanguage.German
                    Return 1031
                Case Else
                    Return 1031
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Pfad und Dateiname der welsprachigen Resource-Datei, 
    ''' wenn die angeforderte Sprache nicht im Hauptprogramm-Verzeichniss unter izrc.dll liegt.
    ''' </summary>
    Public ReadOnly Property IZResourceFile() As String
        Get
            ' Builds the path <program folder>\<LanguageCode>\izrc.dll from the folder of the
            ' executing assembly.
            Dim sExecDir As String = System.IO.Path.GetDirectoryName([Assembly].GetExecutingAssembly.Location)
            sExecDir &= System.IO.Path.DirectorySeparatorChar & LanguageCode & System.IO.Path.DirectorySeparatorChar & "izrc.dll"
            If File.Exists(sExecDir) Then
                ' A path is returned only when the language is English and the file exists. In
                ' every other case the result is Nothing.
                Select Case m_lCommandUILanguage
                    Case UILanguage.English
                        Return sExecDir
                    Case UILanguage.German
                        Return Nothing
                    Case Else
                        Return Nothing
                End Select
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Enum UILanguage As Integer
        German
        English
        Unkown
    End Enum

    ''' <summary>
    ''' Looks for the standard satellite assembly &lt;language&gt;\&lt;assembly
    ''' name&gt;.resources.dll beside the executing assembly.
    ''' </summary>
    Private Function ResouceFileExist(ByVal sLanguage As String) As Boolean
        Dim sExecDir As String = System.IO.Path.GetDirectoryName([Assembly].GetExecutingAssembly.Location)
        If Directory.Exists(sExecDir & "\" & sLanguage) Then
            If File.Exists(sExecDir & "\" & sLanguage & "\" & [Assembly].GetExecutingAssembly.GetName.Name & ".resources.dll") Then
                Return True
            End If
        End If
        Return False
    End Function

End Class
