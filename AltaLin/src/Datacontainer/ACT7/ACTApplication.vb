' Locates an installed desktop application through the registry, finds its running process for the
' current Windows user with a WMI query on Win32_Process, and connects over .NET Remoting to a
' plugin hosted inside that process. Connect must succeed before the list methods, IsDatabaseOpen
' and the Database and Server properties do anything, because they all go through the m_ACTRemote
' proxy that only Connect sets. Each list method switches the remote view, sends a Guid array and
' then raises the application window with the Win32 calls declared below. Failures are recorded
' through the inherited ClearError and SetError rather than thrown, while the WMI helper and the
' two properties also show message boxes.
Namespace Datacontainer.ACT7
    Public Class ACTApplication
        Inherits BaseErrorMessage

        ''' <summary>
        ''' Remoting proxy assigned only in Connect; Nothing means not connected. Nothing here sets
        ''' it back to Nothing, so once Connect succeeds IsConnected stays True even if the remote
        ''' process later exits.
        ''' </summary>
        Private m_ACTRemote As DalraRel.ACTRemote.Remote.ACTApp

        ''' <summary>
        ''' Name der SQL Server Instanz
        ''' </summary>
        ''' <remarks></remarks>
        Private m_sACTSQLInstanceName As String = "ACT7"

        ''' <summary>
        ''' WHERE condition, without the leading "where", that GetProcesssID places into a
        ''' Win32_Process query; it accepts any of several executable names, and the first match
        ''' owned by the current user is used whichever name it has.
        ''' </summary>
        Private m_sACTProccessQueryCondition As String = "Name = ""act7.exe"" or Name = ""act8.exe"" or Name = ""act!.exe"" or Name = ""actsage.exe"""
        ''' <summary>
        ''' File name and subfolder are joined with the install folder by both plugin checks; for
        ''' install folder C:\Prog the tested path is C:\Prog\Plugins\DalraRel.ACTRemote.Plugin.dll.
        ''' </summary>
        Private m_sACTRemotePluginName As String = "DalraRel.ACTRemote.Plugin.dll"
        Private m_sACTPluginFolder As String = "Plugins"

#Region " Windowshandling "

        ''' <summary>
        ''' Only BringToFront uses these Win32 imports: IsIconic is nonzero for a minimized window,
        ''' OpenIcon restores it, and SetForegroundWindow activates it and returns zero when Windows
        ''' refuses.
        ''' </summary>
        Private Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As Int32
        Private Declare Auto Function IsIconic Lib "user32" Alias "IsIconic" (ByVal hWnd As IntPtr) As Int32
        Private Declare Auto Function OpenIcon Lib "user32" Alias "OpenIcon" (ByVal hWnd As IntPtr) As Int32

#End Region

        ''' <summary>
        ''' Reads InstallPath from HKLM\SOFTWARE\ACT\Install in the calling process's own registry
        ''' view first. A 32-bit process on 64-bit Windows is redirected to the Wow6432Node branch
        ''' there, so a missing key or empty value triggers a second lookup in the 64-bit view.
        ''' Returns an empty string when neither lookup yields a value.
        ''' </summary>
        Public Function GetInstallationFolder() As String
            Dim InstallationKey As Microsoft.Win32.RegistryKey = Nothing
            Dim InstallationKeyName As String = "SOFTWARE\ACT\Install"
            Dim InstallationPath As String = "InstallPath"

            ''' Den Installationsschlüssel öffnen
            InstallationKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(InstallationKeyName)

            ''' Installationspfad aus Registry lesen
            If InstallationKey Is Nothing OrElse String.IsNullOrEmpty(InstallationKey.GetValue(InstallationPath, String.Empty)) Then

                ''' Prüfen ob der 64Bit Pfad existiert
                If InstallationKey IsNot Nothing Then InstallationKey.Close()
                ' Passes KEY_WOW64_64KEY, the flag that asks Windows for the 64-bit registry view.
                ' For a 32-bit process this reaches the key outside the redirection; for a 64-bit
                ' process it repeats the first lookup.
                InstallationKey = Access64BitRegistry._openSubKey(Microsoft.Win32.Registry.LocalMachine, InstallationKeyName, False, Access64BitRegistry.RegWow64Options.KEY_WOW64_64KEY)
                If InstallationKey Is Nothing Then
                    Return String.Empty
                Else
                    Using InstallationKey
                        ' GetValue returns an Object, which is converted to String on return;
                        ' Using closes the key after the value is read.
                        Return InstallationKey.GetValue(InstallationPath, String.Empty)
                    End Using
                End If
            Else
                'Der Key ist vorhanden und kann direkt gelesen werden
                Using InstallationKey
                    Return InstallationKey.GetValue(InstallationPath, String.Empty)
                End Using
            End If

        End Function

        ''' <summary>
        ''' Reports the application as installed only when the registry path is non-empty, the
        ''' folder exists and act.ui.dll is in it. Connect calls this first, so a registry entry
        ''' whose folder was removed counts as not installed.
        ''' </summary>
        Public Function IsInstalled() As Boolean
            Dim sInstallFolder As String = GetInstallationFolder()
            If sInstallFolder = String.Empty Then Return False
            If Not IO.Directory.Exists(sInstallFolder) Then Return False
            ' The path is joined with a literal backslash; for example, C:\Prog gives
            ' C:\Prog\act.ui.dll.
            If Not IO.File.Exists(sInstallFolder & "\" & "act.ui.dll") Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Prüft ob die Remoteplugin installiert ist
        ''' </summary>
        ''' <returns>True wenn es installiert ist.</returns>
        ''' <remarks></remarks>
        Public Function IsRemotePluginInstalled() As Boolean
            ' Repeats the install-folder checks of IsInstalled, so it gives a correct answer even
            ' when called without IsInstalled.
            Dim sInstallFolder As String = GetInstallationFolder()
            If sInstallFolder = String.Empty Then Return False
            If Not IO.Directory.Exists(sInstallFolder) Then Return False
            If Not IO.File.Exists(sInstallFolder & IO.Path.DirectorySeparatorChar & m_sACTPluginFolder & IO.Path.DirectorySeparatorChar & m_sACTRemotePluginName) Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Prüft ob die Remoteplugin verwendet wird
        ''' </summary>
        ''' <returns>True wenn das Remoteplugin verwendet wird</returns>
        ''' <remarks>Eine verwendete Datei kann nicht geöffnet werden</remarks>
        Public Function IsRemotePluginInUse() As Boolean
            ' Makes the same three existence checks as IsRemotePluginInstalled; a missing plugin
            ' counts as not in use rather than as an error.
            Dim st As IO.FileStream = Nothing
            Dim sInstallFolder As String = GetInstallationFolder()
            If sInstallFolder = String.Empty Then Return False
            If Not IO.Directory.Exists(sInstallFolder) Then Return False
            If Not IO.File.Exists(sInstallFolder & IO.Path.DirectorySeparatorChar & m_sACTPluginFolder & IO.Path.DirectorySeparatorChar & m_sACTRemotePluginName) Then
                Return False
            End If

            Try
                ' FileStream opened with only a FileMode asks for read and write access. While the
                ' plugin is loaded, that open fails with an IOException, and this is taken as
                ' proof that the plugin is in use. When write access to the folder is denied,
                ' use cannot be tested here and the remoting connection decides.
                st = New IO.FileStream(sInstallFolder & IO.Path.DirectorySeparatorChar & m_sACTPluginFolder & IO.Path.DirectorySeparatorChar & m_sACTRemotePluginName, IO.FileMode.Open)
            Catch ex As IO.IOException
                ' Any IOException counts as in use, including a sharing violation caused by some
                ' process other than the host.
                Return True
            Catch ex As UnauthorizedAccessException
                Return True
            Finally
                ' Closing in Finally releases the handle when the open succeeded, so the test
                ' itself leaves the file unlocked.
                If Not st Is Nothing Then st.Close()
            End Try
            ' Reaching here means the file opened with read and write access, so no process held
            ' it without sharing.
            Return False
        End Function

        ''' <summary>
        ''' Any nonzero id from the WMI search counts as running. Only processes owned by the
        ''' current user are accepted, and each call runs a new query that takes at least 200 ms
        ''' because of the sleeps in GetResultFromWMIQuery.
        ''' </summary>
        Public Function IsACTRunning() As Boolean
            Return Not GetACTProcessID() = 0
        End Function


        ''' <summary>
        ''' Stellt eine Remoteverbindung mit ACT her
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Connect()

            ' Clearing first makes the error state after Connect describe only this attempt; each
            ' failed precondition records one message and leaves m_ACTRemote unchanged.
            ClearError()

            If Not IsInstalled() Then
                SetError(ResACTApplication.NoACTInstallationFound)
                Exit Sub
            End If

            If Not IsACTRunning() Then
                SetError(ResACTApplication.NoRunningACT)
                Exit Sub
            End If

            If Not IsRemotePluginInstalled() Then
                SetError(String.Format(ResACTApplication.ErrorRemotePluginNotFound))
                Exit Sub
            End If

            ' Order matters here: the in-use test means something only once the plugin file is
            ' known to exist, and IsRemotePluginInUse returns False for a missing file.
            If Not IsRemotePluginInUse() Then
                SetError(String.Format(ResACTApplication.ErrorRemotePluginNotInUse))
                Exit Sub
            End If

            Try
                Dim oRemoteObject As Object
                Dim sURL As String
                ' The URL is read from the current user's registry hive; a missing key or value
                ' gives an empty string and stops the connection here.
                sURL = GetRemotingURL("ACTRemote")
                If sURL.Length = 0 Then
                    SetError(ResACTApplication.NoACTRemoteConnection)
                    Exit Sub
                End If

                ' Activator.GetObject only builds a client proxy for the URL and does not contact
                ' the server. An unreachable endpoint therefore usually shows up later, as an
                ' exception on the first remote member access, which the other members catch.
                oRemoteObject = Activator.GetObject(GetType(DalraRel.ACTRemote.Remote.ACTApp), sURL)
                m_ACTRemote = DirectCast(oRemoteObject, DalraRel.ACTRemote.Remote.ACTApp)

                ' DirectCast passes Nothing through unchanged, so this check catches a Nothing
                ' result from GetObject.
                If m_ACTRemote Is Nothing Then
                    SetError(ResACTApplication.NoACTRemoteConnection)
                    Exit Sub
                End If

            Catch ex As Exception
                ' Every exception here becomes the connection error, with the exception message on
                ' a second line.
                SetError(ResACTApplication.NoACTRemoteConnection & ControlChars.CrLf & ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Prüft ob eine Verbindung besteht
        ''' </summary>
        ''' <returns>True wenn eine Verbindung besteht</returns>
        ''' <remarks></remarks>
        Public Function IsConnected() As Boolean
            ' Only tests that Connect stored a proxy and makes no remote call, so a proxy to an
            ' exited process still gives True; IsDatabaseOpen makes a live round trip.
            If m_ACTRemote Is Nothing Then
                Return False
            End If

            Return True
        End Function

        Public Function IsDatabaseOpen() As Boolean
            If m_ACTRemote Is Nothing Then
                Return False
            End If

            ' Reading DatabaseIsOpen is a real remote round trip; a dead endpoint throws here, the
            ' error is recorded and False is returned.
            Try
                Return m_ACTRemote.DatabaseIsOpen
            Catch ex As Exception
                SetError(ex, ResACTApplication.ErrorWhileValidatinCurrentACTDatabase)
            End Try

            Return False
        End Function

        ''' <summary>
        ''' Läd GUID in die Firmen-Lookupliste
        ''' </summary>
        ''' <param name="GuidList">List of Guids</param>
        ''' <remarks></remarks>
        Public Sub CreateCompanyList(ByVal GuidList() As Guid)
            ' When not connected the sub exits without recording an error, so after ClearError the
            ' caller sees no error and nothing happened; callers must check IsConnected
            ' themselves.
            ClearError()

            If Not IsConnected() Then Exit Sub
            Try

                ' A closed database stops the operation with two lines of text: the lookup failure
                ' and then the reason.
                If Not m_ACTRemote.DatabaseIsOpen Then
                    SetError(ResACTApplication.CantCreateCompanyLookup & ControlChars.CrLf & ResACTApplication.NoACTDatabaseOpen)
                    Exit Sub
                End If

                ' Switches to the company list view only when needed. If ChangeCurrentView reports
                ' failure, pending messages are processed once with DoEvents and the view is read
                ' again, in case the switch completed anyway. Only if it still differs is the user
                ' asked to switch manually, and the window is raised so they can do so.
                If Not (m_ACTRemote.CurrentView = DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewFirmenListe) Then
                    If Not m_ACTRemote.ChangeCurrentView(DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewFirmenListe) Then
                        Application.DoEvents()
                        If Not (m_ACTRemote.CurrentView = DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewFirmenListe) Then
                            MsgBox(ResACTApplication.PleaseChangeToACTCompanyListView, MsgBoxStyle.Information)
                            BringToFront()
                            Exit Sub
                        End If
                    End If
                End If

                ' Remote failures of ShowCompanyList are not thrown; they are reported through
                ' HasAnError and LastErrorMessage, which are read right after the call.
                m_ACTRemote.ShowCompanyList(GuidList)
                If m_ACTRemote.HasAnError Then
                    SetError(ResACTApplication.CantCreateCompanyLookup & ControlChars.CrLf & ResACTApplication.ErrorWhileACTRemoteAccess & ControlChars.CrLf & m_ACTRemote.LastErrorMessage)
                    Exit Sub
                End If

                ' The window is raised after a successful transfer so the user sees the filled
                ' list.
                BringToFront()

            Catch ex As Exception
                SetError(ResACTApplication.CantCreateCompanyLookup & ControlChars.CrLf & ResACTApplication.NoACTRemoteConnection & ControlChars.CrLf & ex.Message)

            End Try

        End Sub

        ''' <summary>
        ''' Fügt eine Liste von Guids in die Gruppenfilter-Lookupliste hinzu.
        ''' </summary>
        ''' <param name="GuidList">List of Guids</param>
        ''' <remarks></remarks>
        Public Sub CreateGroupList(ByVal GuidList() As Guid)
            ' Follows the same sequence as CreateCompanyList, with the group view and group
            ' messages; a missing connection again exits with no error recorded.
            ClearError()

            If Not IsConnected() Then Exit Sub
            Try

                If Not m_ACTRemote.DatabaseIsOpen Then
                    SetError(ResACTApplication.CantCreateGroupLookup & ControlChars.CrLf & ResACTApplication.NoACTDatabaseOpen)
                    Exit Sub
                End If

                ' The target view here is EnumACTViewGruppe, and ShowGroupList is sent only once
                ' the current view matches it.
                If Not (m_ACTRemote.CurrentView = DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewGruppe) Then
                    If Not m_ACTRemote.ChangeCurrentView(DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewGruppe) Then
                        Application.DoEvents()
                        If Not (m_ACTRemote.CurrentView = DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewGruppe) Then
                            MsgBox(ResACTApplication.PleaseChangeToACTGroupListView, MsgBoxStyle.Information)
                            BringToFront()
                            Exit Sub
                        End If
                    End If
                End If

                m_ACTRemote.ShowGroupList(GuidList)
                If m_ACTRemote.HasAnError Then
                    SetError(ResACTApplication.CantCreateGroupLookup & ControlChars.CrLf & ResACTApplication.ErrorWhileACTRemoteAccess & ControlChars.CrLf & m_ACTRemote.LastErrorMessage)
                    Exit Sub
                End If

                BringToFront()

            Catch ex As Exception
                SetError(ResACTApplication.CantCreateGroupLookup & ControlChars.CrLf & ResACTApplication.NoACTRemoteConnection & ControlChars.CrLf & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Fügt eine Liste von Guid in die Kontaktfilter-Lookupliste
        ''' </summary>
        ''' <param name="GuidList">Liste von Guid</param>
        ''' <remarks></remarks>
        Public Sub CreateContactList(ByVal GuidList() As Guid)
            ' Follows the same sequence as CreateCompanyList, for the contact list view and the
            ' contact lookup messages.
            ClearError()

            If Not IsConnected() Then Exit Sub
            Try

                If Not m_ACTRemote.DatabaseIsOpen Then
                    SetError(ResACTApplication.CantCreateContactLookup & ControlChars.CrLf & ResACTApplication.NoACTDatabaseOpen)
                    Exit Sub
                End If

                If Not (m_ACTRemote.CurrentView = DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewKontakteListe) Then
                    If Not m_ACTRemote.ChangeCurrentView(DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewKontakteListe) Then
                        Application.DoEvents()
                        If Not (m_ACTRemote.CurrentView = DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewKontakteListe) Then
                            MsgBox(ResACTApplication.PleaseChangeToACTContactListView, MsgBoxStyle.Information)
                            BringToFront()
                            Exit Sub
                        End If
                    End If
                End If

                ' Errors of ShowContactList also come back through HasAnError instead of an
                ' exception.
                m_ACTRemote.ShowContactList(GuidList)
                If m_ACTRemote.HasAnError Then
                    SetError(ResACTApplication.CantCreateContactLookup & ControlChars.CrLf & ResACTApplication.ErrorWhileACTRemoteAccess & ControlChars.CrLf & m_ACTRemote.LastErrorMessage)
                    Exit Sub
                End If

                BringToFront()

            Catch ex As Exception
                SetError(ResACTApplication.CantCreateContactLookup & ControlChars.CrLf & ResACTApplication.NoACTRemoteConnection & ControlChars.CrLf & ex.Message)
            End Try

        End Sub

        ''' <summary>
        ''' Fügt eine Liste von Guid in die Opportunityfilter-Lookupliste
        ''' </summary>
        ''' <param name="GuidList">Liste von Guid</param>
        ''' <remarks></remarks>
        Public Sub CreateOpportunityList(ByVal GuidList() As Guid)
            ' Follows the same sequence as the other list methods; the opportunity list needs the
            ' view named EnumACTViewVersäumnisse.
            ClearError()
            If Not IsConnected() Then Exit Sub
            Try
                If Not m_ACTRemote.DatabaseIsOpen Then
                    SetError(ResACTApplication.CantCreateOpportunityLookup & ControlChars.CrLf & ResACTApplication.NoACTDatabaseOpen)
                    Exit Sub
                End If

                ' When the switch fails, the user is prompted with
                ' PleaseChangeToACTOpportunityView, not a list-view message.
                If Not (m_ACTRemote.CurrentView = DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewVersäumnisse) Then
                    If Not m_ACTRemote.ChangeCurrentView(DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewVersäumnisse) Then
                        Application.DoEvents()
                        If Not (m_ACTRemote.CurrentView = DalraRel.ACTRemote.Remote.ACTApp.enmACTViews.EnumACTViewVersäumnisse) Then
                            MsgBox(ResACTApplication.PleaseChangeToACTOpportunityView, MsgBoxStyle.Information)
                            BringToFront()
                            Exit Sub
                        End If
                    End If
                End If

                m_ACTRemote.ShowOpportunityList(GuidList)
                If m_ACTRemote.HasAnError Then
                    SetError(ResACTApplication.CantCreateOpportunityLookup & ControlChars.CrLf & ResACTApplication.ErrorWhileACTRemoteAccess & ControlChars.CrLf & m_ACTRemote.LastErrorMessage)
                    Exit Sub
                End If

                BringToFront()

            Catch ex As Exception
                SetError(ResACTApplication.CantCreateOpportunityLookup & ControlChars.CrLf & ResACTApplication.NoACTRemoteConnection & ControlChars.CrLf & ex.Message)
            End Try
        End Sub


        ''' <summary>
        ''' Looks up the process again through WMI on each call instead of caching it. When no
        ''' matching process exists nothing happens, and access failures are recorded by
        ''' GetACTProcess.
        ''' </summary>
        Public Sub BringToFront()
            Dim Process As Process = GetACTProcess()
            If Process Is Nothing Then Exit Sub
            ' MainWindowHandle is IntPtr.Zero when the process has no main window; the calls below
            ' then return zero and nothing changes.
            Dim handle As IntPtr = Process.MainWindowHandle

            Dim res As Int32
            ' A minimized window is restored first, because activating it alone would leave it
            ' minimized.
            If CBool(IsIconic(handle)) Then
                res = OpenIcon(handle)
            End If

            ' Windows can refuse a foreground change requested by a process that is not in the
            ' foreground; a zero result ends the sub with no error recorded.
            res = SetForegroundWindow(handle)
            If res = 0 Then Exit Sub
        End Sub

        ''' <summary>
        ''' Asks the remote side for the current database on each read. Unlike the methods, it
        ''' reports a failure with a message box instead of SetError and returns an empty string.
        ''' </summary>
        Public ReadOnly Property Database() As String
            Get
                If Not IsConnected() Then Return String.Empty
                Try
                    Return m_ACTRemote.CurrentDatabase
                Catch ex As Exception
                    MsgBox(ResACTApplication.NoACTRemoteConnection & ControlChars.CrLf & ex.Message)
                    Return String.Empty
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Joins the remote server name with the fixed instance name; for example, server PC01
        ''' gives PC01\ACT7. Returns an empty string when not connected or when the remote read
        ''' fails.
        ''' </summary>
        Public ReadOnly Property Server() As String
            Get
                If Not IsConnected() Then Return String.Empty
                Try
                    Return m_ACTRemote.CurrentServer & "\" & m_sACTSQLInstanceName
                Catch ex As Exception
                    MsgBox(ResACTApplication.NoACTRemoteConnection & ControlChars.CrLf & ex.Message)
                    Return String.Empty
                End Try
            End Get
        End Property

#Region " ACT Process "

        ''' <summary>
        ''' Reads the value RemotingURL from HKCU\SOFTWARE\DalraRel\Remoting\ followed by
        ''' RemotingName, so the URL is stored per Windows user; Connect passes ACTRemote.
        ''' </summary>
        Private Function GetRemotingURL(ByVal RemotingName As String) As String
            Dim ApplicationKey As Microsoft.Win32.RegistryKey = Nothing
            Dim ApplicationKeyName As String = "SOFTWARE\DalraRel\Remoting\" & RemotingName
            Dim ApplicationKeyValue As String = "RemotingURL"

            ''' Den korrekten Pfad aus der Registry lesen
            ApplicationKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ApplicationKeyName)
            If Not ApplicationKey Is Nothing Then

                Using ApplicationKey
                    ' The Object from GetValue is converted to String; a key without the value
                    ' gives an empty string.
                    Return ApplicationKey.GetValue(ApplicationKeyValue, "")
                End Using

            End If

            Return String.Empty

        End Function

        ''' <summary>
        ''' Ermittelt die Prozess-ID des ACT-Prozesses, der mit Remote.ACTApp kommnizieren kann
        ''' </summary>
        ''' <returns>Prozess-ID oder 0 wenn nicht vorhanden</returns>
        ''' <remarks></remarks>
        Private Function GetACTProcessID() As Int32
            ' Limits the match to processes owned by the current user name, so another user's
            ' instance on the same machine is ignored; only the user part is compared, not the
            ' domain.
            Return GetProcesssID(m_sACTProccessQueryCondition, Environment.UserName)
        End Function

        ''' <summary>
        ''' Turns the WMI process id into a Process and reads ProcessName as an access test. Returns
        ''' Nothing without an error when no process was found, and Nothing with an error recorded
        ''' when either step fails.
        ''' </summary>
        Private Function GetACTProcess() As System.Diagnostics.Process
            Dim ACTProcessID As Int32 = GetACTProcessID()
            If ACTProcessID = 0 Then Return Nothing

            Dim proc As System.Diagnostics.Process
            Dim ProcessName As String

            Try
                ' GetProcessById throws when the process exited between the WMI search and this
                ' call.
                proc = System.Diagnostics.Process.GetProcessById(
                ACTProcessID)
            Catch ex As Exception
                SetError(String.Format(ResACTApplication.ErrorWhileACTProcessAccess, ACTProcessID.ToString()) & ControlChars.CrLf & ex.Message)
                Return Nothing
            End Try

            If proc Is Nothing Then
                SetError(String.Format(ResACTApplication.CantFindACTProcess, ACTProcessID.ToString()))
                Return Nothing
            End If

            Try
                ' Reading ProcessName can fail for lack of rights; the message then adds a hint
                ' that names the current user.
                ProcessName = proc.ProcessName
            Catch ex As Exception
                SetError(String.Format(ResACTApplication.ErrorWhileACTProcessAccess, ACTProcessID.ToString()) & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ControlChars.CrLf & String.Format(ResACTApplication.AddUserToSystemmonitoruser, Environment.UserName))
                Return Nothing
            End Try

            Return proc

        End Function

#End Region


#Region " WMi "

        ''' <summary>
        ''' Führt eine WMI-Query aus und gibt das Ergebnis zurück
        ''' </summary>
        ''' <param name="WMIQuery">WMI-Query-Statement</param>
        ''' <returns>Objektsammlung oder Null</returns>
        ''' <remarks></remarks>
        Private Function GetResultFromWMIQuery(ByVal WMIQuery As String) As System.Management.ManagementObjectCollection
            ' Runs a WMI query on the local machine. Creating the scope is retried silently, while
            ' a failed query asks the user whether to retry, and the loop repeats for as long as
            ' the answer is Yes. Each pass sleeps 100 ms before building the scope and another 100
            ' ms before the search, so a successful call takes at least 200 ms.
            Dim ResultObjectCollection As System.Management.ManagementObjectCollection
            Dim Counter As Int32 = 0

            Dim connection As System.Management.ConnectionOptions
            Try
                connection = New System.Management.ConnectionOptions()
            Catch ex As Exception
                MsgBox("Das WMI-Objekt ConnectionOptions konnte nicht erstellt werden." & ControlChars.CrLf & ex.Message, MsgBoxStyle.Exclamation)
                Return Nothing
            End Try

            If connection Is Nothing Then
                MsgBox("Das WMI-Objekt ConnectionOptions konnte nicht erstellt werden (Nothing).", MsgBoxStyle.Exclamation)
                Exit Function
            End If

            While True
                Threading.Thread.Sleep(100)
                Dim scope As System.Management.ManagementScope
                Try
                    ' The scope targets the local machine through the name localhost.
                    scope = New System.Management.ManagementScope("\\localhost", connection)
                Catch ex As Exception
                    ' Counter counts only scope failures: failures one to five loop again after
                    ' another 100 ms pause, and the sixth shows a message and returns Nothing.
                    Counter = Counter + 1

                    If Counter > 5 Then
                        MsgBox("Das WMI-Objekt ManagementScope konnte nicht erstellt werden." & ControlChars.CrLf & ex.Message, MsgBoxStyle.Exclamation)
                        Return Nothing
                    End If

                    Continue While
                End Try

                Try
                    Dim query As System.Management.ObjectQuery = New _
                          System.Management.ObjectQuery(WMIQuery)

                    Dim search As System.Management.ManagementObjectSearcher

                    search = New System.Management.ManagementObjectSearcher _
                          (scope, query)
                    Threading.Thread.Sleep(100)

                    ResultObjectCollection = search.Get
                    Exit While

                Catch ex As Exception
                    ' Any failure while building or running the query asks the user; No returns
                    ' Nothing, and Yes repeats the whole pass, including a new scope.
                    If MsgBox(String.Format("Es ist ein Fehler bei der WMI-Abfrage '{0}' aufgetreten.", WMIQuery) & ControlChars.CrLf & ex.Message & ControlChars.CrLf & "Soll die Systemabfrage wiederholt werden?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                        Return Nothing
                    End If
                End Try

            End While

            Return ResultObjectCollection

        End Function

        ''' <summary>
        ''' Durchsucht den WMI-Prozess vom lokalen Rechner nach dem Prozess mit den angegebenen Kriterien und gibt die ProzessID zurück
        ''' </summary>
        ''' <param name="sWhereClause">Where-Klausel ohne einleitendes "Where"</param>
        ''' <param name="UserName">Benutzername eines Prozessbesitzers</param>
        ''' <returns>Prozess-ID des ersten Prozesses, der diese Bedingung erfüllt, oder 0 wenn nicht gefunden</returns>
        ''' <remarks></remarks>
        Private Function GetProcesssID(ByVal sWhereClause As String, ByVal UserName As String) As Int32
            ' With m_sACTProccessQueryCondition this builds select * from Win32_Process where Name
            ' = "act7.exe" or …, matching processes by executable name only.
            Dim sWMIQueryFormat As String = "select * from Win32_Process where {0}"
            Dim ObjectCollection As System.Management.ManagementObjectCollection = GetResultFromWMIQuery(String.Format(sWMIQueryFormat, sWhereClause))
            If ObjectCollection Is Nothing Then Return 0

            Dim mObject As System.Management.ManagementObject
            Dim info() As String
            ' ReDim gives three elements; InvokeMethod writes the out parameters of GetOwner, the
            ' user name and then the domain, into the first two.
            ReDim info(2)
            For Each mObject In ObjectCollection

                Try
                    mObject.InvokeMethod("GetOwner", info)
                Catch ex As Exception
                    ' A failed owner lookup records an error, but the loop goes on to the next
                    ' process.
                    SetError(ResACTApplication.ErrorWhileGetProcessID & ControlChars.CrLf & ex.Message)
                End Try

                If info(0) Is Nothing Then info(0) = String.Empty
                If info(1) Is Nothing Then info(1) = String.Empty

                ' The user name is matched without regard to case, and an empty owner never
                ' matches, even when UserName is empty; for example, USER1 matches user1.
                If info(0).ToLower = UserName.ToLower And info(0).Length > 0 Then
                    ' The first matching process in WMI enumeration order wins; the ProcessId
                    ' property value is converted to Int32.
                    Return Convert.ToInt32(mObject.GetPropertyValue("ProcessId"))
                End If
            Next

            ' 0 stands for not found, since no user-owned process has id 0.
            Return 0

        End Function

        ''' <summary>
        ''' Prüft ob einen Prozess mit den angegebenen Kriterien existiert
        ''' </summary>
        ''' <param name="sWhereClause">Where-Klausel ohne einleitendes "Where"</param>
        ''' <param name="UserName">Benutzername eines Prozessbesitzers</param>
        ''' <returns>True wenn ein Prozess die Bedingung erfüllt, sonst False</returns>
        ''' <remarks></remarks>
        Private Function ProcessExist(ByVal sWhereClause As String, ByVal UserName As String) As Boolean
            ' Boolean form of GetProcesssID: True for any nonzero id.
            Return Not GetProcesssID(sWhereClause, UserName) = 0
        End Function

#End Region


    End Class

End Namespace
