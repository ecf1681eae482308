Imports DalraRel.ACTRemote.Remote
Imports Microsoft.Win32

''' <summary>
''' The installer with the ACT! host stand-in as a process of its own, in an install folder that
''' stubs/ACT/ActSage/prepare-install makes. The plug-in finds its remote assembly in AltaLin's ACT folder.
''' </summary>
Public Class InstallerWithHostTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder for each test instance, so runs never share an install; Dispose deletes it
    ''' whole.
    ''' </summary>
    Private ReadOnly m_sRoot As String = Path.Combine(Path.GetTempPath(), "acthost-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_sInstall As String = Path.Combine(m_sRoot, "ACT")
    ''' <summary>
    ''' The host's per-user navigation bar preferences; the texts written in it show which language
    ''' the host last ran in, as NavBarSays checks.
    ''' </summary>
    Private ReadOnly m_sNavBar As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ACT/Preferences/Preferences_EXPLORER_NAVBAR_" & Environment.UserName & ".xml")

    ''' <summary>
    ''' Lays out an empty AltaLin.exe with an ACT folder that holds the remote assembly and its
    ''' dependencies, registers the project file's open command on that exe, clears the remoting key
    ''' and the navbar file from earlier runs, and then builds the host's install folder with
    ''' prepare-install.
    ''' </summary>
    Public Sub New()
        Dim sAltaLinACT As String = Path.Combine(m_sRoot, "AltaLin/ACT")
        Directory.CreateDirectory(sAltaLinACT)
        File.WriteAllText(Path.Combine(m_sRoot, "AltaLin/AltaLin.exe"), "")
        For Each sFile As String In {"DalraRel.ACTRemote.Remote", "System.Resources.Extensions", "System.Memory", "System.Buffers", "System.Runtime.CompilerServices.Unsafe"}
            File.Copy(Path.Combine(PluginTests.Bin, sFile & ".dll"), Path.Combine(sAltaLinACT, sFile & ".dll"))
        Next
        Using Key As RegistryKey = Registry.ClassesRoot.CreateSubKey("DalraRel.AltaLin.Project.File\shell\open\command")
            Key.SetValue("", """" & Path.Combine(m_sRoot, "AltaLin/AltaLin.exe") & """ ""%1""")
        End Using
        ' False means no error when the key is absent; removing it lets WaitFor(RemotingURL) see
        ' only a URL that the host started in this test publishes.
        Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\DalraRel\Remoting\ACTRemote", False)
        File.Delete(m_sNavBar)
        Using Prepare As Process = Process.Start("bash", """" & Path.Combine(PluginTests.Bin, "../../../../../stubs/ACT/ActSage/prepare-install") & """ """ & m_sInstall & """")
            Prepare.WaitForExit()
            Assert.Equal(0, Prepare.ExitCode)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kills every process named actsage, not only those started here, and waits until none is
        ' left before deleting the folder the hosts ran from.
        For Each Host As Process In Hosts()
            Host.Kill()
        Next
        WaitFor(Function() Hosts.Length = 0)
        Directory.Delete(m_sRoot, True)
    End Sub

    ''' <summary>
    ''' The running hosts, as the installer finds them.
    ''' </summary>
    Private Shared Function Hosts() As Process()
        Return Process.GetProcesses.Where(Function(p)
                                              Try
                                                  ' Reading ProcessName throws
                                                  ' InvalidOperationException for a process that ended
                                                  ' after it was listed; such a process counts as not
                                                  ' running.
                                                  Return p.ProcessName.ToLower = "actsage"
                                              Catch ex As InvalidOperationException
                                                  Return False
                                              End Try
                                          End Function).ToArray
    End Function

    Private Shared Function Installer(ParamArray Args() As String) As Process
        ' Args are joined with single spaces and no quoting, so each one must be free of spaces.
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(PluginTests.Bin, "ACTPluginInstaller.exe") & """ " & String.Join(" ", Args))
        Info.UseShellExecute = False
        ' Input is redirected because /StartEnglish waits for Enter, and output is redirected so
        ' the tests can read the installer's messages.
        Info.RedirectStandardInput = True
        Info.RedirectStandardOutput = True
        Return Process.Start(Info)
    End Function

    ''' <summary>
    ''' Waits for the condition, for at most 30 seconds.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal Condition As Func(Of Boolean))
        ' Polls every 250 ms; the final Assert checks again, so a timeout fails the test instead
        ' of returning quietly.
        Dim Until As Date = Date.Now.AddSeconds(30)
        While Not Condition() AndAlso Date.Now < Until
            Threading.Thread.Sleep(250)
        End While
        Assert.True(Condition())
    End Sub

    Private Function NavBarSays(ByVal sText As String) As Boolean
        ' The angle brackets make the text match only as whole element content, e.g. >Kontakte<,
        ' not as part of a longer word.
        Return File.Exists(m_sNavBar) AndAlso File.ReadAllText(m_sNavBar).Contains(">" & sText & "<")
    End Function

    <Fact>
    Public Sub InstalledPluginIsLoadedAndStartEnglishRestartsTheHostWithoutGermanResources()
        Using Install As Process = Installer("/I", "DalraRel.ACTRemote.Plugin.dll")
            Assert.True(Install.WaitForExit(60000))
            Assert.Equal(0, Install.ExitCode)
        End Using
        ' Only the Process handle is disposed; the host keeps running until Dispose kills it.
        Process.Start(New ProcessStartInfo(Path.Combine(m_sInstall, "ActSage.exe")) With {.UseShellExecute = False, .WorkingDirectory = m_sInstall}).Dispose()
        ' The URL appears once the loaded plug-in has published its remote object, which shows the
        ' plug-in was loaded.
        WaitFor(Function() PluginTests.RemotingURL() IsNot Nothing)
        Assert.Equal("ACTDemo", PluginTests.Remote().CurrentDatabase)
        Assert.True(NavBarSays("Kontakte"))
        ' The output is read to its end before WaitForExit, so a full pipe cannot hold the
        ' installer up.
        Using Runs As Process = Installer("/ACTRuns")
            Assert.Contains("Act! is running", Runs.StandardOutput.ReadToEnd())
            Runs.WaitForExit()
            Assert.Equal(0, Runs.ExitCode)
        End Using

        ' The host that /StartEnglish starts writes to the installer's output too, so it is read line by line.
        Using English As Process = Installer("/StartEnglish")
            Dim Waiting As New Threading.ManualResetEvent(False)
            ' This prompt text marks the point where the installer waits for Enter, with the host
            ' already restarted in English.
            AddHandler English.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing AndAlso e.Data.Contains("Enter-Taste") Then Waiting.Set()
            English.BeginOutputReadLine()
            Assert.True(Waiting.WaitOne(60000))
            ' While the English host runs, de-DE is renamed to the disabled folder name and the
            ' navbar holds English texts.
            Assert.False(Directory.Exists(Path.Combine(m_sInstall, "de-DE")))
            Assert.True(Directory.Exists(Path.Combine(m_sInstall, "deaktivert de-DE")))
            Assert.True(NavBarSays("Contacts"))
            ' The empty line answers the prompt; the installer then restores de-DE, and the host's
            ' navbar returns to German.
            English.StandardInput.WriteLine()
            Assert.True(English.WaitForExit(60000))
            Assert.Equal(0, English.ExitCode)
        End Using
        Assert.True(Directory.Exists(Path.Combine(m_sInstall, "de-DE")))
        WaitFor(Function() NavBarSays("Kontakte"))

        ' When the host does not come up again, the German resources are switched on again and the run fails.
        File.Delete(Path.Combine(m_sInstall, "ActSage.exe"))
        ' /bin/true exits at once, so the host never comes up.
        File.Copy("/bin/true", Path.Combine(m_sInstall, "ActSage.exe"))
        Using English As Process = Installer("/StartEnglish")
            ' The German error text and exit code 1 report the failed start, and the folder check
            ' that follows shows the rename was undone.
            Assert.Contains("Es konnte ACT! nicht gestartet werden.", English.StandardOutput.ReadToEnd())
            Assert.True(English.WaitForExit(60000))
            Assert.Equal(1, English.ExitCode)
        End Using
        Assert.True(Directory.Exists(Path.Combine(m_sInstall, "de-DE")))
    End Sub
End Class
