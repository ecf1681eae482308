' Builds an about dialog that fills two list views when the form loads: one with details read from
' the running assembly and its references, one with licence data read from the shared
' g_Registrierung object. PrintDetails and PrintRegistrierung each add one two-column row to their
' list, with the name first and the value in the sub-item. The same two-column layout lets the
' selection and double-click handlers read column 1 as the value to show in a tooltip or copy to
' the clipboard. Other handlers swap the banner image with mouse state, open a web page, check a
' download page for a newer version, or close the dialog with a result the caller can test.
#Region "Imports"

Imports AltaLin.License
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Threading
Imports System.Diagnostics
Imports System.Runtime.InteropServices

#End Region

''' <summary>
''' Informationen zum aktuellen Programm anzeigen.
''' </summary>
''' <remarks></remarks>
Partial Public Class FormInfo

    ''' <summary>
    ''' Formular erstellen und initialisieren.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows-Formular-Designer erforderlich.
        InitializeComponent()
        ' The icon is set after InitializeComponent so that any icon set by the designer code is
        ' replaced rather than restoring the designer's value afterwards.
        Icon = ResAltaLin.IconDalraRel
        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

#Region " Eventhandler "

    ''' <summary>
    ''' Informationen laden und anzeigen.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Daten aus dem Assembly lesen
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim CLSCompliant As CLSCompliantAttribute

        ' Attribute.GetCustomAttribute returns Nothing when the assembly does not carry the
        ' attribute, so every variable read later must exist on this assembly.
        Dim asmcopyright As AssemblyCopyrightAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)
        Dim asmdescription As AssemblyDescriptionAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyDescriptionAttribute)), AssemblyDescriptionAttribute)
        Dim asmcompany As AssemblyCompanyAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyCompanyAttribute)), AssemblyCompanyAttribute)
        Dim asmproduct As AssemblyProductAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyProductAttribute)), AssemblyProductAttribute)
        Dim asmtitle As AssemblyTitleAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyTitleAttribute)), AssemblyTitleAttribute)
        Dim asmtrademark As AssemblyTrademarkAttribute = CType(Attribute.GetCustomAttribute(asm, GetType(AssemblyTrademarkAttribute)), AssemblyTrademarkAttribute)

        Dim Debuggable As DebuggableAttribute
        Dim GUID As GuidAttribute

        ' GUID is used without a check on the GUID row further down, so the assembly must carry a
        ' GuidAttribute or loading the form throws.
        GUID = CType(Attribute.GetCustomAttribute(asm, GetType(System.Runtime.InteropServices.GuidAttribute)), System.Runtime.InteropServices.GuidAttribute)
        Debuggable = CType(Attribute.GetCustomAttribute(asm, GetType(System.Diagnostics.DebuggableAttribute)), System.Diagnostics.DebuggableAttribute)
        CLSCompliant = CType(Attribute.GetCustomAttribute(asm, GetType(System.CLSCompliantAttribute)), System.CLSCompliantAttribute)

        ' The window title comes from a resource format string, with the company filling
        ' placeholder 0 and the product filling placeholder 1.
        Me.Text = String.Format(ResAltaLin.MessageInfoAboutCompanyAndProduct, asmcompany.Company, asmproduct.Product)
        lbProdukt.Text = asmproduct.Product
        txbVersion.Text = String.Format("Version {0} ({1})", asm.GetName.Version.ToString, Thread.CurrentThread.CurrentUICulture.ToString)
        lbCopyright.Text = ResAltaLin.Copyright

        ' Programmdetails laden
        PrintDetails(".NET-Assembly", asm.FullName)
        ' Location is the full path of the file the assembly was loaded from.
        PrintDetails("Path", asm.Location)
        PrintDetails("GUID", GUID.Value.ToString)
        ' The compiled row shows the runtime the assembly was built against, and the running row
        ' shows the CLR actually hosting it, so a mismatch between them is visible at a glance.
        PrintDetails("Compiled Framework", asm.ImageRuntimeVersion)
        PrintDetails("Running Framework", "v" & Environment.Version.ToString)

        ' If the DebuggableAttribute is absent, Debuggable is Nothing and the property access
        ' throws, so the catch just leaves the Debuggable row out.
        Try
            With Me
                .PrintDetails("Debuggable", Debuggable.IsJITTrackingEnabled.ToString)
            End With
        Catch ex As Exception

        End Try
        Dim sFilename As String
        Dim sVersion As String
        Dim ReferencedAssemblies As AssemblyName

        ' Each reference produces two rows: the version and name recorded at build time, then the
        ' version and path of the assembly that actually loads, so a binding redirect or a missing
        ' file shows up as a difference between the pair.
        For Each ReferencedAssemblies In asm.GetReferencedAssemblies
            Try
                ' Assembly.Load resolves by full name, so the loaded version can differ from the
                ' referenced one; if loading fails, the exception message takes the place of the
                ' path and the version is left empty.
                sFilename = Assembly.Load(ReferencedAssemblies.FullName).Location
                sVersion = Assembly.Load(ReferencedAssemblies.FullName).GetName.Version.ToString
            Catch ex As Exception
                sFilename = ex.Message
                sVersion = String.Empty
            End Try
            PrintDetails("Ref. Assembly", String.Format("{0} {1}", ReferencedAssemblies.Version, ReferencedAssemblies.Name))
            PrintDetails("Gel. Assembly", String.Format("{0} {1}", sVersion, sFilename))
        Next

        ' Demo licences show remaining days, remaining starts and restrictions; every other
        ' licence type shows system number, licence number and registration code, plus an expiry
        ' date only when the licence is time-limited.
        Select Case g_Registrierung.License.Type
            Case ApplicationType.Demo
                ' Demo-Version
                PrintRegistrierung(ResAltaLin.RegInfoProduct, g_Registrierung.License.DisplayName)
                ' The day count and the resource suffix are joined with no separator, so any
                ' spacing must be part of the resource text.
                PrintRegistrierung(ResAltaLin.RegInfoDemoDuration, g_Registrierung.DemoRemainingDays.ToString & ResAltaLin.RegInfoDemoDays)
                PrintRegistrierung(ResAltaLin.RegInfoDemoExecutions, g_Registrierung.DemoRemainingStarts.ToString)
                PrintRegistrierung(ResAltaLin.RegInfoDemoExclamation, g_Registrierung.DemoRestrictions)

            Case Else
                ' Vollversion
                PrintRegistrierung(ResAltaLin.RegInfoProduct, g_Registrierung.License.DisplayName)
                PrintRegistrierung(ResAltaLin.RegInfoSystemNumber, g_Registrierung.SystemNumber)
                PrintRegistrierung(ResAltaLin.RegInfoLicenseNumber, g_Registrierung.LicenseNumber)
                PrintRegistrierung(ResAltaLin.RegInfoRegistrationCode, g_Registrierung.RegCode)
                If g_Registrierung.LicenseIsTimeLimited Then
                    With Me
                        ' Format "D" is the long date pattern of the current culture.
                        .PrintRegistrierung(ResAltaLin.RegInfoLimitedDate, g_Registrierung.LicenseLimitedDate.ToString("D"))
                    End With
                End If

        End Select

    End Sub

    ''' <summary>
    ''' <para>Fenster schließen</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' Only closes the form; unlike the licence button, it sets no DialogResult.
        Me.Close()

    End Sub

#End Region

#Region " Public "

    ''' <summary>
    ''' <para>Informationen überg. Parameternamen und Parameterwert 
    ''' in die Liste schreiben.</para>
    ''' </summary>
    ''' <param name="sName">Name</param>
    ''' <param name="sWert">Wert</param>
    ''' <remarks></remarks>
    Public Sub PrintDetails(ByVal sName As String, ByVal sWert As String)

        ' The name becomes the item text (column 0) and the value becomes sub-item 1, which is the
        ' index the tooltip and double-click handlers read.
        With lvProgramDetails
            With .Items.Add(sName)
                .SubItems.Add(sWert)
            End With
        End With

    End Sub

    ''' <summary>
    ''' <para>Informationen überg. Parameternamen und Parameterwert 
    ''' in die Liste schreiben.</para>
    ''' </summary>
    ''' <param name="sName">Name</param>
    ''' <param name="sWert">Wert</param>
    ''' <remarks></remarks>
    Public Sub PrintRegistrierung(ByVal sName As String, ByVal sWert As String)

        With lvRegistrierung
            With .Items.Add(sName)
                .SubItems.Add(sWert)
            End With
        End With

    End Sub

#End Region

#Region " Picturebox "

    ''' <summary>
    ''' <para>Internetseite aufrufen.</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub picBanner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBanner.Click

        Process.Start(ResAltaLin.URLAltaLin)

    End Sub

    ''' <summary>
    ''' <para>Der Mauszeiger wurde für eine Dauer 
    ''' über dem Banner angehalten.</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub picBanner_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBanner.MouseHover

        ' Hover and MouseUp both set the Over image, because after a release the pointer is still
        ' over the banner; MouseLeave restores the Out image.
        picBanner.Image = BackgroundImages.BrimeTia_Logo_Banner_Over

    End Sub

    ''' <summary>
    ''' <para>Der Mauszeiger hat das Banner verlassen.</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub picBanner_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBanner.MouseLeave

        picBanner.Image = BackgroundImages.BrimeTia_Logo_Banner_Out

    End Sub

    ''' <summary>
    ''' <para>Die Maustaste wurde über dem Banner gedrückt.</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub picBanner_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBanner.MouseDown

        picBanner.Image = BackgroundImages.BrimeTia_Logo_Banner_Down

    End Sub

    ''' <summary>
    ''' <para>Die Maustaste wurde über dem Banner gedrückt 
    ''' und wurde dann wieder losgelassen.</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub picBanner_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBanner.MouseUp

        picBanner.Image = BackgroundImages.BrimeTia_Logo_Banner_Over


    End Sub

#End Region

    Private Sub cmdReset_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    ''' <summary>
    ''' <para>Zeile der Liste wurde ausgewählt.</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lvRegistrierung_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvRegistrierung.SelectedIndexChanged

        Try
            ' FocusedItem can be Nothing when the selection is cleared, and the catch then leaves
            ' the previous tooltip unchanged.
            ToolTip.SetToolTip(lvRegistrierung, lvRegistrierung.FocusedItem.SubItems(0).Text & ": " & lvRegistrierung.FocusedItem.SubItems(1).Text)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' <para>In der Liste der Registrierungsdaten wurde doppelt geklickt.</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lvRegistrierung_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvRegistrierung.DoubleClick

        ' Copies only the value column, not the name. The message box that follows shows whether
        ' or not the clipboard write inside CopyTextToClipboard succeeded.
        CopyTextToClipboard(lvRegistrierung.FocusedItem.SubItems(1).Text)
        MsgBox(String.Format(ResAltaLin.MessageValueCopiedToClipboard, lvRegistrierung.FocusedItem.SubItems(1).Text))

    End Sub

    ''' <summary>
    ''' <para>Zeile der Liste wurde ausgewählt.</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lvProgramDetails_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvProgramDetails.SelectedIndexChanged

        Try
            ' Same tooltip pattern as the registration list: "name: value" of the focused row.
            ' Errors are swallowed so that a cleared selection does nothing.
            ToolTip.SetToolTip(lvProgramDetails, lvProgramDetails.FocusedItem.SubItems(0).Text & ": " & lvProgramDetails.FocusedItem.SubItems(1).Text)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' <para>In der Liste der Programmdetails wurde doppelt geklickt.</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lvProgramDetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvProgramDetails.DoubleClick

        ' Copies the value column of the focused row, such as an assembly path.
        CopyTextToClipboard(lvProgramDetails.FocusedItem.SubItems(1).Text)
        MsgBox(String.Format(ResAltaLin.MessageValueCopiedToClipboard, lvProgramDetails.FocusedItem.SubItems(1).Text))

    End Sub

    ''' <summary>
    ''' <para>Es wird auf Updates geprüft.</para>
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdSearchForUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearchForUpdates.Click

        ' The same address is used both to fetch the version and as the page offered to the user
        ' when a newer version is reported.
        Dim strHTTPUrl As String = "https://www.vendor.example/m_download_demos.htm"
        Dim HTTPBrowser As HTTPBrowser
        Dim strVersionBrimeTia As String

        ' The wait cursor is restored only at the end of the method, after every message box has
        ' been closed.
        Me.Cursor = Cursors.WaitCursor

        ' This assignment replaces the process-wide protocol setting, so it also applies to every
        ' later connection the program makes.
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        ' The pattern captures the text inside a table cell with id version_brimetia into the
        ' named group Version. ExplicitCapture keeps only named groups, and IgnoreCase lets the
        ' tag match in any letter case.
        HTTPBrowser = New HTTPBrowser(strHTTPUrl, Nothing, "<td id=""version_brimetia"">(?<Version>.*)</td>", System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Multiline Or System.Text.RegularExpressions.RegexOptions.ExplicitCapture Or System.Text.RegularExpressions.RegexOptions.Compiled)

        HTTPBrowser.Browse()
        ' A failure in Browse ends the check with the error message; Search is called only when
        ' the page was fetched.
        If HTTPBrowser.HasAnError Then
            MsgBox(HTTPBrowser.ErrorMessage, MsgBoxStyle.Exclamation)
        Else
            HTTPBrowser.Search()

            If HTTPBrowser.MatchCount > 0 Then
                ' Ergebnis(se) gefunden.
                For i As Integer = 0 To HTTPBrowser.MatchCount - 1 Step 1
                    strVersionBrimeTia = HTTPBrowser(i, "Version")
                    If HTTPBrowser.HasAnError Then
                        MsgBox(HTTPBrowser.ErrorMessage, MsgBoxStyle.Exclamation)
                    Else
                        Dim verPage As System.Version = Nothing
                        If System.Version.TryParse(strVersionBrimeTia, verPage) AndAlso verPage <= Reflection.Assembly.GetExecutingAssembly.GetName.Version Then
                            MsgBox(ResAltaLin.VersionInfoIsUpToDate, MsgBoxStyle.Information)
                        Else
                            ' Only a Yes answer opens the download page in the default browser.
                            If MsgBox(String.Format(ResAltaLin.VersionInfoThereIsANewerVersion, strVersionBrimeTia) & Environment.NewLine & ResAltaLin.VersionInfoShowHompageOfNewVersion, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                Process.Start(strHTTPUrl)
                            End If

                        End If
                    End If
                Next
            Else
                ' Keine Ergebnisse gefunden
                MsgBox(ResAltaLin.VerisonInfoNoNewerVersionFound, MsgBoxStyle.Information)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Kopiert überg. Text in die Clipboard.
    ''' </summary>
    ''' <param name="sText">Zu kopierender Text</param>
    ''' <remarks></remarks>
    Private Sub CopyTextToClipboard(ByVal sText As String)
        Dim objClpboard As IDataObject
        ' The text is wrapped in a DataObject in Text format. Clipboard.SetDataObject can throw
        ' when another process holds the clipboard, and the catch drops such failures silently.
        objClpboard = New DataObject
        Try
            objClpboard.SetData(DataFormats.Text, sText)
            Clipboard.SetDataObject(objClpboard)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lizenz gegen Demo ändern.
    ''' </summary>
    ''' <param name="sender">Auslöser</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdChangeLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeLicense.Click

        ' Setting DialogResult to Yes before closing lets a caller that opened this form with
        ' ShowDialog tell this button apart from a plain close.
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()

    End Sub


End Class
