' Console entry point that installs or removes a plugin file in the folders reported by
' ACTApplication, checks whether that application is running, runs one session of it with the
' "de-DE" folder under its install folder renamed, and adds or removes folders in the probing
' privatePath attribute of an exe's .config file. Main reads the string options up front into
' module fields through GetStringOption and GetSecondStringOption. It then takes at most one of
' the install or remove branches, which return at once; otherwise the flag and probe-path actions
' run in order. Both probe-path routines load the config with ConfigXmlDocument, resolve the
' probing element and its privatePath attribute through the TryGetOrCreate helpers, rewrite the
' semicolon list and save. Output goes through DumpMsg and the DumpError overloads, and Main's
' return value is the exit code, 0 for success and 1 for failure.
Imports System.IO
Imports System.Windows.Forms

Module Module1
    ''' <summary>
    ''' Options are recognised only when an argument starts with this marker; the text after it is
    ''' compared without regard to case, so "/I" and "/i" are the same option.
    ''' </summary>
    Const cOptionMarker As String = "/"
    Const cStringOptionRemovePlugin As String = "r"
    Const cStringOptionInstallPlugin As String = "i"
    ''' <summary>
    ''' These three flag names are matched by GetBooleanOption, which tests whether the name occurs
    ''' anywhere inside a marker-prefixed argument rather than testing for equality.
    ''' </summary>
    Const cBooleanOptionACTRuns As String = "actruns"
    Const cBooleanOptionStartEnglish As String = "startenglish"
    Const cBooleanOptionStartGerman As String = "startgerman"
    ''' <summary>
    ''' Each probe-path option takes two following arguments: first the exe path, then a
    ''' semicolon-separated folder list.
    ''' </summary>
    Const cStringOptionAddProbePath As String = "addprobepath"
    Const cStringOptionRemoveProbePath As String = "removeprobepath"
    ''' <summary>
    ''' Filled by Main from the arguments; an absent option leaves an empty string rather than
    ''' Nothing, because the getters return String.Empty and Main trims that.
    ''' </summary>
    Dim m_sPluginFileToInstall As String
    Dim m_sPluginFileToRemove As String
    Dim m_sPluginFileNameOnly As String
    ''' <summary>
    ''' Second argument after /R; removal only proceeds when it equals "all", ignoring case.
    ''' </summary>
    Dim m_sRemoveExtraOption As String
    Dim m_sAddProbePathExeFile As String
    Dim m_sAddProbePathSubFolders As String
    Dim m_sRemoveProbePathExeFile As String
    Dim m_sRemovePathSubFolders As String
    ''' <summary>
    ''' Receives the install folder first, only to check that one is reported, and is then replaced
    ''' by the plugin folder used for copying, deleting and messages.
    ''' </summary>
    Dim m_sPluginFolder As String
    ''' <summary>
    ''' Created on first need and then reused, so the /ACTRuns check and
    ''' DoRunActWithEnglishResources share one instance when both run.
    ''' </summary>
    Dim m_ACTApp As ACTApplication


    ''' <summary>
    ''' With no arguments, Main prints usage and waits for Enter. Install and remove each return
    ''' directly, so a command with /I never reaches /R or the later options. The remaining actions
    ''' run in sequence, and each one that runs may overwrite nErrorLevel, so the exit code reflects
    ''' the last action that set it.
    ''' </summary>
    <STAThread()>
    Function Main(ByVal Args() As String) As Integer
        Dim nErrorLevel As Integer = 0
        DumpTitle()
        Select Case Args.Length
            Case 0
                DumpInfo()
                DumpEnter()
            Case Else
                ' Trim is safe here because a missing option yields String.Empty. For "/R Foo.dll
                ' ALL", GetStringOption returns "Foo.dll" and GetSecondStringOption returns "ALL".
                m_sPluginFileToInstall = GetStringOption(Args, cStringOptionInstallPlugin).Trim
                m_sPluginFileToRemove = GetStringOption(Args, cStringOptionRemovePlugin).Trim
                m_sRemoveExtraOption = GetSecondStringOption(Args, cStringOptionRemovePlugin).Trim
                m_sAddProbePathExeFile = GetStringOption(Args, cStringOptionAddProbePath).Trim
                m_sAddProbePathSubFolders = GetSecondStringOption(Args, cStringOptionAddProbePath).Trim
                m_sRemoveProbePathExeFile = GetStringOption(Args, cStringOptionRemoveProbePath).Trim
                m_sRemovePathSubFolders = GetSecondStringOption(Args, cStringOptionRemoveProbePath).Trim
                If m_sPluginFileToInstall.Length > 0 Then
                    DumpMsg(Resource.MsgInstallingPlugin)
                    ' A path without a colon (no drive letter) is taken relative to the
                    ' installer's own folder: "Foo.dll" becomes "<app folder>\Foo.dll" and
                    ' "sub\Foo.dll" becomes "<app folder>\sub\Foo.dll".
                    If m_sPluginFileToInstall.IndexOf(":") < 0 Then
                        m_sPluginFileToInstall = String.Format("{0}\{1}", GetAppFolder(), m_sPluginFileToInstall)
                    End If
                    If System.IO.File.Exists(m_sPluginFileToInstall) = False Then
                        DumpError(Resource.ErrUnableToFindFileX, m_sPluginFileToInstall)
                        Return 1
                    End If
                    m_ACTApp = New ACTApplication
                    ' Only the emptiness of the install folder is checked. The plugin folder that
                    ' replaces it must exist as a directory.
                    m_sPluginFolder = m_ACTApp.GetFolder(ACTApplication.FolderType.Install).Trim
                    If m_sPluginFolder.Length = 0 Then
                        DumpError(Resource.ErrNoACTInstallationFolder)
                        Return 1
                    End If
                    m_sPluginFolder = m_ACTApp.GetFolder(ACTApplication.FolderType.Plugin)
                    If System.IO.Directory.Exists(m_sPluginFolder) = False Then
                        DumpError(Resource.ErrNoACTPluginFolderX, m_sPluginFolder)
                        Return 1
                    End If
                    ' Copying is refused while the application runs, and this check comes before
                    ' any file is touched.
                    If m_ACTApp.IsRunning Then
                        DumpError(Resource.ErrACTApplicationIsRunning)
                        Return 1
                    End If
                    m_sPluginFileNameOnly = System.IO.Path.GetFileName(m_sPluginFileToInstall)
                    Try
                        ' Overwrite is True, so an existing plugin of the same name is replaced;
                        ' the target keeps the source file name.
                        System.IO.File.Copy(m_sPluginFileToInstall, m_sPluginFolder & "\" & m_sPluginFileNameOnly, True)
                    Catch ex As Exception
                        DumpError(ex, Resource.ErrCopyPluginFileXToY, m_sPluginFileToInstall, m_sPluginFolder)
                        Return 1
                    End Try
                    ' This is reached only after the copy succeeded; a failed copy returns before
                    ' it.
                    m_ACTApp.ClearPluginDependency()
                    DumpMsg(String.Format(Resource.MsgFileXInstalledInY, m_sPluginFileNameOnly, m_sPluginFolder))
                    Return 0
                End If
                ' Removal needs both a file name and the literal second argument "all" in any
                ' case; "/R Foo.dll" alone falls through to the later options. The name is taken
                ' relative to the plugin folder, not the app folder.
                If m_sPluginFileToRemove.Length > 0 And String.Compare(m_sRemoveExtraOption, "all", True) = 0 Then
                    DumpMsg(Resource.MsgRemovingPlugin)
                    m_ACTApp = New ACTApplication
                    m_sPluginFolder = m_ACTApp.GetFolder(ACTApplication.FolderType.Install).Trim
                    If m_sPluginFolder.Length = 0 Then
                        DumpError(Resource.ErrNoACTInstallationFolder)
                        Return 1
                    End If
                    m_sPluginFolder = m_ACTApp.GetFolder(ACTApplication.FolderType.Plugin)
                    If System.IO.Directory.Exists(m_sPluginFolder) = False Then
                        DumpError(Resource.ErrNoACTPluginFolderX, m_sPluginFolder)
                        Return 1
                    End If
                    If m_ACTApp.IsRunning Then
                        DumpError(Resource.ErrACTApplicationIsRunning)
                        Return 1
                    End If
                    m_sPluginFileToRemove = String.Format("{0}\{1}", m_sPluginFolder, m_sPluginFileToRemove)
                    m_sPluginFileNameOnly = System.IO.Path.GetFileName(m_sPluginFileToRemove)
                    ' A file that is already absent counts as success, so running the same removal
                    ' twice still returns 0.
                    If System.IO.File.Exists(m_sPluginFileToRemove) = False Then
                        DumpMsg(String.Format(Resource.MsgFileXAlreadyRemovedInY, m_sPluginFileNameOnly, m_sPluginFolder))
                        Return 0
                    End If
                    Try
                        System.IO.File.Delete(m_sPluginFileToRemove)
                    Catch ex As Exception
                        DumpError(ex, Resource.ErrUnableToRemovePluginFileXInFolderY, m_sPluginFileToRemove, m_sPluginFolder)
                        Return 1
                    End Try
                    m_ACTApp.ClearPluginDependency()
                    DumpMsg(String.Format(Resource.MsgFileXRemovedInY, m_sPluginFileNameOnly, m_sPluginFolder))
                    Return 0
                End If
                ' Exit code 1 here means the application is not running; when it is running,
                ' nErrorLevel keeps its previous value.
                If GetBooleanOption(Args, cBooleanOptionACTRuns) Then
                    If m_ACTApp Is Nothing Then m_ACTApp = New ACTApplication
                    If m_ACTApp.IsRunning Then
                        DumpMsg(Resource.MsgActIsRunning)
                    Else
                        DumpMsg(Resource.MsgActIsNotRunning)
                        nErrorLevel = 1
                    End If
                End If
                ' The result of the session replaces any exit code set by /ACTRuns.
                If GetBooleanOption(Args, cBooleanOptionStartEnglish) Then
                    nErrorLevel = DoRunActWithEnglishResources()
                End If
                ' Both the exe path and the folder list must be present; if only one is given, the
                ' option is ignored without a message.
                If String.IsNullOrEmpty(m_sAddProbePathExeFile) = False And String.IsNullOrEmpty(m_sAddProbePathSubFolders) = False Then
                    nErrorLevel = DoAddSubFoldersToProbePath(m_sAddProbePathExeFile, m_sAddProbePathSubFolders)
                End If
                If String.IsNullOrEmpty(m_sRemoveProbePathExeFile) = False And String.IsNullOrEmpty(m_sRemovePathSubFolders) = False Then
                    nErrorLevel = DoRemoveSubFoldersToProbePath(m_sRemoveProbePathExeFile, m_sRemovePathSubFolders)
                End If
        End Select
        Return nErrorLevel
    End Function

    Private Sub DumpMsg(ByVal MessageText As String)
        Console.WriteLine()
        Console.WriteLine(MessageText)
    End Sub
    ''' <summary>
    ''' The exception overloads fill the {0}..{2} placeholders with String.Format and append the
    ''' exception message on its own line. Every overload ends in the single-string version below.
    ''' </summary>
    Private Sub DumpError(ByVal Ex As Exception, ByVal ErrorText As String, ByVal Value1 As String, ByVal Value2 As String, ByVal Value3 As String)
        DumpError(String.Format(ErrorText, Value1, Value2, Value3) & Environment.NewLine & Ex.Message)
    End Sub
    Private Sub DumpError(ByVal Ex As Exception, ByVal ErrorText As String, ByVal Value1 As String, ByVal Value2 As String)
        DumpError(String.Format(ErrorText, Value1, Value2) & Environment.NewLine & Ex.Message)
    End Sub
    Private Sub DumpError(ByVal Ex As Exception, ByVal ErrorText As String, ByVal Value As String)
        DumpError(String.Format(ErrorText, Value) & Environment.NewLine & Ex.Message)
    End Sub
    Private Sub DumpError(ByVal Ex As Exception, ByVal ErrorText As String)
        DumpError(ErrorText & Environment.NewLine & Ex.Message)
    End Sub
    Private Sub DumpError(ByVal ErrorText As String, ByVal Value1 As String, ByVal Value2 As String, ByVal Value3 As String)
        DumpError(String.Format(ErrorText, Value1, Value2, Value3))
    End Sub
    Private Sub DumpError(ByVal ErrorText As String, ByVal Value1 As String, ByVal Value2 As String)
        DumpError(String.Format(ErrorText, Value1, Value2))
    End Sub
    Private Sub DumpError(ByVal ErrorText As String, ByVal Value As String)
        DumpError(String.Format(ErrorText, Value))
    End Sub
    Private Sub DumpError(ByVal ErrorText As String)
        Console.WriteLine()
        ' The message is prefixed with Resource.WordError and surrounded by blank lines.
        Console.WriteLine(Resource.WordError & ": {0}", ErrorText)
        Console.WriteLine()
    End Sub
    Private Sub DumpTitle()
        Console.WriteLine()
        Console.WriteLine("ACTPluginInstaller © 2006-2022 by DalraRel")
    End Sub
    Private Sub DumpInfo()
        Console.WriteLine("ACTPluginInstaller [/R PluginFile ALL] [/I [Path\]PluginFile] [/AddProbePath ""[Path\]ExeFile"" ""Folder1;Folder2;...""] [/RemoveProbePath ""[Path\]ExeFile"" ""Folder1;Folder2;...""]")
        Console.WriteLine("Options:")
        Console.WriteLine("/R : Remove Plugin")
        Console.WriteLine("/I : Install Plugin")
        Console.WriteLine("/ACTRuns : Check for running Act!")
        Console.WriteLine("/AddProbePath : Adds folders to the node ""configuration/runtime/assemblyBinding/probing"" in the configuration file of the exe file")
        Console.WriteLine("/RemoveProbePath : Removes folders from the node ""configuration/runtime/assemblyBinding/probing"" in the configuration file of the exe file")
    End Sub
    Private Sub DumpEnter()
        Console.WriteLine(Resource.MsgPressEnter)
        Console.ReadLine()
    End Sub
    Private Function GetBooleanOption(ByVal Args() As String, ByVal OptionChar As String) As Boolean
        For nArg As Integer = 0 To Args.Length - 1
            ' An argument counts only if it starts with the marker and has at least one more
            ' character. The test is case-insensitive containment: "/ACTRuns" matches "actruns",
            ' and so would any longer argument that contains it.
            If Args(nArg).IndexOf(cOptionMarker) = 0 AndAlso Args(nArg).Length > 1 Then
                If Args(nArg).ToLower.IndexOf(OptionChar.ToLower) >= 0 Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    Private Function GetStringOption(ByVal Args As String(), ByVal OptionChar As String) As String
        For nArg As Integer = 0 To Args.Length - 1
            If Args(nArg).IndexOf(cOptionMarker) = 0 AndAlso Args(nArg).Length >= 2 Then
                ' Unlike GetBooleanOption, this needs an exact, case-insensitive match of the
                ' whole option name and returns the next argument. An option in last position
                ' yields String.Empty, and the first matching occurrence wins.
                If String.Compare(Args(nArg).Substring(1), OptionChar, True) = 0 Then
                    If nArg < Args.Length - 1 Then
                        Return Args(nArg + 1)
                    End If
                End If
            End If
        Next

        Return String.Empty
    End Function

    Private Function GetSecondStringOption(ByVal Args As String(), ByVal OptionChar As String) As String
        For nArg As Integer = 0 To Args.Length - 1
            If Args(nArg).IndexOf(cOptionMarker) = 0 AndAlso Args(nArg).Length >= 2 Then
                If String.Compare(Args(nArg).Substring(1), OptionChar, True) = 0 Then
                    ' Two arguments must follow the option. For {"/R","Foo.dll","ALL"} the length
                    ' is 3 and nArg 0 is below 1, so "ALL" is returned; for {"/R","Foo.dll"} the
                    ' result is String.Empty.
                    If nArg < Args.Length - 2 Then
                        Return Args(nArg + 2)
                    End If
                End If
            End If
        Next
        Return String.Empty
    End Function

    Private Function GetAppFolder() As String
        ' Directory of the running assembly's file, used as the base for relative plugin paths.
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' Runs the application once with the "de-DE" folder renamed, waits for Enter, then restores
    ''' the folder and starts the application again. The navbar preference files are deleted both
    ''' before and after the session. Returns 1 if the application cannot be stopped or started or
    ''' the folder rename fails. Failures in the first deletion pass are only printed.
    ''' </summary>
    Private Function DoRunActWithEnglishResources() As Integer
        Dim aPreferenceFiles As String()

        DumpMsg("Option: Act! mit englischen Resourcen starten.")

        ' Prüfen, ob Act! überhaupt läuft. Falls ja, wird es abgeschossen.

        If m_ACTApp Is Nothing Then m_ACTApp = New ACTApplication
        ' The application is stopped first so the rename and deletions do not happen while it
        ' runs. The fixed 5-second wait, with message pumping around the blocking Sleep, gives the
        ' process time to exit before IsRunning is checked again.
        If m_ACTApp.IsRunning Then
            DumpMsg("Act! wird zunächst beendet...")
            m_ACTApp.Kill()
            DumpMsg("Warte 5 Sekunden...")
            Application.DoEvents()
            System.Threading.Thread.Sleep(5000)
            Application.DoEvents()
            If m_ACTApp.IsRunning Then
                DumpError("Es konnte Act! nicht beendet werden.")
                Return 1
            End If
        End If

        ' Der Resourcenordner des Act! Installations-Verzeichnisses wird umbenannt.
        Dim sActInstallationFolder As String = m_ACTApp.GetFolder(ACTApplication.FolderType.Install)
        If sActInstallationFolder.Length = 0 Then
            DumpError("Es konnte kein Installationsordner von Act! gefunden werden.")
            Return 1
        End If

        ' Both folders must be reported before anything is renamed, so these early returns leave
        ' the disk unchanged.
        Dim PreferencesFolder As String = m_ACTApp.GetFolder(ACTApplication.FolderType.Preferences)
        If PreferencesFolder.Length = 0 Then
            DumpError("Es konnte kein Preferences-Ordner von ACT! gefunden werden.")
            Return 1
        End If

        Dim ResourcenOrdner As String = sActInstallationFolder & "\de-DE"
        ' Renaming instead of deleting lets the same folder be moved back after the session or
        ' after a failed start. If there is no "de-DE" folder, nothing is renamed and the later
        ' restores act only if the deactivated name already exists.
        Dim DeaktResourcenOrdner As String = sActInstallationFolder & "\deaktivert de-DE"
        If Directory.Exists(ResourcenOrdner) = True Then
            DumpMsg(String.Format("Der Resourcen-Ordner '{0}' wird deaktiviert...", ResourcenOrdner))
            Try
                Directory.Move(ResourcenOrdner, DeaktResourcenOrdner)
            Catch ex As Exception
                DumpError("Fehler: " & ex.Message)
                Return 1
            End Try
        End If

        DumpMsg("Unnötige Preference-Dateien werden entfernt...")

        ' Die Navigationsleisten-Preference-Dateien werden gelöscht.
        aPreferenceFiles = Directory.GetFiles(PreferencesFolder)
        Dim sPreferenceFile As String
        For Each sPreferenceFile In aPreferenceFiles
            ' Matching uses the full path, lower-cased on both sides, so any file whose path
            ' contains the navbar prefix is deleted. A failed delete is printed and the loop
            ' continues.
            If sPreferenceFile.ToLower.IndexOf("Preferences_EXPLORER_NAVBAR_".ToLower) >= 0 Then
                Try
                    File.Delete(sPreferenceFile)
                Catch ex As Exception
                    DumpError("Fehler: " & ex.Message)
                End Try
            End If
        Next

        ' Act! Starten.
        DumpMsg("Act! wird mit englischen Resourcen gestartet...")
        ' The start is verified only after a fixed 8-second wait, so a slower start is reported as
        ' a failure.
        m_ACTApp.Start()

        DumpMsg("Warte 8 Sekunden...")
        Application.DoEvents()
        System.Threading.Thread.Sleep(8000)
        Application.DoEvents()

        If m_ACTApp.IsRunning() = False Then
            DumpError("Es konnte ACT! nicht gestartet werden.")
            ' On a failed start, the renamed folder is moved back so the install is not left
            ' without it.
            If Directory.Exists(DeaktResourcenOrdner) Then Directory.Move(DeaktResourcenOrdner, ResourcenOrdner)
            Return 1
        End If

        DumpMsg("Act! wurde mit englischen Resourcen gestartet.")
        DumpMsg("Sie können jetzt die nötigen Einstellungen in Act! vornehmen.")
        DumpMsg("Wenn Sie damit fertig sind,")
        DumpMsg("drücken Sie bitte in diesem Fenster auf die Enter-Taste.")
        DumpMsg("")
        ' Blocks until Enter, which gives the user time to work in the running application.
        DumpEnter()

        ' Prüfen, ob Act! noch läuft. Falls ja, wird es abgeschossen.
        If m_ACTApp.IsRunning Then
            DumpMsg("Act! wird zunächst beendet...")
            m_ACTApp.Kill()
            DumpMsg("Warte 5 Sekunden...")
            Application.DoEvents()
            System.Threading.Thread.Sleep(5000)
            Application.DoEvents()
            If m_ACTApp.IsRunning Then
                DumpError("Es konnte Act! nicht beendet werden.")
                If Directory.Exists(DeaktResourcenOrdner) Then Directory.Move(DeaktResourcenOrdner, ResourcenOrdner)
                Return 1
            End If
        End If

        DumpMsg("Unnötige Preference-Dateien werden entfernt...")

        ' Die Navigationsleisten-Preference-Dateien werden erneut gelöscht.
        aPreferenceFiles = Directory.GetFiles(PreferencesFolder)
        ' The same deletion runs again after the session. Here a failure makes the run return 1.
        Dim nResult As Integer = 0
        For Each sPreferenceFile In aPreferenceFiles
            If sPreferenceFile.ToLower.IndexOf("Preferences_EXPLORER_NAVBAR_".ToLower) >= 0 Then
                Try
                    File.Delete(sPreferenceFile)
                Catch ex As Exception
                    DumpError("Fehler: " & ex.Message)
                    nResult = 1
                End Try

            End If
        Next
        ' Der DE-Resourcen-Ordner wird wieder zurückbenannt.
        If Directory.Exists(DeaktResourcenOrdner) = True Then
            ' The restore runs only if the deactivated folder exists, so an install that never had
            ' "de-DE" is left as it was.
            DumpMsg(String.Format("Der Resourcen-Ordner '{0}' wird wieder aktiviert...", ResourcenOrdner))
            Directory.Move(DeaktResourcenOrdner, ResourcenOrdner)
        End If

        ' Act! wird nun wieder in deutscher Sprache gestartet.
        DumpMsg("Act! wird mit deutschen Resourcen gestartet...")
        ' This start is not checked, and the result is returned right away.
        m_ACTApp.Start()
        Return nResult
    End Function

    ''' <summary>
    ''' Merges a semicolon list into the privatePath attribute of the probing element in
    ''' "&lt;exe&gt;.config". nErrorLevel starts at the error value and becomes 0 only after a
    ''' successful save, so a missing exe name or config file prints an error and returns 1.
    ''' </summary>
    Private Function DoAddSubFoldersToProbePath(ByVal sExeFile As String, ByVal sFolders As String) As Integer
        ' This function adds folders to the node /configuration/runtime/ns:assemblyBinding/ns:probing["privatePath"] 
        ' in the configuration file of the exe file (configuration storage file)
        ' "[path\]ExeFile" ["Folder1;folder2;...]

        Dim aSubFolders As String()
        Dim nFolder As Integer
        Const cErrorLevelError As Integer = 1
        Const cErrorLevelNoError As Integer = 0
        Dim nErrorLevel As Integer = cErrorLevelError
        Dim aSubFoldersList As List(Of String)
        Dim oAttribute As System.Xml.XmlAttribute
        Dim oConfigDoc As Configuration.ConfigXmlDocument = Nothing
        Dim oNameSpaceManager As System.Xml.XmlNamespaceManager
        Dim oNode As System.Xml.XmlNode = Nothing

        oAttribute = Nothing
        If String.IsNullOrEmpty(sExeFile) Then
            DumpError(Resource.ErrMissingExeFileName)
        Else
            Dim sAttribute As String
            Dim sConfigFile As String
            Dim sNodeName As String
            Dim sProbePath As String

            ' The config path is the exe path plus ".config", so "App.exe" becomes
            ' "App.exe.config". The file must already exist; it is never created here.
            sConfigFile = sExeFile & ".config"
            If File.Exists(sConfigFile) = False Then
                DumpError(Resource.ErrUnableToFindFileX, sConfigFile)
            Else
                DumpMsg(String.Format(Resource.MsgAddingFoldersXFromProbePathInFileY, sFolders, sConfigFile))

                ' Open the configuration storage file.
                Try
                    oConfigDoc = New Configuration.ConfigXmlDocument
                    oConfigDoc.Load(sConfigFile)
                Catch ex As Exception
                    DumpError(ex, Resource.ErrWhileLoadingConfigFileX, sConfigFile)
                    Return cErrorLevelError
                End Try

                ' Get or create the node and attribute -------------------------------------------------------------------
                ' /configuration/runtime/ns:assemblyBinding/ns:probing["privatePath"] 
                sNodeName = "/configuration/runtime/ns:assemblyBinding/ns:probing"
                sAttribute = "privatePath"

                ' 0. Create the namespace manager
                Try
                    oNameSpaceManager = New Xml.XmlNamespaceManager(New Xml.NameTable)
                    ' The probing element lives in the assembly-binding namespace, so XPath steps
                    ' with the "ns" prefix only match through this mapping. The next step creates
                    ' any missing elements along the path, so a config without a runtime section
                    ' still gets the full chain.
                    oNameSpaceManager.AddNamespace("ns", "urn:schemas-microsoft-com:asm.v1")
                Catch ex As Exception
                    DumpError(ex, Resource.ErrWhileCreatingNameSpaceManager)
                    Return cErrorLevelError
                End Try

                ' 1. Create or get the node "/configuration/runtime/ns:assemblyBinding/ns:probing"
                If Not TryGetOrCreateXMLNode(oConfigDoc, sNodeName, oNameSpaceManager, oNode) Then
                    DumpError(Resource.ErrWhileGettingOrCreatingNodeXInFileY, sNodeName, sConfigFile)
                    Return cErrorLevelError
                End If

                ' 2. Create or get attribute "privatePath"
                If Not TryGetOrCreateXMLAttribute(oConfigDoc, oNode, sAttribute, oAttribute) Then
                    DumpError(Resource.ErrWhileGettingOrCreatingAttributeXInNodeYinFileZ, sAttribute, sNodeName, sConfigFile)
                    Return cErrorLevelError
                End If

                ' Now oAttribute contains the attribute.

                ' 3. First, read out the actual probing path
                sProbePath = oAttribute.Value

                ' 4. Secondly, put each folder together
                aSubFoldersList = New List(Of String)
                ' Existing entries are deduplicated in order using exact, case-sensitive
                ' comparison, and empty segments from ";;" are dropped.
                aSubFolders = sProbePath.Split(CType(";", Char()), StringSplitOptions.RemoveEmptyEntries)
                For nFolder = 0 To aSubFolders.Length - 1
                    If Not aSubFoldersList.Contains(aSubFolders(nFolder)) Then
                        aSubFoldersList.Add(aSubFolders(nFolder))
                    End If
                Next

                ' 5. fetch each subfolder of the sub folder list and add it to the folder List
                ' Fetch all subfolders.
                aSubFolders = sFolders.Split(CType(";", Char()), StringSplitOptions.RemoveEmptyEntries)
                ' New folders are appended only if they are not already listed. For example,
                ' existing "bin;lib;bin" with input "lib;plugins" gives bin, lib and then plugins,
                ' written back as "bin;lib;plugins".
                For nFolder = 0 To aSubFolders.Length - 1
                    If Not aSubFoldersList.Contains(aSubFolders(nFolder)) Then
                        DumpMsg(String.Format(Resource.MsgAddedFolderXToProbePathInFileX, aSubFolders(nFolder), sConfigFile))
                        aSubFoldersList.Add(aSubFolders(nFolder))
                    End If
                Next

                ' 6. Combine the list to fill the attribute
                sProbePath = String.Join(";", aSubFoldersList.ToArray)
                oAttribute.Value = sProbePath

                ' 7. Store the configuration file
                Try
                    oConfigDoc.Save(sConfigFile)
                Catch ex As Exception
                    DumpError(ex, Resource.errWhileSavingConfigFileX, sConfigFile)
                    Return cErrorLevelError
                End Try

                DumpMsg(String.Format(Resource.MsgFileXSaved, sConfigFile))
                nErrorLevel = cErrorLevelNoError
            End If
        End If
        Return nErrorLevel
    End Function

    ''' <summary>
    ''' Removes the given folders from the privatePath list. Unlike the add routine, it does not
    ''' create the probing element, and a missing element counts as success. Returns 1 by default
    ''' and 0 after a save or when there is no element.
    ''' </summary>
    Private Function DoRemoveSubFoldersToProbePath(ByVal sExeFile As String, ByVal sFolders As String) As Integer
        ' This function removes folders from the node /configuration/runtime/ns:assemblyBinding/ns:probing["privatePath"] 
        ' in the configuration file of the exe file (configuration storage file)
        ' "[path\]ExeFile" ["Folder1;folder2;...]

        Dim aSubFolders As String()
        Dim aCurrentFolders As String()
        Dim nCurrFolder As Integer
        Dim nFolder As Integer
        Dim bFound As Boolean
        Const cErrorLevelError As Integer = 1
        Const cErrorLevelNoError As Integer = 0
        Dim nErrorLevel As Integer = cErrorLevelError
        Dim aSubFoldersList As List(Of String)
        Dim oAttribute As System.Xml.XmlAttribute
        Dim oConfigDoc As Configuration.ConfigXmlDocument = Nothing
        Dim oNameSpaceManager As System.Xml.XmlNamespaceManager
        Dim oNode As System.Xml.XmlNode = Nothing

        oAttribute = Nothing
        If String.IsNullOrEmpty(sExeFile) Then
            DumpError(Resource.ErrMissingExeFileName)
        Else
            Dim sAttribute As String
            Dim sConfigFile As String
            Dim sNodeName As String
            Dim sProbePath As String

            sConfigFile = sExeFile & ".config"
            If File.Exists(sConfigFile) = False Then
                DumpError(Resource.ErrUnableToFindFileX, sConfigFile)
            Else
                DumpMsg(String.Format(Resource.MsgRemovingFoldersXFromProbePathInFileY, sFolders, sConfigFile))

                ' Open the configuration storage file.
                Try
                    oConfigDoc = New Configuration.ConfigXmlDocument
                    oConfigDoc.Load(sConfigFile)
                Catch ex As Exception
                    DumpError(ex, Resource.ErrWhileLoadingConfigFileX, sConfigFile)
                    Return cErrorLevelError
                End Try

                ' Get or create the node and attribute -------------------------------------------------------------------
                ' /configuration/runtime/ns:assemblyBinding/ns:probing["privatePath"] 
                sNodeName = "/configuration/runtime/ns:assemblyBinding/ns:probing"
                sAttribute = "privatePath"

                ' 0. Create the namespace manager
                Try
                    oNameSpaceManager = New Xml.XmlNamespaceManager(New Xml.NameTable)
                    oNameSpaceManager.AddNamespace("ns", "urn:schemas-microsoft-com:asm.v1")
                Catch ex As Exception
                    DumpError(ex, Resource.ErrWhileCreatingNameSpaceManager)
                    Return cErrorLevelError
                End Try

                ' 1. Get the node "/configuration/runtime/ns:assemblyBinding/ns:probing"
                oNode = oConfigDoc.SelectSingleNode(sNodeName, oNameSpaceManager)
                If oNode Is Nothing Then
                    ' Node does not exist - Set Errorlevel = 0 - Keine Error
                    DumpMsg(String.Format(Resource.MsgNodeXNotExistsInFileY, sNodeName, sConfigFile))
                    nErrorLevel = cErrorLevelNoError
                Else
                    ' 2. Get or create the attribute "privatePath"
                    If Not TryGetOrCreateXMLAttribute(oConfigDoc, oNode, sAttribute, oAttribute) Then
                        DumpError(Resource.ErrWhileGettingOrCreatingAttributeXInNodeYinFileZ, sAttribute, sNodeName, sConfigFile)
                    Else
                        ' Now oAttribute contains the attribute.

                        ' 3. First, read out the actual probing path
                        sProbePath = oAttribute.Value

                        aSubFoldersList = New List(Of String)

                        ' 4. Fetch all current subfolders.
                        aCurrentFolders = sProbePath.Split(CType(";", Char()), StringSplitOptions.RemoveEmptyEntries)

                        ' 5. Fetch all subfolders.
                        aSubFolders = sFolders.Split(CType(";", Char()), StringSplitOptions.RemoveEmptyEntries)

                        ' 6. Fetch each current subfolder
                        ' if the currentsubfolder has to be removed, it will not be added to the subfolder list
                        ' if the current subfolder shouldn't be removed, it will be added to the subfolder list
                        For nCurrFolder = 0 To aCurrentFolders.Length - 1
                            bFound = False
                            ' Comparison is exact and case-sensitive. Each duplicate in the
                            ' current list is dropped if it matches, and entries that are kept
                            ' stay in order; "bin;lib;plugins" minus "lib" gives "bin;plugins".
                            For nFolder = 0 To aSubFolders.Length - 1
                                If aCurrentFolders(nCurrFolder) = aSubFolders(nFolder) Then bFound = True
                            Next
                            If bFound = False Then
                                aSubFoldersList.Add(aCurrentFolders(nCurrFolder))
                            Else
                                DumpMsg(String.Format(Resource.MsgRemovedFolderXFromProbePathInFileX, aCurrentFolders(nCurrFolder), sConfigFile))
                            End If
                        Next

                        ' 7. Combine the list to fill the attribute
                        sProbePath = String.Join(";", aSubFoldersList.ToArray)

                        ' 8. Stores the new attribute if it isn't empty
                        If String.IsNullOrEmpty(sProbePath) Then
                            ' An empty list removes the attribute instead of writing an empty
                            ' privatePath, and the element itself goes once it has no attributes
                            ' left. If TryGetOrCreateXMLAttribute had just created the attribute,
                            ' it is dropped again here. Either way, the file is then saved.
                            oNode.Attributes.Remove(oAttribute)
                            If oNode.Attributes.Count = 0 Then
                                oNode.ParentNode.RemoveChild(oNode)
                            End If
                        Else
                            oAttribute.Value = sProbePath
                        End If

                        ' 9. Store the configuration file
                        Try
                            oConfigDoc.Save(sConfigFile)
                        Catch ex As Exception
                            DumpError(ex, Resource.errWhileSavingConfigFileX, sConfigFile)
                            Return cErrorLevelError
                        End Try

                        DumpMsg(String.Format(Resource.MsgFileXSaved, sConfigFile))
                        nErrorLevel = cErrorLevelNoError
                    End If
                End If
            End If
        End If
        Return nErrorLevel
    End Function

    ''' <summary>
    ''' Walks the XPath one step at a time, creating each missing element under its parent, then
    ''' selects the full path into oXMLNode. Returns False after printing the error if the document
    ''' is missing or any exception occurs.
    ''' </summary>
    Private Function TryGetOrCreateXMLNode(ByVal oXMLDoc As Configuration.ConfigXmlDocument, ByVal sXPath As String, ByVal oXMLNameSpaceManager As System.Xml.XmlNamespaceManager, ByRef oXMLNode As System.Xml.XmlNode) As Boolean
        ' works only for:
        ' /configuration/runtime/ns:assemblyBinding: here neither the node ns:assemblyBinding nor ns:probing exists
        ' /configuration/runtime/ns:gcServer: here neither the node ns:gcServer exists
        ' /configuration/runtime/ns:gcServer/enabled: here only the node "enabled" has to be created, the node ns:gcServer exists
        ' "/configuration" has to be in the xml document

        ' ------ VB3DECL-BEGIN ------
        Dim aXPathParts() As String
        Dim nPart As Integer
        Dim nPos As Integer
        Dim sNamespacePart As String
        Dim sNodePart As String
        ' ------ VB3DECL-END ------
        Dim oParentNode As System.Xml.XmlNode
        Const cErrorLevelError As Boolean = False
        Const cErrorLevelNoError As Boolean = True
        Dim nErrorLevel As Boolean = cErrorLevelError

        ' 0. Init
        oParentNode = Nothing

        ' 1. Testcode
        If oXMLDoc Is Nothing Then
            DumpError(Resource.ErrMissingXMLDocObject)
        Else
            ' 2. Testcode
            oXMLNode = Nothing

            ' 3. Split the Xpath            
            aXPathParts = sXPath.Split(CType("/", Char()), StringSplitOptions.RemoveEmptyEntries)
            ' sXPath is rebuilt from "/" one step at a time; the parameter's original value is not
            ' used after the split.
            sXPath = "/"

            Try

                ' For "/configuration/runtime/ns:assemblyBinding/ns:probing", step 0 selects "/"
                ' (the document) as parent and checks "/configuration", and step 1 selects
                ' "/configuration" and checks "/configuration/runtime". Steps 2 and 3 do the same
                ' for the two namespaced elements. The parent is reselected each time, so it
                ' relies on the element created in the previous step.
                For nPart = 0 To aXPathParts.Length - 1
                    ' 4. Select single node
                    oParentNode = oXMLDoc.SelectSingleNode(sXPath, oXMLNameSpaceManager)

                    If nPart > 0 Then sXPath &= "/"
                    If oXMLDoc.SelectSingleNode(sXPath & aXPathParts(nPart), oXMLNameSpaceManager) Is Nothing Then
                        nPos = aXPathParts(nPart).IndexOf(":")
                        ' A prefix is resolved to its URI through the namespace manager, so the
                        ' created element matches the "ns:" step in later selections. An
                        ' unprefixed step takes the parent's namespace URI. Only the local name is
                        ' passed, without the prefix.
                        If nPos >= 0 Then
                            sNamespacePart = aXPathParts(nPart).Substring(0, nPos)
                            sNodePart = aXPathParts(nPart).Substring(nPos + 1)
                        Else
                            sNamespacePart = String.Empty
                            sNodePart = aXPathParts(nPart)
                        End If

                        If String.IsNullOrEmpty(sNamespacePart) Then
                            ' Create the node with "Null" namespace (= oParentNode.NamespaceURI)
                            oParentNode = oParentNode.AppendChild(oXMLDoc.CreateNode(Xml.XmlNodeType.Element, sNodePart, oParentNode.NamespaceURI))
                        Else
                            ' Create the node with the namespace of its prefix
                            oParentNode = oParentNode.AppendChild(oXMLDoc.CreateNode(Xml.XmlNodeType.Element, sNodePart, oXMLNameSpaceManager.LookupNamespace(sNamespacePart)))
                        End If
                    End If
                    sXPath &= aXPathParts(nPart)
                Next

                oXMLNode = oXMLDoc.SelectSingleNode(sXPath, oXMLNameSpaceManager)
            Catch ex As Exception
                DumpError(ex, Resource.ErrWhileSelectingNodeXInFileY, sXPath, oXMLDoc.Filename)
                Return False
            End Try

            nErrorLevel = cErrorLevelNoError
        End If

        Return nErrorLevel
    End Function

    ''' <summary>
    ''' Finds the attribute by exact, case-sensitive qualified name, or appends a new empty one if
    ''' none matches. Returns True in both cases and False only when the document or node is
    ''' missing.
    ''' </summary>
    Private Function TryGetOrCreateXMLAttribute(ByVal oXMLDoc As Configuration.ConfigXmlDocument, ByVal oXMLNode As System.Xml.XmlNode, ByVal sAttribute As String, ByRef oXMLAttribute As System.Xml.XmlAttribute) As Boolean
        Dim bFound As Boolean
        Const cErrorLevelError As Boolean = False
        Const cErrorLevelNoError As Boolean = True
        Dim nErrorLevel As Boolean = cErrorLevelError

        ' 1. Test code
        If oXMLDoc Is Nothing Then
            DumpError(Resource.ErrMissingXMLDocObject)
        ElseIf oXMLNode Is Nothing Then
            DumpError(Resource.ErrMissingXMLNodeObject)
        Else
            ' 2. Get the attribute
            bFound = False
            If Not oXMLNode.Attributes Is Nothing Then
                ' The ByRef result is itself the loop variable, so after Exit For it already
                ' refers to the found attribute; when nothing matches, it is overwritten below.
                For Each oXMLAttribute In oXMLNode.Attributes
                    If oXMLAttribute.Name = sAttribute Then
                        bFound = True
                        Exit For
                    End If
                Next
            End If

            If bFound = False Then
                ' Append returns the attribute it added, so the caller gets an attribute attached
                ' to the node, and setting its Value changes the document.
                oXMLAttribute = oXMLNode.Attributes.Append(oXMLDoc.CreateAttribute(sAttribute))
            End If

            nErrorLevel = cErrorLevelNoError
        End If

        Return nErrorLevel
    End Function

End Module
