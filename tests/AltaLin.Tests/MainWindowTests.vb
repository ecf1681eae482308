Imports System.ComponentModel
Imports System.Net
Imports System.Reflection

''' <summary>
''' The main window's own jobs: table bars, property list, cancel button, printing and the Help menu.
''' </summary>
Public Class MainWindowTests

    ''' <summary>Where the PDF queue that .ci/run sets up (cups-pdf, default printer) writes its files.</summary>
    Private Const PrintedFolder As String = "/var/spool/cups-pdf/out"

    ''' <summary>
    ''' With KeyPreview, A, S and D dock the Navigation, Analysis and Query bars at the bottom, and
    ''' Q, W and E dock them back at the top.
    ''' </summary>
    <Fact>
    Public Sub KeysMoveTheTopTablesBarsAndResetToolbarsOrdersThem()
        Using Main As New MainWindow
            With Main.Form
                Dim Table As Control = DirectCast(.IZTop.Table, Control)
                Dim Bar = Function(Name As String) Table.Controls.Find(Name, True)(0)
                ' With KeyPreview the form sees a key released in any of its controls first.
                Dim KeyUp = Sub(Key As Keys)
                                ' &H101 is the key-up window message. ProcessKeyMessage is not
                                ' public and is called through reflection on the tree view, so the
                                ' key reaches the form as if released there.
                                Dim Args As Object() = {Message.Create(.tvProject.Handle, &H101, New IntPtr(Key), IntPtr.Zero)}
                                GetType(Control).GetMethod("ProcessKeyMessage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(.tvProject, Args)
                            End Sub
                For Each Key As Keys In {Keys.A, Keys.S, Keys.D}
                    KeyUp(Key)
                Next
                Assert.All({"Navigation", "Analysis", "Query"}, Sub(Name) Assert.Equal(DockStyle.Bottom, Bar(Name).Parent.Dock))
                For Each Key As Keys In {Keys.Q, Keys.W, Keys.E}
                    KeyUp(Key)
                Next
                Assert.All({"Navigation", "Analysis", "Query"}, Sub(Name) Assert.Equal(DockStyle.Top, Bar(Name).Parent.Dock))

                Dim Order = Function() String.Join(",", Bar("Query").Parent.Controls.Cast(Of Control).Select(Function(c) c.Name))
                Assert.Equal("Navigation,Analysis,Query", Order())
                ' Navigation goes down and comes back up, and it is appended after the other bars;
                ' resetting the toolbars restores the fixed order.
                KeyUp(Keys.A)
                KeyUp(Keys.Q)
                Assert.Equal("Analysis,Query,Navigation", Order())
                .MenuItemResetToolbars.PerformClick()
                Assert.Equal("Navigation,Analysis,Query", Order())
            End With
        End Using
    End Sub

    <Fact>
    Public Sub CopyPropertyValuePutsTheSelectedValueOnTheClipboard()
        Using Main As New MainWindow
            With Main.Form
                NewProject(Main, "Clip")
                ' Clearing the selection first makes setting node 0 a real change, so the property
                ' list is refilled even if that node was already selected.
                .tvProject.SelectedNode = Nothing
                .tvProject.SelectedNode = .tvProject.Nodes(0)
                Dim Folder As ListViewItem = .lvProperties.Items.Cast(Of ListViewItem).First(Function(i) i.Text = ResAltaLin.PropertyNameFolder)
                Folder.Selected = True
                .CMenuItemCopyPropertyValue.PerformClick()
                Assert.Equal(Main.Folder, Clipboard.GetText)
            End With
        End Using
    End Sub

    <Fact>
    Public Sub CancelButtonAsksAndTheRunningJobSeesTheCancel()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            With Main.Form
                Assert.False(.cmdCancel.Visible)
                g_Job.Begin()
                Assert.True(.cmdCancel.Visible)
                Assert.False(g_Job.ShouldCancel)
                .cmdCancel.PerformClick()
                Assert.Equal({ResAltaLin.MessageShouldJobBeCanceled}, Answers.Texts)
                Assert.True(g_Job.ShouldCancel)
                g_Job.End()
                Assert.False(.cmdCancel.Visible)
            End With
        End Using
    End Sub

    <Fact>
    Public Sub PrintPageSetupAndPrintPreviewOfATable()
        Using Main As New MainWindow
            With Main.Form
                Dim Table As AxTable.ITable = .IZTop.Table
                Dim Name As AxTable.IAttributeBase = Table.Attributes.AddAttribute("Name", "")
                For Each Value As String In {"Anna", "Bert", "Carla"}
                    Table.GetAllRecords.AddNew.Value(Name) = Value
                Next
                ' A command of the table's own bar lets FormMain update its toolbar for the records.
                DirectCast(DirectCast(Table, Control).Controls.Find("Query", True)(0), ToolStrip).Items("ShowAll").PerformClick()

                Directory.CreateDirectory(PrintedFolder)
                ' The files present before printing are remembered, so only a new file counts as
                ' the printout.
                Dim Before As String() = Directory.GetFiles(PrintedFolder, "*.pdf")
                MainWindow.WhenOpens(Function(f) f.Text = "Print", Sub(f) f.AcceptButton.PerformClick())
                Click(.ToolStripIZTop, AltaLinCommandName.PrintTable)
                Dim Printed As String() = {}
                ' Spooling runs outside the program, so the test polls every 500 ms for up to 30
                ' s, until a new file exists and is no longer empty.
                For i As Integer = 1 To 60
                    Printed = Directory.GetFiles(PrintedFolder, "*.pdf").Except(Before).ToArray
                    If Printed.Length > 0 AndAlso New FileInfo(Printed(0)).Length > 0 Then Exit For
                    Threading.Thread.Sleep(500)
                Next
                Assert.Single(Printed)
                Using PdfToText As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & Printed(0) & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    ' pdftotext writes the text to standard output. Blank lines are dropped, and
                    ' the first eight lines are compared: the two column heads, then each name
                    ' with its number.
                    Assert.Equal({"Name", "Kennung", "Anna", "1", "Bert", "2", "Carla", "3"}, PdfToText.StandardOutput.ReadToEnd.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Take(8))
                End Using

                Dim Setup As Boolean
                MainWindow.WhenOpens(Function(f) f.Text = "Page Setup", Sub(f)
                                                                 Setup = True
                                                                 f.AcceptButton.PerformClick()
                                                             End Sub)
                Click(.ToolStripIZTop, AltaLinCommandName.EditPrintPreferences)
                Assert.True(Setup)

                Dim Pages As Integer
                ' The handler counts the pages the preview renders when it refreshes; three
                ' records fit on one page.
                MainWindow.WhenOpens(Of PrintPreviewDialog)(Sub(Preview)
                                                                AddHandler Preview.Document.PrintPage, Sub(s, e) Pages += 1
                                                                Preview.PrintPreviewControl.Refresh()
                                                            End Sub)
                Click(.ToolStripIZTop, AltaLinCommandName.PrintPreview)
                Assert.Equal(1, Pages)
            End With
        End Using
    End Sub

    <Fact>
    Public Sub InfoShowsProductVersionAndLicenceAndChangingTheLicenceIsRefused()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.OK)
            With Main.Form
                Dim Shown As New List(Of String)
                MainWindow.WhenOpens(Of FormInfo)(Sub(Info)
                                                      Shown.Add(Info.lbProdukt.Text)
                                                      Shown.Add(Info.txbVersion.Text)
                                                      ' The second column of the registration list holds
                                                      ' the values, among them the licence's display name.
                                                      Shown.AddRange(Info.lvRegistrierung.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
                                                      Info.cmdChangeLicense.PerformClick()
                                                  End Sub)
                .MenuItemShowInfoAboutProgramm.PerformClick()
                Assert.Equal("AltaLin", Shown(0))
                Assert.StartsWith("Version " & GetType(FormMain).Assembly.GetName.Version.ToString, Shown(1))
                Assert.Contains(g_Registrierung.License.DisplayName, Shown)
                ' The registration refuses the change: the licence stays the demo, and the program closes to restart.
                Assert.Equal({ResAltaLin.MessageRestartApplication}, Answers.Texts)
                Assert.Equal(AltaLin.License.ApplicationType.Demo, g_Registrierung.License.Type)
                Assert.False(.Visible)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' The recorder script is placed under a path formed from the address with "//" collapsed. When
    ''' run, it writes its own path, $0, to the file "opened".
    ''' </summary>
    <Fact>
    Public Sub EditionsPageAndVendorLinkHandTheirAddressToTheSystem()
        ' Mono's shell execute (6.8) tries the address itself as a program along PATH; a recorder there takes its place.
        Dim Shell As String = Path.Combine(Path.GetTempPath(), "altalin-shell-" & Guid.NewGuid.ToString("N"))
        Dim Recorder As String = Path.Combine(Shell, ResAltaLin.URLAltaLinVarianten.Replace("//", "/"))
        Directory.CreateDirectory(Path.GetDirectoryName(Recorder))
        File.WriteAllText(Recorder, "#!/bin/sh" & vbLf & "printf %s ""$0"" > """ & Shell & "/opened""" & vbLf)
        Process.Start("chmod", "+x """ & Recorder & """").WaitForExit()
        Dim OldPath As String = Environment.GetEnvironmentVariable("PATH")
        Using Main As New MainWindow
            ' No program answers to the vendor's home address: the banner hands it on and Mono finds nothing.
            MainWindow.WhenOpens(Of FormInfo)(Sub(Info)
                                                  ' OnClick is not public, so it is invoked through
                                                  ' reflection. The resulting
                                                  ' TargetInvocationException wraps the Win32Exception
                                                  ' raised when no program is found.
                                                  Dim Click As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                                                  Dim Ex = Assert.Throws(Of TargetInvocationException)(Sub() Click.Invoke(Info.picBanner, {EventArgs.Empty}))
                                                  Assert.IsType(Of Win32Exception)(Ex.InnerException)
                                              End Sub)
            Main.Form.MenuItemShowInfoAboutProgramm.PerformClick()
            Try
                ' The recorder's folder goes first in PATH only for this one command, and Finally
                ' restores the old PATH even if the click throws.
                Environment.SetEnvironmentVariable("PATH", Shell & ":" & OldPath)
                Main.Form.MenuItemShowInfoAboutAltaLinVersions.PerformClick()
            Finally
                Environment.SetEnvironmentVariable("PATH", OldPath)
            End Try
        End Using
        Dim Opened As New FileInfo(Path.Combine(Shell, "opened"))
        ' The script runs as a separate process, so the test polls every 250 ms for up to 10 s,
        ' until the file holds at least the length of the address.
        For i As Integer = 1 To 40
            Opened.Refresh()
            If Opened.Exists AndAlso Opened.Length >= ResAltaLin.URLAltaLinVarianten.Length Then Exit For
            Threading.Thread.Sleep(250)
        Next
        Assert.EndsWith(ResAltaLin.URLAltaLinVarianten, File.ReadAllText(Opened.FullName))
        Directory.Delete(Shell, True)
    End Sub

    <Fact>
    Public Sub UpdateCheckReadsTheVersionFromThePageAndTheVendorsPageIsOutOfReach()
        ' The page a test serves on 127.0.0.1, read with the pattern of the update check.
        Dim Port As Integer
        ' Port 0 makes the system pick a free port. The listener is stopped again so that
        ' HttpListener can bind the same number.
        Dim Probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Port = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
        Using Server As New HttpListener
            Server.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", Port))
            Server.Start()
            ' Only one request is served: BeginGetContext is not called again after the page is
            ' written.
            Server.BeginGetContext(Sub(r)
                                       Dim Context As HttpListenerContext = Server.EndGetContext(r)
                                       Dim Page As Byte() = Text.Encoding.ASCII.GetBytes("<table><tr><td id=""version_brimetia"">9.8.7.6</td></tr></table>")
                                       Context.Response.OutputStream.Write(Page, 0, Page.Length)
                                       Context.Response.Close()
                                   End Sub, Nothing)
            ' ExplicitCapture keeps only the named group Version, which Browser(0, "Version")
            ' reads from the first match.
            Dim Browser As New HTTPBrowser(String.Format("http://127.0.0.1:{0}/m_download_demos.htm", Port), Nothing, "<td id=""version_brimetia"">(?<Version>.*)</td>",
                                           Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Multiline Or Text.RegularExpressions.RegexOptions.ExplicitCapture)
            Browser.Browse()
            Browser.Search()
            Assert.False(Browser.HasAnError, Browser.ErrorMessage)
            Assert.Equal(1, Browser.MatchCount)
            Assert.Equal("9.8.7.6", Browser(0, "Version"))
        End Using

        ' The vendor's page cannot be reached, so the search ends with exactly one message, and it
        ' is not the one saying no newer version was found.
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.OK)
            MainWindow.WhenOpens(Of FormInfo)(Sub(Info) Info.cmdSearchForUpdates.PerformClick())
            Main.Form.MenuItemShowInfoAboutProgramm.PerformClick()
            Assert.Single(Answers.Texts)
            Assert.NotEqual(ResAltaLin.VerisonInfoNoNewerVersionFound, Answers.Texts(0))
            Assert.NotEmpty(Answers.Texts(0))
        End Using
    End Sub
End Class
