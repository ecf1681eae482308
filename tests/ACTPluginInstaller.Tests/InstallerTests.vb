Imports Microsoft.Win32

''' <summary>
''' Runs the installer as a user does (mono, MONO_IOMAP=all) against an Act! installation folder
''' made for the test and registered in the relocated registry.
''' </summary>
Public Class InstallerTests
    Implements IDisposable

    ''' <summary>
    ''' Each test object gets its own temporary root named with a new GUID, so tests never share an
    ''' Act! folder, and Dispose deletes the whole tree again.
    ''' </summary>
    Private ReadOnly m_sRoot As String = Path.Combine(Path.GetTempPath(), "installer-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_sInstall As String = Path.Combine(m_sRoot, "ACT")
    Private ReadOnly m_sPlugins As String = Path.Combine(m_sInstall, "Plugins")
    ''' <summary>
    ''' The installer executable is looked for in the folder of the assembly that defines
    ''' ACTPluginInstaller.ACTApplication; the tests also write plugin sources there and pass them
    ''' by name or by a path relative to that folder.
    ''' </summary>
    Private ReadOnly m_sAppFolder As String = Path.GetDirectoryName(GetType(ACTPluginInstaller.ACTApplication).Assembly.Location)

    Public Sub New()
        ' Creating the Plugins folder also creates the root and ACT folders above it, and then ACT
        ' is registered as the installation folder.
        Directory.CreateDirectory(m_sPlugins)
        SetInstallPath(m_sInstall)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_sRoot, True)
    End Sub

    Private Shared Sub SetInstallPath(ByVal sFolder As String)
        Using Key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\ACT\Install")
            ' Nothing removes the InstallPath value, and passing False means no error if it is
            ' already gone; any other folder is written as the value.
            If sFolder Is Nothing Then Key.DeleteValue("InstallPath", False) Else Key.SetValue("InstallPath", sFolder)
        End Using
    End Sub

    Private Function Run(ByVal sInput As String, ParamArray Args() As String) As Tuple(Of Integer, String)
        ' The executable path and every argument are wrapped in double quotes and joined by
        ' spaces, so {"/I", "a b.dll"} becomes "…ACTPluginInstaller.exe" "/I" "a b.dll".
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(m_sAppFolder, "ACTPluginInstaller.exe") & """ " & String.Join(" ", Array.ConvertAll(Args, Function(s) """" & s & """")))
        Info.UseShellExecute = False
        Info.RedirectStandardInput = True
        Info.RedirectStandardOutput = True
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using Installer As Process = Process.Start(Info)
            Installer.StandardInput.Write(sInput)
            ' Closing standard input after writing means a prompt that reads a line gets the given
            ' text or end of stream instead of waiting forever.
            Installer.StandardInput.Close()
            ' The output is read to the end before WaitForExit, so the child cannot block on a
            ' full output pipe; the wait then allows 60000 ms.
            Dim sOutput As String = Installer.StandardOutput.ReadToEnd()
            Assert.True(Installer.WaitForExit(60000))
            Return Tuple.Create(Installer.ExitCode, sOutput)
        End Using
    End Function

    Private Function WriteConfig(ByVal sXml As String) As String
        ' Only the .config file next to the App.exe path is written; the executable itself is
        ' never created.
        Dim sExe As String = Path.Combine(m_sRoot, "App.exe")
        File.WriteAllText(sExe & ".config", sXml)
        Return sExe
    End Function

    Private Function ProbingPath(ByVal sExe As String) As String
        Dim Doc As New Xml.XmlDocument
        Doc.Load(sExe & ".config")
        Dim Ns As New Xml.XmlNamespaceManager(Doc.NameTable)
        Ns.AddNamespace("ns", "urn:schemas-microsoft-com:asm.v1")
        ' Only assemblyBinding and probing are in the asm.v1 namespace, so only they take the
        ' prefix, while configuration and runtime stay unprefixed.
        Dim Node As Xml.XmlNode = Doc.SelectSingleNode("/configuration/runtime/ns:assemblyBinding/ns:probing", Ns)
        If Node Is Nothing Then Return Nothing
        ' Returns Nothing when the probing node or its privatePath attribute is missing.
        Return Node.Attributes("privatePath")?.Value
    End Function

    <Fact>
    Public Sub WithoutArgumentsShowsUsageAndWaitsForEnter()
        ' The line feed answers the prompt to press Enter, so the usage run can exit.
        Dim Result = Run(vbLf)
        Assert.Equal(0, Result.Item1)
        Assert.Contains("ACTPluginInstaller ©", Result.Item2)
        Assert.Contains("/I : Install Plugin", Result.Item2)
        Assert.Contains("Press Enter", Result.Item2)
    End Sub

    <Fact>
    Public Sub InstallCopiesThePluginAndReplacesAnExistingFile()
        Dim sSource As String = Path.Combine(m_sAppFolder, "InstallSource")
        Directory.CreateDirectory(sSource)
        File.WriteAllText(Path.Combine(sSource, "Test.Plugin.dll"), "new")
        File.WriteAllText(Path.Combine(m_sPlugins, "Test.Plugin.dll"), "old")

        Dim Result = Run("", "/I", "InstallSource\Test.Plugin.dll")

        Assert.Equal(0, Result.Item1)
        Assert.Equal("new", File.ReadAllText(Path.Combine(m_sPlugins, "Test.Plugin.dll")))
    End Sub

    <Fact>
    Public Sub InstallFailsWithoutInstallationOrMissingFile()
        File.WriteAllText(Path.Combine(m_sAppFolder, "Lonely.Plugin.dll"), "x")
        ' The first run fails even with the installation registered, because the source file does
        ' not exist; the second fails because the registry value is removed.
        Assert.Equal(1, Run("", "/I", "Missing.Plugin.dll").Item1)
        SetInstallPath(Nothing)
        Dim Result = Run("", "/I", "Lonely.Plugin.dll")
        Assert.Equal(1, Result.Item1)
        Assert.Contains("No Act! installation folder", Result.Item2)
    End Sub

    <Fact>
    Public Sub RemoveDeletesThePluginAndAMissingFileCountsAsRemoved()
        File.WriteAllText(Path.Combine(m_sPlugins, "Test.Plugin.dll"), "x")

        Assert.Equal(0, Run("", "/R", "Test.Plugin.dll", "ALL").Item1)
        Assert.False(File.Exists(Path.Combine(m_sPlugins, "Test.Plugin.dll")))
        ' The second removal, with the option in lower case, finds the file already gone and still
        ' exits with 0.
        Dim Result = Run("", "/R", "Test.Plugin.dll", "all")
        Assert.Equal(0, Result.Item1)
        Assert.Contains("already removed", Result.Item2)
    End Sub

    <Fact>
    Public Sub ACTRunsSaysWhetherACTRunsAndInstallRefusesWhileItRuns()
        Dim Result = Run("", "/ACTRuns")
        Assert.Equal(1, Result.Item1)
        Assert.Contains("Act! is not running", Result.Item2)

        ' A process named like the Act! program.
        Dim sFakeACT As String = Path.Combine(m_sRoot, "actsage")
        ' A copy of sleep named actsage gives a process with the Act! program's name that lasts
        ' for 60 seconds.
        File.Copy("/bin/sleep", sFakeACT)
        Using FakeACT As Process = Process.Start(sFakeACT, "60")
            Try
                Result = Run("", "/ACTRuns")
                Assert.Equal(0, Result.Item1)
                Assert.Contains("Act! is running", Result.Item2)
                File.WriteAllText(Path.Combine(m_sAppFolder, "Busy.Plugin.dll"), "x")
                Assert.Equal(1, Run("", "/I", "Busy.Plugin.dll").Item1)
                ' Install is refused while Act! runs, so the plugin folder must not get the file.
                Assert.False(File.Exists(Path.Combine(m_sPlugins, "Busy.Plugin.dll")))
            Finally
                ' Kill runs in Finally so the fake process does not outlive a failed assertion.
                FakeACT.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AddProbePathCreatesTheNodeAndMergesFolders()
        Dim sExe As String = WriteConfig("<?xml version=""1.0""?><configuration />")

        Assert.Equal(0, Run("", "/AddProbePath", sExe, "ACT;Lib").Item1)
        Assert.Equal("ACT;Lib", ProbingPath(sExe))
        Assert.Equal(0, Run("", "/AddProbePath", sExe, "Lib;Extra").Item1)
        ' Merging "Lib;Extra" into "ACT;Lib" gives "ACT;Lib;Extra": existing order is kept and Lib
        ' is not added twice.
        Assert.Equal("ACT;Lib;Extra", ProbingPath(sExe))
        Assert.Equal(1, Run("", "/AddProbePath", Path.Combine(m_sRoot, "None.exe"), "ACT").Item1)
    End Sub

    <Fact>
    Public Sub RemoveProbePathRemovesFoldersThenAttributeAndNode()
        Dim sExe As String = WriteConfig("<?xml version=""1.0""?><configuration><runtime><assemblyBinding xmlns=""urn:schemas-microsoft-com:asm.v1""><probing privatePath=""ACT;Lib;Extra"" /></assemblyBinding></runtime></configuration>")

        Assert.Equal(0, Run("", "/RemoveProbePath", sExe, "Lib;Extra").Item1)
        Assert.Equal("ACT", ProbingPath(sExe))
        ' Removing the last folder drops the attribute and the probing node, and removing again
        ' from a file without the node still exits with 0.
        Assert.Equal(0, Run("", "/RemoveProbePath", sExe, "ACT").Item1)
        Assert.Null(ProbingPath(sExe))
        Assert.DoesNotContain("probing", File.ReadAllText(sExe & ".config"))
        Assert.Equal(0, Run("", "/RemoveProbePath", sExe, "ACT").Item1)
    End Sub
End Class
