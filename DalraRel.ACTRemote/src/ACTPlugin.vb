' Acts as a plugin for the host application. The constructor loads an XML configuration and builds
' a list of extra folders in which the AssemblyResolve handler on the current AppDomain searches
' for assemblies that fail to load. OnLoad stores the application and framework objects, which
' wires the logon, logoff and selection event handlers. After logon, the handlers add help-menu
' entries and start a remoting host; before logoff, they remove the entries and write the
' configuration back. The About entry opens an info dialog that shows the host state and can
' restart the host. OnUnLoad shuts the host down and drops the stored references.
Option Strict Off
Option Explicit On

Imports Act.Shared.enumeration
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Documents
Imports Act.Framework.Activities
Imports Act.Framework.Calendar
Imports Act.Framework.Database
Imports Act.Framework.Lookups
Imports Act.UI
Imports Act.UI.Core
Imports System.IO
Imports Microsoft.Win32
Imports System.Reflection

Public Class ACTPlugin
    Implements IPlugin

#Region "Attribute"

    ''' <summary>
    ''' Because these fields are WithEvents, assigning them attaches the methods with matching
    ''' Handles clauses, and setting them to Nothing detaches those methods again.
    ''' </summary>
    Private WithEvents m_ACTApp As ActApplication = Nothing
    Private WithEvents m_ACTFramework As ActFramework = Nothing
    Private WithEvents m_ACTDatabaseMgr As DatabaseManager = Nothing

    ''' <summary>
    ''' Created once by InitRemoteHost and reused when it reinitializes; KillRemoteHost deactivates
    ''' it and clears it.
    ''' </summary>
    Private m_oACTRemoteHost As RemotingHost = Nothing
    Private m_TCPChannel As System.Runtime.Remoting.Channels.Tcp.TcpServerChannel
    ''' <summary>
    ''' Loaded in the constructor and saved at logoff, both from the same config.xml path under the
    ''' roaming application data folder.
    ''' </summary>
    Private m_Configuration As clKonfiguration
#End Region

#Region "Kontruktor"

    ''' <summary>
    ''' The field initializer of m_MainDomain runs before this body, so the resolver is already
    ''' attached while the folder list is still Nothing; until InitExtraResolveFolders finishes, the
    ''' resolver returns Nothing.
    ''' </summary>
    Public Sub New()
        'Nachinitialisierung
        InitExtraResolveFolders()
        Try
            ' Any load failure, such as a missing file or unreadable XML, falls back to a default
            ' configuration after a message, and that default is written to the same path at
            ' logoff.
            m_Configuration = DalraRel.ACTRemote.Plugin.clKonfiguration.Load(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DalraRel\ACTRemotePlugin\config.xml")
        Catch e As Exception
            MsgBox(ResPlugin.MsgKonfigurationNichtGeladen & vbNewLine & e.Message & vbNewLine & ResPlugin.MsgSwitchToDefaultSettings, MsgBoxStyle.Information)
            m_Configuration = New clKonfiguration
        End Try
    End Sub

#End Region

#Region "IPlugIn Interface"

    ''' <summary>
    ''' Assigning m_ACTApp here is what connects the AfterLogon, BeforeLogoff and Current*Changed
    ''' handlers of this class.
    ''' </summary>
    <CLSCompliant(False)>
    Public Sub OnLoad(ByVal actApp As ActApplication) Implements IPlugin.OnLoad
        Me.m_ACTApp = actApp
        Me.m_ACTFramework = Me.m_ACTApp.ActFramework
        ' The field initializer has normally set m_MainDomain already; this assignment restores it
        ' and reattaches the resolver after OnUnLoad has cleared it.
        If Me.m_MainDomain Is Nothing Then Me.m_MainDomain = AppDomain.CurrentDomain

    End Sub

    ''' <summary>
    ''' The host is stopped first, while m_ACTApp is still set, because the host was built with that
    ''' application object. Clearing m_MainDomain at the end detaches the assembly resolver.
    ''' </summary>
    Public Sub OnUnLoad() Implements IPlugin.OnUnLoad
        KillRemoteHost()

        If Not Me.m_ACTFramework Is Nothing Then
            Me.m_ACTFramework = Nothing
        End If
        If Not Me.m_ACTApp Is Nothing Then
            Me.m_ACTApp = Nothing
        End If
        Me.m_MainDomain = Nothing
    End Sub

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' The parent entry is added with CheckMenuItem, which keeps an existing entry, and must exist
    ''' before AddMenuItem uses its URN as the destination for the plugin entry at position 0.
    ''' </summary>
    Private Sub m_ACTApp_AfterLogon(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.AfterLogon
        Try

            'Neuer Einstiegspunkt für das Hilfe-Menü
            Me.CheckMenuItem(ResPlugin.URNACTHelpMenu, ResPlugin.URNMSAbout, ResPlugin.MenuTextMSAbout, ResPlugin.ToolTipMSAbout, Nothing, -1, ResPlugin.icoMSLogo, Nothing, True)

            'Einstiegspunkt für meine Anwendung
            Me.AddMenuItem(ResPlugin.URNMSAbout, ResPlugin.URNPluginAbout, ResPlugin.MenuTextPluginAbout, ResPlugin.ToolTipPluginAbout, AddressOf mnuAbout_Clicked, 0, ResPlugin.icoPlugin, Nothing, False)

        Catch e1 As Exception
            MsgBox("Fehler: " & e1.ToString)
        End Try

        ' This call sits outside the Try, so the remote host is started even when menu setup
        ' failed, and any exception it throws reaches the host's event.
        InitRemoteHost()

    End Sub
    Private Sub Test()

    End Sub

    ''' <summary>
    ''' Config save errors go to the trace through WriteErrorToEventLog instead of a message box, so
    ''' logoff is not held up by a dialog.
    ''' </summary>
    Private Sub m_ACTApp_BeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.BeforeLogoff
        Me.RemoveMenuItem(ResPlugin.URNMSAbout)
        Me.RemoveMenuItem(ResPlugin.URNPluginAbout)
        Try

            'Configuration zurückschreiben
            m_Configuration.Save(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DalraRel\ACTRemotePlugin\config.xml")

        Catch ex As Exception
            Me.WriteErrorToEventLog("ACTRemote.Plugin", System.Diagnostics.EventLogEntryType.Error, ResPlugin.MsgKonfigurationNichtGespeichert & vbNewLine & ex.ToString)
        End Try

    End Sub

    Private Sub m_ACTApp_CurrentContactChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.CurrentContactChanged

    End Sub

    Private Sub m_ACTApp_CurrentContactListChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.CurrentContactListChanged

    End Sub

    Private Sub m_ACTApp_CurrentGroupChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.CurrentGroupChanged

    End Sub

    Private Sub m_ACTApp_CurrentGroupDetailListChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.CurrentGroupDetailListChanged

    End Sub

    Private Sub m_ACTApp_CurrentGroupListChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.CurrentGroupListChanged

    End Sub

    Private Sub m_ACTApp_CurrentListViewGroupChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.CurrentListViewGroupChanged

    End Sub

    Private Sub m_ACTApp_CurrentCompanyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.CurrentCompanyChanged

    End Sub

    Private Sub m_ACTApp_CurrentCompanyDetailListChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.CurrentCompanyDetailListChanged

    End Sub

    Private Sub m_ACTApp_CurrentCompanyListChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.CurrentCompanyListChanged

    End Sub

    Private Sub m_ACTApp_CurrentListViewCompanyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ACTApp.CurrentListViewCompanyChanged

    End Sub

    ''' <summary>
    ''' Retry restarts the host, and Continue Do opens a fresh dialog that shows the new host state.
    ''' Ignore runs ExecuteACTCommand once. Any other result, or an exception, reaches Exit Do and
    ''' ends the loop.
    ''' </summary>
    Private Sub mnuAbout_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Do
            Try

                Using oInfo As New frmInfo()

                    With oInfo

                        ' The text starts as the inactive message and is replaced only when a host
                        ' exists and reports that it is active.
                        .txbRemotingHost.Text = ResPlugin.MsgRemoteDeaktiv
                        If Not Me.m_oACTRemoteHost Is Nothing Then
                            If Me.m_oACTRemoteHost.IsActive Then
                                .txbRemotingHost.Text = ResPlugin.MsgRemoteAktiv & vbNewLine & String.Format(ResPlugin.MsgChannelURI, Me.m_oACTRemoteHost.URL)
                            End If
                        End If

                        'Modal machen
                        CType(m_ACTApp, System.Windows.Forms.Form).AddOwnedForm(oInfo)
                        ' The casts require m_ACTApp to be a Windows Forms Form, and a failed cast
                        ' lands in the Catch below.
                        .ShowDialog(m_ACTApp)
                        ' Ownership is released after the dialog closes, so the owner's list does
                        ' not keep a form that Using is about to dispose.
                        CType(m_ACTApp, System.Windows.Forms.Form).RemoveOwnedForm(oInfo)

                        ' DialogResult is read after ShowDialog returns but before the Using block
                        ' disposes the dialog.
                        Select Case .DialogResult
                            Case Windows.Forms.DialogResult.Retry
                                InitRemoteHost()
                                Continue Do
                            Case Windows.Forms.DialogResult.Ignore
                                ExecuteACTCommand()
                        End Select
                    End With
                End Using

            Catch ex As Exception
                MsgBox(ResPlugin.MsgKeinInfoFenster & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
            End Try
            Exit Do
        Loop

    End Sub

    Private Sub m_ACTDatabaseMgr_BeforeDatabaseLock(ByVal sender As Object, ByVal databaseLockInformation As DatabaseLockInformation) Handles m_ACTDatabaseMgr.BeforeDatabaseLock

    End Sub

#End Region

#Region "Ermitteln der Installations-Pfade"
    Private m_aExtraResolveFolders() As String = Nothing

    ''' <summary>
    ''' The call order is the search order: Common Files\DalraRel, then its "en" folder, then the
    ''' ACT folder beside the registered executable.
    ''' </summary>
    Private Sub InitExtraResolveFolders()
        'Dieses Routine fügt Pfade hinzu, die genutzt werden sollen, um
        'Assemblys zu finden, die nicht im Output-Dir vorhanden sind.

        'Den Pfad zu In-System-Plugins hinzufügen: Programme\Gemeinsame Dateien\<Hersteller>
        Me.AddExtraResolveFolder(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles) & "\DalraRel")

        'Den Pfad zu In-System-Plugins hinzufügen: Programme\Gemeinsame Dateien\<Hersteller>\en
        Me.AddExtraResolveFolder(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles) & "\DalraRel\en")

        'Pfad zum Basis-Programm ermitteln (also zu ACT)
        Dim sPath As String = Me.GetInstallPath("DalraRel.AltaLin.Project.File\shell\open\command", String.Empty)
        If sPath <> String.Empty Then
            ' The registry lookup yields the directory of the registered executable, and the ACT
            ' subfolder beneath it is added only if it exists.
            Me.AddExtraResolveFolder(sPath & "\ACT")
        End If
    End Sub

    ''' <summary>
    ''' Only existing directories are stored. Doubled backslashes are collapsed and one trailing
    ''' backslash is cut so the resolver's "{0}\{1}.dll" gives a single separator, e.g.
    ''' "C:\X\DalraRel\" becomes "C:\X\DalraRel". Duplicates are kept.
    ''' </summary>
    Private Sub AddExtraResolveFolder(ByVal sCurrentFolderName As String)

        If sCurrentFolderName.Length > 0 AndAlso IO.Directory.Exists(sCurrentFolderName) Then
            sCurrentFolderName = sCurrentFolderName.Replace("\\", "\")
            If sCurrentFolderName.Chars(sCurrentFolderName.Length - 1) = "\"c Then
                sCurrentFolderName = sCurrentFolderName.Substring(0, sCurrentFolderName.Length - 1)
            End If
            Dim count As Integer
            ' The array grows by one slot per call. For example, with two stored folders count is
            ' 2, ReDim Preserve gives indices 0 to 2, count becomes 3, and the new folder lands at
            ' index 2.
            If m_aExtraResolveFolders Is Nothing Then
                count = 1
                ReDim m_aExtraResolveFolders(count - 1)
            Else
                count = m_aExtraResolveFolders.Length
                ReDim Preserve m_aExtraResolveFolders(count)
                count += 1
            End If
            m_aExtraResolveFolders(count - 1) = sCurrentFolderName
        End If

    End Sub

    ''' <summary>
    ''' Reads a value from a key under HKEY_CLASSES_ROOT; passing an empty sRegKey reads the key's
    ''' default value. A missing key makes OpenSubKey return Nothing, GetValue then throws, and the
    ''' Catch returns an empty string.
    ''' </summary>
    Private Function GetInstallPath(ByVal sRegPath As String, ByVal sRegKey As String) As String

        Dim sReturn As String = String.Empty
        Dim oRegKey As Microsoft.Win32.RegistryKey
        Dim sInstallPath As String
        Dim iPos As Integer

        Try

            oRegKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(sRegPath, False)
            Using oRegKey
                sInstallPath = CType(oRegKey.GetValue(sRegKey, String.Empty), String)
            End Using

        Catch ex As Exception
            Return sReturn

        End Try

        If sInstallPath = String.Empty Then
            Return sReturn

        End If

        sReturn = sInstallPath
        ' For a shell command such as "C:\P\app.exe" "%1", removing the opening quote leaves
        ' C:\P\app.exe" "%1. The next quote is then found at index 14, and cutting there gives
        ' C:\P\app.exe.
        If sReturn.Chars(0) = """"c Then
            sReturn = sReturn.Substring(1, sReturn.Length - 1)
        End If

        iPos = sReturn.ToLower.IndexOf("""")
        ' When no further quote is found, or it sits at index 0 or 1, the text is returned as it
        ' is, without the file and directory checks below.
        If iPos > 1 Then
            sReturn = sReturn.Substring(0, iPos)
        Else
            Return sReturn

        End If

        If Not IO.File.Exists(sReturn) Then Return String.Empty

        ' GetDirectoryName turns C:\P\app.exe into C:\P. For a file in a drive root it yields C:\,
        ' and the trailing backslash is then cut to give C:.
        sReturn = IO.Path.GetDirectoryName(sReturn)
        If sReturn.Chars(sReturn.Length - 1) = "\"c Then
            sReturn = sReturn.Substring(0, sReturn.Length - 1)
        End If

        If Not IO.Directory.Exists(sReturn) Then Return String.Empty

        Return sReturn

    End Function

    Private Function m_MainDomain_AssemblyResolve(ByVal sender As Object, ByVal args As ResolveEventArgs) As [Assembly] Handles m_MainDomain.AssemblyResolve

        If m_aExtraResolveFolders Is Nothing Then Return Nothing

        Dim i As Integer
        Dim sAssemblyFile As String
        Dim sAssemblyName As String = args.Name.Split(","c)(0)
        Dim sCurrentFolderName As String

        Dim FI As IO.FileInfo

        For i = 0 To m_aExtraResolveFolders.Length - 1

            sCurrentFolderName = m_aExtraResolveFolders(i)
            ' AddExtraResolveFolder skips empty names, so an entry of length zero only arises if
            ' the array is filled elsewhere.
            If sCurrentFolderName.Length = 0 Then Return Nothing
            sAssemblyFile = String.Format("{0}\{1}.dll", sCurrentFolderName, sAssemblyName)

            If IO.File.Exists(sAssemblyFile) Then
                ' Only the simple name is matched, so the version and culture in args.Name play no
                ' part in choosing the file.
                Return [Assembly].LoadFile(sAssemblyFile)
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' The initializer attaches AssemblyResolve as soon as an instance is constructed, before
    ''' OnLoad runs.
    ''' </summary>
    Private WithEvents m_MainDomain As AppDomain = AppDomain.CurrentDomain

#End Region

#Region "Menu-Wartung"

    ''' <summary>
    ''' Replaces an entry: any control that already has URNMenu is removed first, so a repeated
    ''' logon does not duplicate it. The loop is capped at 10 removals in case a removal does not
    ''' take effect. If the destination URN is not found, only a message is shown.
    ''' </summary>
    Private Sub AddMenuItem(ByVal URNDestination As String, ByVal URNMenu As String, ByVal MenuText As String, ByVal MenuToolTip As String, ByVal MenuHandler As EventHandler, Optional ByVal Position As Integer = -1, Optional ByRef MenuIcon As Icon = Nothing, Optional ByVal ShortcutKey() As Windows.Forms.Keys = Nothing, Optional ByVal HasSeperator As Boolean = False)

        Dim objbarMenuItem As CommandBarButton
        Dim objbarsubcmdHelpMain As CommandBarControl

        'Verfügbarkeit testen und Zielmenü ermitteln
        objbarsubcmdHelpMain = m_ACTApp.Explorer.CommandBarCollection.GetBarControl(URNDestination)
        If Not objbarsubcmdHelpMain Is Nothing Then
            'Verfügbarkeit testen und Quellmenü entfernen (mögliche Fehler abfangen)
            Dim i As Integer = 0
            While m_ACTApp.Explorer.CommandBarCollection.GetBarControl(URNMenu) IsNot Nothing And i < 10
                'Den Haupteinsteigspunkt entfernen
                RemoveMenuItem(URNMenu)
                i += 1
            End While
            ' Neuen Menupunkt in das Hilfe-Menü unter ACT! einfügen
            objbarMenuItem = New CommandBarButton(MenuText, MenuToolTip, MenuHandler, URNMenu, "")
            ' With no icon, the button is switched to text-only display; otherwise the icon is
            ' shown.
            If MenuIcon Is Nothing Then
                objbarMenuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.Text
            Else
                objbarMenuItem.Icon = MenuIcon
            End If
            objbarMenuItem.HasSeparator = HasSeperator
            ' A negative Position appends the item at the end, and any other value inserts it at
            ' that index among the destination's sub-items.
            If Position < 0 Then
                objbarsubcmdHelpMain.AddSubItem(objbarMenuItem)
            Else
                objbarsubcmdHelpMain.AddSubItem(objbarMenuItem, Position)
            End If
            'ggf. Shortcut definieren
            If ShortcutKey IsNot Nothing Then objbarMenuItem.ShortcutKeys = ShortcutKey
        Else
            MsgBox(String.Format("Fehler: Das Menü mit der URN [{0}] wurde nicht gefunden." & vbCrLf & "Daher kann der Menüeintrag [{1}] nicht eingefügt werden.", URNDestination, MenuText), MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Same steps as AddMenuItem, except that an existing control with URNMenu is left untouched,
    ''' so a second call keeps the first item and its handler.
    ''' </summary>
    Private Sub CheckMenuItem(ByVal URNDestination As String, ByVal URNMenu As String, ByVal MenuText As String, ByVal MenuToolTip As String, ByVal MenuHandler As EventHandler, Optional ByVal Position As Integer = -1, Optional ByRef MenuIcon As Icon = Nothing, Optional ByVal ShortcutKey() As Windows.Forms.Keys = Nothing, Optional ByVal HasSeperator As Boolean = False)

        Dim objbarMenuItem As CommandBarButton
        Dim objbarsubcmdHelpMain As CommandBarControl

        'Verfügbarkeit testen und Zielmenü ermitteln
        objbarsubcmdHelpMain = m_ACTApp.Explorer.CommandBarCollection.GetBarControl(URNDestination)
        If Not objbarsubcmdHelpMain Is Nothing Then
            'Nur einfügen, wenn der Menüpunkt noch nicht existiert
            If (m_ACTApp.Explorer.CommandBarCollection.GetBarControl(URNMenu) Is Nothing) Then

                ' Neuen Menupunkt in das Hilfe-Menü unter ACT! einfügen
                objbarMenuItem = New CommandBarButton(MenuText, MenuToolTip, MenuHandler, URNMenu, "")
                If MenuIcon Is Nothing Then
                    objbarMenuItem.DisplayStyle = CommandBarControl.ItemDisplayStyle.Text
                Else
                    objbarMenuItem.Icon = MenuIcon
                End If
                objbarMenuItem.HasSeparator = HasSeperator
                If Position < 0 Then
                    objbarsubcmdHelpMain.AddSubItem(objbarMenuItem)
                Else
                    objbarsubcmdHelpMain.AddSubItem(objbarMenuItem, Position)
                End If

                'ggf. Shortcut definieren
                If ShortcutKey IsNot Nothing Then objbarMenuItem.ShortcutKeys = ShortcutKey

            End If

        Else
            MsgBox(String.Format("Fehler: Das Menü mit der URN [{0}] wurde nicht gefunden." & vbCrLf & "Daher kann der Menüeintrag [{1}] nicht eingefügt werden.", URNDestination, MenuText), MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no control with the URN exists, so repeated calls are harmless.
    ''' </summary>
    Private Sub RemoveMenuItem(ByVal URNMenu As String)
        Dim objbarsubcmdHelpMain As CommandBarControl
        'Verfügbarkeit testen und Ziel ermitteln
        objbarsubcmdHelpMain = m_ACTApp.Explorer.CommandBarCollection.GetBarControl(URNMenu)
        If Not objbarsubcmdHelpMain Is Nothing Then
            m_ACTApp.Explorer.CommandBarCollection.Remove(objbarsubcmdHelpMain)
        End If
    End Sub

    ''' <summary>
    ''' The URN must exist, because the result of GetBarControl is used without a Nothing check.
    ''' </summary>
    Private Sub SetMenuShortcut(ByVal URNMenu As String, ByVal ShortcutKey() As Windows.Forms.Keys)
        m_ACTApp.Explorer.CommandBarCollection.GetBarControl(URNMenu).ShortcutKeys = ShortcutKey
    End Sub

    Private Sub RemoveMenuShortcut(ByVal URNMenu As String)
        ' Assigning an empty Keys array clears every shortcut on the control.
        m_ACTApp.Explorer.CommandBarCollection.GetBarControl(URNMenu).ShortcutKeys = New System.Windows.Forms.Keys() {}
    End Sub

    ''' <summary>
    ''' Searches only the control collection of the "Connected Menus" bar, whereas the other methods
    ''' look controls up with GetBarControl.
    ''' </summary>
    Private Function MenuItemExist(ByVal URN As String) As Boolean
        Return m_ACTApp.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(URN) IsNot Nothing
    End Function

    ''' <summary>
    ''' Returns everything before the last slash, so "a/b/c" gives "a/b". The URN must contain a
    ''' slash, because -1 from LastIndexOf makes Substring throw.
    ''' </summary>
    Private Function GetParentControlFromURN(ByVal URN As String) As String
        'Ausschnitt der übergebenen Eigenschaft zurückliefern
        Return URN.Substring(0, URN.LastIndexOf("/"))
    End Function

    ''' <summary>
    ''' The ParamArray lets callers write ShortcutKeys(Keys.Control, Keys.F) to build the array that
    ''' the ShortcutKey parameters expect.
    ''' </summary>
    Private Function ShortcutKeys(ByVal ParamArray Shortcutkey() As Windows.Forms.Keys) As Windows.Forms.Keys()
        Return Shortcutkey
    End Function

#End Region

#Region "Remote-Host"

    ''' <summary>
    ''' Called at logon and on Retry in the info dialog. An active host is deactivated before
    ''' Activate, so each call restarts it, and IsActive is checked afterwards to report a failure.
    ''' </summary>
    Private Sub InitRemoteHost()
        'Wenn es noch keinen Remote-Host gibt, dann ist das Programm das erste Mal geladen worden.
        If Me.m_oACTRemoteHost Is Nothing Then Me.m_oACTRemoteHost = New RemotingHost("ACTRemote", Me.m_ACTApp)

        ' Wenn der Remote-Host aktiviert ist, dann gilt die Funktion als Re-Initialisierung
        If Me.m_oACTRemoteHost.IsActive Then Me.m_oACTRemoteHost.Deactivate()

        'Wenn das Aktivieren des Hosts nicht klapply dann eine Meldung bringen
        Me.m_oACTRemoteHost.Activate()
        If Not Me.m_oACTRemoteHost.IsActive Then MsgBox(ResPlugin.MsgKeineRemoteInitialisierung)

    End Sub

    Private Sub KillRemoteHost()
        'Sichergehen, dass der Remote-Host existiert
        If Not Me.m_oACTRemoteHost Is Nothing Then
            'Remote-Host deaktivieren, wenn möglich
            If Me.m_oACTRemoteHost.IsActive Then Me.m_oACTRemoteHost.Deactivate()
            'Remote-Host löschen
            Me.m_oACTRemoteHost = Nothing
        End If
    End Sub

#End Region

#Region "Testfunktionen"
    ''' <summary>
    ''' The Random instance is seeded with the current second, and the group at the drawn index is
    ''' shown in the host UI.
    ''' </summary>
    Private Sub ShowRandomGroup()
        Dim oGroups As GroupList = m_ACTApp.ActFramework.Groups.GetGroups
        Dim oGroup As Group
        Dim oRandom2 As New Random
        Dim oRandom As New Random(System.DateTime.Now.Second)
        oGroup = oGroups.Item(oRandom.Next(oGroups.Count - 1))
        m_ACTApp.UIGroupManager.ShowGroup(oGroup)
    End Sub

    ''' <summary>
    ''' The checks run in the order Group, Company, ContactLookup, so the first type that matches
    ''' names the query; if none match, "Unbekannt" is kept.
    ''' </summary>
    Private Sub dumpcurrentcontact()
        Dim sl As String = "Unbekannt"
        If (TypeOf m_ACTApp.ApplicationState.CurrentContactQuery Is Group) Then
            sl = "Group"
        ElseIf (TypeOf m_ACTApp.ApplicationState.CurrentContactQuery Is Company) Then
            sl = "Company"
        ElseIf (TypeOf m_ACTApp.ApplicationState.CurrentContactQuery Is ContactLookup) Then
            sl = "Contact"
        End If

        m_ACTApp.StatusBarTextCenter = String.Format(
            "CurrentContactQuery: {0} - " &
            "All Contacts: {1} - " &
            "Sync: {2} - " &
            "ToString: {3} ",
            sl,
            m_ACTApp.ApplicationState.IsCurrentContactQueryAllContacts,
            m_ACTApp.ApplicationState.IsCurrentContactListInSyncWithCurrentContactQuery(),
            m_ACTApp.ApplicationState.CurrentContactQuery
        )
    End Sub

    ''' <summary>
    ''' Builds a single criterion on a TBL_CONTACT field. For IsNull and IsNotNull, Value is ignored
    ''' and ValueEnum.IsEmptyString is passed instead. LookupContactsReplace replaces the current
    ''' lookup, and the contacts it holds are returned.
    ''' </summary>
    Private Function LookupContacts(ByVal FieldName As String, ByVal [Operator] As OperatorEnum, ByVal Value As String) As ContactList
        Dim criterias As Criteria()

        ' Create a criteria column for the specified field...
        Dim column As CriteriaColumn = m_ACTFramework.Lookups.GetCriteriaColumn("TBL_CONTACT", FieldName, True)

        If [Operator] = OperatorEnum.IsNull Or [Operator] = OperatorEnum.IsNotNull Then
            criterias = New Criteria() {New Act.Framework.Lookups.Criteria(LogicalOperator.None, CByte(0), CByte(0), column, [Operator], ValueEnum.IsEmptyString)}
        Else
            criterias = New Criteria() {New Act.Framework.Lookups.Criteria(LogicalOperator.None, CByte(0), CByte(0), column, [Operator], Value)}
        End If
        ' And lookup contacts
        Dim mylookup As Act.Framework.Lookups.ContactLookup
        mylookup = m_ACTFramework.Lookups.LookupContactsReplace(criterias, True, True)

        Return mylookup.GetContacts
    End Function

    Private Function CreateRandomGuidArray() As Guid()

        Dim oRandom As New Random(System.DateTime.Now.Second)
        Dim allcontacts As ContactList = m_ACTFramework.Contacts.GetContacts
        Dim count As Integer = allcontacts.Count
        ' The number of picks is up to half the drawn value. For example, with 41 contacts,
        ' Next(40) yields 0 to 39, so 0 to 19 picks are made.
        Dim iHowMany As Integer = oRandom.Next(count - 1) \ 2
        MsgBox("Anzahl:" & iHowMany.ToString)
        Dim ht As New Hashtable

        Dim i As Integer
        Dim oGuid As Guid
        Dim known As Boolean
        Dim [try] As Integer
        For i = 0 To iHowMany - 1
            ' A contact key that is already in the hashtable is redrawn. Once the counter reaches
            ' 10, the For loop ends and the message below is shown.
            [try] = 0 : Do
                oGuid = allcontacts.Keys(oRandom.Next(count - 1))
                known = ht.ContainsKey(oGuid) : [try] += 1
            Loop While known And [try] < 10
            If [try] = 10 Then Exit For
            Try
                ht.Add(oGuid, True)
            Catch ex As Exception
                MsgBox(ex.ToString)
                Debugger.Break()
            End Try
        Next
        If [try] >= 10 Then
            MsgBox("Es benötigte mehr als 10 Versuche eine GUID zu finden.")
        End If
        ' The array has one slot more than there are collected keys. The keys fill it in hashtable
        ' order, not in pick order, and a newly generated Guid goes into the last slot.
        Dim garray As Guid() = Array.CreateInstance(GetType(System.Guid), ht.Count + 1)
        ht.Keys.CopyTo(garray, 0)

        oGuid = System.Guid.NewGuid()
        garray(garray.Length - 1) = oGuid
        MsgBox(oGuid.ToString)

        Return garray

    End Function

    ''' <summary>
    ''' All contacts are looked up first so that the current list holds every contact. The given
    ''' Guids are then tagged, with duplicates skipped by AddRangeUnique, and only the selected
    ''' contacts are shown, keeping the list's sort.
    ''' </summary>
    Private Sub ShowContactList(ByVal Guids As Guid())
        m_ACTApp.UILookupManager.LookupAllContacts()
        Dim cl As ContactList
        cl = m_ACTApp.ApplicationState.CurrentContactList
        cl.TaggedItems.AddRangeUnique(Guids)
        m_ACTApp.UILookupManager.LookupContactsSelected(cl.SortCriteria, cl)
    End Sub

    Private Sub ExecuteACTCommand()

        Dim clas As Object = m_ACTApp
        Try
        Catch ex As Exception
            MsgBox("Fehler bei ExecuteACTComamnd." & vbNewLine & ex.ToString)
        End Try

    End Sub
#End Region

#Region "Fehlerbehandlung"

    ''' <summary>
    ''' Writes to the framework trace under the FrameworkTransaction category, not to a Windows
    ''' event log. The entry type maps to Info, Error or Warning, and any other type to Verbose.
    ''' Exceptions are swallowed, so a logging failure never reaches the caller.
    ''' </summary>
    Public Sub WriteErrorToEventLog(ByVal appName As String, ByVal eltType As EventLogEntryType, ByVal ErrorMessage As String)

        Dim msg As String = appName & vbNewLine & ErrorMessage

        Try
            Select Case eltType
                Case EventLogEntryType.Information
                    Act.Shared.Diagnostics.Trace.WriteLine(msg, Act.Shared.Diagnostics.TraceCategory.FrameworkTransaction, TraceLevel.Info)
                Case EventLogEntryType.Error
                    Act.Shared.Diagnostics.Trace.WriteLine(msg, Act.Shared.Diagnostics.TraceCategory.FrameworkTransaction, TraceLevel.Error)
                Case EventLogEntryType.Warning
                    Act.Shared.Diagnostics.Trace.WriteLine(msg, Act.Shared.Diagnostics.TraceCategory.FrameworkTransaction, TraceLevel.Warning)
                Case Else
                    Act.Shared.Diagnostics.Trace.WriteLine(msg, Act.Shared.Diagnostics.TraceCategory.FrameworkTransaction, TraceLevel.Verbose)
            End Select
        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
