Imports Act.UI
Imports DalraRel.ACTRemote.Remote
Imports Microsoft.Win32

''' <summary>
''' The ACT! window of the host stand-in, created here, loads the built plug-in from a Plugins folder of its own and
''' logs on to the demo database, as ActSage.exe does.
''' </summary>
Public Class PluginTests
    Implements IDisposable

    ''' <summary>
    ''' The test output folder; the plug-in, the installer and the remote assemblies are taken from
    ''' here, by InstallerWithHostTests too.
    ''' </summary>
    Friend Shared ReadOnly Bin As String = Path.GetDirectoryName(GetType(PluginTests).Assembly.Location)
    Friend Shared ReadOnly DemoPad As String = Path.Combine(Bin, "../../../../../stubs/ACTDatabaseServer/Demo/ACTDemo.pad")
    ''' <summary>
    ''' A unique folder per test, so the window loads only the one plug-in copied there.
    ''' </summary>
    Private ReadOnly m_sPlugins As String = Path.Combine(Path.GetTempPath(), "plugins-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_App As New ActApplication

    ''' <summary>
    ''' The order matters: show, load plug-ins, then log on. The first test finds the plug-in's menu
    ''' and its published remote object right after construction, and logoff removes the menu.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(m_sPlugins)
        File.Copy(Path.Combine(Bin, "DalraRel.ACTRemote.Plugin.dll"), Path.Combine(m_sPlugins, "DalraRel.ACTRemote.Plugin.dll"))
        m_App.Show()
        m_App.LoadPlugins(m_sPlugins)
        m_App.LogOn(DemoPad, "Demo", "demo")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The About dialog that the plug-in leaves to the finalizer is disposed while the display
        ' is still there (under Mono a form finalized at process exit ends the process with an error).
        For Each Dialog As Form In m_App.OwnedForms
            Dialog.Dispose()
        Next
        m_App.Close()
        Directory.Delete(m_sPlugins, True)
    End Sub

    Friend Shared Function RemotingURL() As String
        ' Nothing when the key is missing, as before any plug-in has published or after
        ' InstallerWithHostTests has cleared it.
        Using Key As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\DalraRel\Remoting\ACTRemote")
            Return If(Key Is Nothing, Nothing, CStr(Key.GetValue("RemotingURL")))
        End Using
    End Function

    ''' <summary>
    ''' The remote object as AltaLin gets it.
    ''' </summary>
    Friend Shared Function Remote() As ACTApp
        ' Activator.GetObject only builds a proxy for the URL; no call reaches the host until a
        ' member is used.
        Return CType(Activator.GetObject(GetType(ACTApp), RemotingURL()), ACTApp)
    End Function

    ''' <summary>
    ''' Calls as another program does: from another thread, while this thread keeps the window going.
    ''' </summary>
    Private Shared Function OnWorker(Of T)(ByVal Work As Func(Of T)) As T
        ' The call runs on a pool thread while this loop pumps the window's messages with
        ' DoEvents, so whatever the call needs from this thread can run meanwhile.
        Dim Task = Threading.Tasks.Task.Run(Work)
        While Not Task.IsCompleted
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        ' If Work failed, Task.Result rethrows the failure wrapped in an AggregateException.
        Return Task.Result
    End Function

    Private Function HelpMenu() As ToolStripMenuItem
        Return CType(m_App.MainMenuStrip.Items(ActApplication.URNHelpMenu), ToolStripMenuItem)
    End Function

    Private Function VendorMenu() As ToolStripMenuItem
        ' Nothing when the plug-in's submenu is absent, as after logoff; SingleOrDefault throws if
        ' there are two.
        Return HelpMenu.DropDownItems.OfType(Of ToolStripMenuItem).SingleOrDefault(Function(Item) Item.Text = "DalraRel")
    End Function

    <Fact>
    Public Sub AfterLogonTheHelpMenuHasTheAboutItemAndTheRemoteObjectIsPublished()
        ' Single also checks that the submenu holds exactly one item.
        Assert.Equal("Info zu ACTRemote-Plugin...", VendorMenu.DropDownItems.Cast(Of ToolStripItem).Single.Text)
        ' Loopback TCP with any port and an object name made of word characters.
        Assert.Matches("^tcp://127\.0\.0\.1:\d+/ACTRemote_\w+$", RemotingURL)
        Assert.Equal("ACTDemo", OnWorker(Function() Remote.CurrentDatabase))
    End Sub

    <Fact>
    Public Sub AboutShowsThePluginAndRetryRestartsTheRemotingHost()
        Dim Shown As New List(Of String)
        Dim Handled As New List(Of Form)
        ' The assertions follow PerformClick directly, so the dialog runs inside that call; a
        ' WinForms Timer ticks on this thread during it and answers the dialog. Handled keeps a
        ' dialog from being answered twice.
        Dim Timer As New Timer With {.Interval = 100}
        AddHandler Timer.Tick, Sub()
                                   Dim Info As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = "frmInfo" AndAlso f.Visible AndAlso Not Handled.Contains(f))
                                   If Info Is Nothing Then Return
                                   Handled.Add(Info)
                                   ' Each entry holds the texts of the five named controls and,
                                   ' last, the registry URL at that moment, joined by line feeds;
                                   ' Find(...)(0) throws if a control is missing.
                                   Shown.Add(String.Join(vbLf, From Name In {"lbProdukt", "txbVersion", "lbCopyright", "txbProgrammdetails", "txbRemotingHost"} Select Info.Controls.Find(Name, True)(0).Text) & vbLf & RemotingURL())
                                   ' Retry the first time, then OK.
                                   CType(Info.Controls.Find(If(Shown.Count = 1, "cmdReset", "cmdOK"), True)(0), Button).PerformClick()
                               End Sub
        Timer.Start()
        VendorMenu.DropDownItems(0).PerformClick()
        Timer.Stop()

        ' Two entries: the first dialog, answered with Retry, and the one shown again after it,
        ' answered with OK.
        Assert.Equal(2, Shown.Count)
        Assert.Contains("ACTRemote-Plugin" & vbLf & "Version 1.0.0.0" & vbLf & "© 2006-2022 by DalraRel" & vbLf & "Programmpfad: ", Shown(0))
        Assert.Contains("GUID: 559843b8-ed77-4d93-9344-0c93f687b1df", Shown(0))
        Assert.Contains("Referenz: Act.UI", Shown(0))
        Assert.Matches("geladen: 0\.0\.0\.0 \S*Act\.UI\.dll", Shown(0))
        For Each Text As String In Shown
            ' The URL is the text after the last line feed, so each dialog's host text must show
            ' the URL that was current when it opened, the one after the restart included.
            Dim Url As String = Text.Substring(Text.LastIndexOf(vbLf) + 1)
            Assert.Contains("Der Remoting-Host ist aktiv." & vbCrLf & "URL: " & Url, Text)
        Next
        ' The remote object still answers after the host restart.
        Assert.Equal("ACTDemo", OnWorker(Function() Remote.CurrentDatabase))
    End Sub

    <Fact>
    Public Sub LogoffRemovesTheMenuItemsAndSavesTheConfiguration()
        Dim sConfig As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "DalraRel/ACTRemotePlugin/config.xml")
        ' Deleted first, so the assertion can only see a file written by this logoff.
        File.Delete(sConfig)

        m_App.LogOff()

        Assert.Null(VendorMenu)
        Assert.Contains("<Port>7169</Port>", File.ReadAllText(sConfig))
    End Sub

    <Fact>
    Public Sub RemoteCallsShowTheGivenRecordsInACT()
        Dim Framework = m_App.ActFramework
        ' For contacts, companies, groups and opportunities: two new records, the view to switch
        ' to, and the remote call that lists records.
        Dim Cases = {
            Tuple.Create(ACTApp.enmACTViews.EnumACTViewKontakteListe, {Framework.Contacts.CreateContact(), Framework.Contacts.CreateContact()}.Cast(Of Act.Framework.MutableEntities.MutableEntity), New Action(Of ACTApp, Guid())(Sub(r, Ids) r.ShowContactList(Ids))),
            Tuple.Create(ACTApp.enmACTViews.EnumACTViewFirmenListe, {Framework.Companies.CreateCompany(), Framework.Companies.CreateCompany()}.Cast(Of Act.Framework.MutableEntities.MutableEntity), New Action(Of ACTApp, Guid())(Sub(r, Ids) r.ShowCompanyList(Ids))),
            Tuple.Create(ACTApp.enmACTViews.EnumACTViewGruppe, {Framework.Groups.CreateGroup(), Framework.Groups.CreateGroup()}.Cast(Of Act.Framework.MutableEntities.MutableEntity), New Action(Of ACTApp, Guid())(Sub(r, Ids) r.ShowGroupList(Ids))),
            Tuple.Create(ACTApp.enmACTViews.EnumACTViewVersäumnisse, {Framework.Opportunities.CreateOpportunity(), Framework.Opportunities.CreateOpportunity()}.Cast(Of Act.Framework.MutableEntities.MutableEntity), New Action(Of ACTApp, Guid())(Sub(r, Ids) r.ShowOpportunityList(Ids)))}
        Dim List As ListView = m_App.Controls.OfType(Of ListView).Single

        For Each [Case] In Cases
            For Each Record In [Case].Item2
                ' Update saves each record, so it exists when the host is asked to show it.
                Record.Update()
            Next
            ' Only the last record's ID is sent, so the list must show that record and not the
            ' other one.
            Dim Ids As Guid() = {[Case].Item2.Last.ID}
            ' As AltaLin's ACTApplication.Create…List does.
            Dim Proxy As ACTApp = Remote()
            ' The lambda returns True when any step fails: the database is closed, the view change
            ' is refused, or an error is flagged after the call.
            Assert.False(OnWorker(Function()
                                      If Not Proxy.DatabaseIsOpen Then Return True
                                      If Proxy.CurrentView <> [Case].Item1 AndAlso Not Proxy.ChangeCurrentView([Case].Item1) Then Return True
                                      [Case].Item3.Invoke(Proxy, Ids)
                                      Return Proxy.HasAnError
                                  End Function))
            Assert.Equal([Case].Item1, Proxy.CurrentView)
            ' The window's only ListView tags each row with its record Guid, and its rows must
            ' match the sent IDs exactly and in order.
            Assert.Equal(Ids, List.Items.Cast(Of ListViewItem).Select(Function(Item) CType(Item.Tag, Guid)))
        Next
        Assert.Equal("localhost", OnWorker(Function() Remote.CurrentServer))
    End Sub
End Class
