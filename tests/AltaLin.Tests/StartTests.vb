''' <summary>
''' Runs two start-up checks of the program. The first starts the built executable under mono as a
''' process of its own, waits with xdotool for its error window, and presses Return, expecting a
''' normal exit. The second builds the main form through MainWindow and checks its menus, toolbars,
''' project tree and both tables. It then opens the info dialog from its menu item while a WhenOpens
''' hook copies the dialog's list rows.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartChecksTheLicenceAndEndsWhenItFails()
        Dim sExe As String = Path.Combine(Path.GetDirectoryName(GetType(FormMain).Assembly.Location), "AltaLin.exe")
        Using AltaLin As Process = Process.Start(New ProcessStartInfo("mono", """" & sExe & """ -l en") With {.UseShellExecute = False})
            ' The registration stand-in refuses, so the program shows its error and ends on OK.
            Using Search As Process = Process.Start(New ProcessStartInfo("xdotool", "search --sync --name ^AltaLin$") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Assert.True(Search.WaitForExit(60000))
                Assert.NotEmpty(Search.StandardOutput.ReadToEnd.Trim)
            End Using
            ' xdotool sends Return to whichever window has focus, and the test relies on that
            ' being the error window just found.
            Process.Start("xdotool", "key Return").WaitForExit()
            Assert.True(AltaLin.WaitForExit(30000))
            ' Exit code 0 shows that the refused check ends the program normally rather than by a
            ' crash.
            Assert.Equal(0, AltaLin.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub BehindTheCheckFormMainAndTheInfoDialogOpen()
        Using Main As New MainWindow
            With Main.Form
                Assert.Equal(4, .MenuStrip.Items.Count)
                Assert.True(.ToolStripMain.Items.Count > 5)
                Assert.True(.ToolStripIZTop.Items.Count > 0 AndAlso .ToolStripIZBottom.Items.Count > 0)
                Assert.Equal(ResAltaLin.ProjectNew, .tvProject.Nodes(0).Text)
                Assert.NotNull(.IZTop.Table)
                Assert.NotNull(.IZBottom.Table)

                Dim Details As New List(Of String)
                ' The hook is registered before the click so it is in place when the dialog shows;
                ' Details is filled by then and checked once PerformClick returns.
                MainWindow.WhenOpens(Of FormInfo)(Sub(Info)
                                                      For Each Item As ListViewItem In Info.lvProgramDetails.Items.Cast(Of ListViewItem).Concat(Info.lvRegistrierung.Items.Cast(Of ListViewItem))
                                                          ' SubItems(1) is the value column, so each entry
                                                          ' reads name=value.
                                                          Details.Add(Item.Text & "=" & Item.SubItems(1).Text)
                                                      Next
                                                  End Sub)
                .MenuItemShowInfoAboutProgramm.PerformClick()
                Assert.Contains(Details, Function(s) s.Contains("AltaLin"))
                Assert.Contains(Details, Function(s) s.Contains("Demo"))
            End With
        End Using
    End Sub
End Class
