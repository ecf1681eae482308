Imports System.Globalization
Imports System.Threading

''' <summary>
''' Start of the program and the values that all parts share.
''' </summary>
Public Module ModMain

    ''' <summary>Separates the levels of a PUN; the project tree uses it as its path separator.</summary>
    Public g_Separator As Char = "\"c
    ''' <summary>Creation date of a container whose data must be read from the source again (ISO, so
    ''' that CDate reads it the same in every culture).</summary>
    Public g_sZeroDate As String = "1900-01-01"
    ''' <summary>Prefix of the import name of every table attribute made from a container attribute.</summary>
    Public g_IZAttributeIDPrefix As String = "ALID_"

    Public g_CommandLineOption As CommandArgsManager
    Public g_Configuration As AltaLinConfiguration
    Public g_Registrierung As License.Manager
    Public g_CurrentProject As AltaLinProject
    Public g_Status As StatusBarPanel
    Public g_SQLStatus As StatusBarPanel
    Public g_Job As JobManager

    ''' <summary>Index of the images in FormMain.ilTreeIcons.</summary>
    Public Enum IconTreeView
        Project = 0
        ProjectAddData = 1
        ProjectNew = 2
        ACT7 = 3
        ACT7_Contact = 4
        ACT7_Contact_Data = 5
        ACT7_Contact_History = 6
        ACT7_Contact_Note = 7
        ACT7_Contact_Activity = 8
        ACT7_Contact_Opportunity = 9
        ACT7_Contact_Accessor = 10
        ACT7_Company = 11
        ACT7_Company_Data = 12
        ACT7_Company_History = 13
        ACT7_Company_Note = 14
        ACT7_Company_Activity = 15
        ACT7_Company_Opportunity = 16
        ACT7_Company_Accessor = 17
        ACT7_Group = 18
        ACT7_Group_Data = 19
        ACT7_Group_History = 20
        ACT7_Group_Note = 21
        ACT7_Group_Activity = 22
        ACT7_Group_Opportunity = 23
        ACT7_Group_Accessor = 24
        ACT7_OpportunityAll = 25
        ACT7_OpportunityAll_Data = 26
        ACT7_OpportunityAll_History = 27
        ACT7_OpportunityAll_Note = 28
        ACT7_OpportunityAll_Activity = 29
        ACT7_OpportunityAll_Accessor = 30
        OLEDB = 31
        AP_SQL = 32
        AP_Access = 33
        AP_Address = 34
        AP_Contact = 35
        AP_Keyword = 36
        AP_Additional = 37
        AP_LookupAddresses = 38
        RegExpText = 39
    End Enum

    ''' <summary>Index of the images in FormMain.ilListIcons.</summary>
    Public Enum IconListView
        ProjectFolder = 0
        ProjectFile = 1
        DataContainerDate = 2
        DataContainerSource = 5
        DataContainerData = 6
        DataContainerDefaultIZTable = 7
        DataContainerDefaultColorscheme = 8
        DataAge1 = 9
        DataAge2 = 10
        DataAge3 = 11
        DataAge4 = 12
    End Enum

    Public Enum IZDataTypes
        Text
    End Enum

    ''' <summary>
    ''' Order: command line, splash screen, configuration, licence, main form, project of the command
    ''' line, run, save the configuration.
    ''' </summary>
    Public Sub Main(ByVal Args As String())
        Dim sConfigFile As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DalraRel\AltaLin\config.xml"

        g_CommandLineOption = New CommandArgsManager(Args)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(g_CommandLineOption.LanguageCode)

        Application.EnableVisualStyles()
        Dim frmSplash As New FormSplashScreen
        With frmSplash
            .lbCopyright.Text = ResAltaLin.Copyright
            .lbStatus.Text = String.Format("Version {0}", Application.ProductVersion)
            .lbCulture.Text = Thread.CurrentThread.CurrentUICulture.Name
            .Show()
        End With
        Application.DoEvents()

        g_Configuration = AltaLinConfiguration.Load(sConfigFile)

        ' The licence check stays in force: without a valid registration the program ends here.
        g_Registrierung = New License.Manager
        If Not g_Registrierung.ValidateLicense() Then
            frmSplash.Close()
            ' A registration that is simply missing leaves no error text of its own.
            MsgBox(If(g_Registrierung.HasAnError, g_Registrierung.ErrorMessage, ResAltaLin.ErrorWhileRegistration), MsgBoxStyle.Critical)
            Exit Sub
        End If
        frmSplash.lbLicense.Text = g_Registrierung.License.DisplayName
        Application.DoEvents()

        Dim frm As New FormMain
        g_Status = frm.plStatus
        g_SQLStatus = frm.plSQLStatus
        ' Holds the number of open SQL connections.
        g_SQLStatus.Text = "0"
        g_Job = New JobManager(frm.cmdCancel)

        frm.Show()
        OpenCommandLineProject(frm, frmSplash.lbStatus)
        frmSplash.Close()

        Application.Run(frm)

        Try
            g_Configuration.Save(sConfigFile)
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.InnerException.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the project that the command line names with -o, once the main form shows.
    ''' </summary>
    Friend Sub OpenCommandLineProject(ByVal frm As FormMain, ByVal lbStatus As Label)
        If g_CommandLineOption.CommandOpenProjectExist Then
            lbStatus.Text = String.Format(ResAltaLin.StatusLoadingProject, IO.Path.GetFileName(g_CommandLineOption.CommanOpenProjectFile))
            Application.DoEvents()
            frm.CommandProjectOpen(g_CommandLineOption.CommanOpenProjectFile)
        End If
    End Sub

    Public Sub CopyTextToClipboard(ByVal sText As String)
        Try
            ' Errors are swallowed here, for example when another process holds the clipboard.
            Clipboard.SetDataObject(New DataObject(DataFormats.Text, sText))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes the characters a file name may not hold, and the dot that separates the project name
    ''' from the PUN in the names of the meta files.
    ''' </summary>
    Public Function TrimProjectName(ByVal sName As String) As String
        For Each c As Char In "\/:*?""<>|."
            sName = sName.Replace(c.ToString, String.Empty)
        Next
        Return sName.Trim
    End Function

End Module
