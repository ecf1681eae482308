Namespace Datacontainer.AdressPLUS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDataSource
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents grpDataName As System.Windows.Forms.GroupBox
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents plStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents tpADRDatabase As System.Windows.Forms.TabPage
    Friend WithEvents tpADLDatabase As System.Windows.Forms.TabPage
    Friend WithEvents grpADRDatabase As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSelectDatabaseFileName As System.Windows.Forms.Button
    Friend WithEvents txbADRFile As System.Windows.Forms.TextBox
    Friend WithEvents grpADLDatabase As System.Windows.Forms.GroupBox
    Friend WithEvents grpDatabasePassword As System.Windows.Forms.GroupBox
    Friend WithEvents txbADRFilePassword As System.Windows.Forms.TextBox
    Friend WithEvents lbPasswordOptional As System.Windows.Forms.Label
    Friend WithEvents cmdNewConnectionString As System.Windows.Forms.Button
    Friend WithEvents cmdChangeConnectionString As System.Windows.Forms.Button
    Friend WithEvents txbConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents lbADRBanner As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents ilTabIcons As System.Windows.Forms.ImageList
    Friend WithEvents cmdUseCurrentDatabase As System.Windows.Forms.Button
    Friend WithEvents txbSourceName As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDataSource))
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.lbBanner = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.grpDataName = New System.Windows.Forms.GroupBox
        Me.cmdUseCurrentDatabase = New System.Windows.Forms.Button
        Me.txbSourceName = New System.Windows.Forms.TextBox
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmdSelectDatabaseFileName = New System.Windows.Forms.Button
        Me.cmdNewConnectionString = New System.Windows.Forms.Button
        Me.cmdChangeConnectionString = New System.Windows.Forms.Button
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.plStatus = New System.Windows.Forms.StatusBarPanel
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.tpADRDatabase = New System.Windows.Forms.TabPage
        Me.lbADRBanner = New System.Windows.Forms.Label
        Me.grpDatabasePassword = New System.Windows.Forms.GroupBox
        Me.lbPasswordOptional = New System.Windows.Forms.Label
        Me.txbADRFilePassword = New System.Windows.Forms.TextBox
        Me.grpADRDatabase = New System.Windows.Forms.GroupBox
        Me.txbADRFile = New System.Windows.Forms.TextBox
        Me.tpADLDatabase = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpADLDatabase = New System.Windows.Forms.GroupBox
        Me.txbConnectionString = New System.Windows.Forms.TextBox
        Me.ilTabIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDataName.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl.SuspendLayout()
        Me.tpADRDatabase.SuspendLayout()
        Me.grpDatabasePassword.SuspendLayout()
        Me.grpADRDatabase.SuspendLayout()
        Me.tpADLDatabase.SuspendLayout()
        Me.grpADLDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'picBanner
        '
        resources.ApplyResources(Me.picBanner, "picBanner")
        Me.picBanner.Name = "picBanner"
        Me.picBanner.TabStop = False
        '
        'lbBanner
        '
        resources.ApplyResources(Me.lbBanner, "lbBanner")
        Me.lbBanner.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbBanner.Name = "lbBanner"
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdOK
        '
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.CausesValidation = False
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Name = "cmdOK"
        '
        'grpDataName
        '
        resources.ApplyResources(Me.grpDataName, "grpDataName")
        Me.grpDataName.Controls.Add(Me.cmdUseCurrentDatabase)
        Me.grpDataName.Controls.Add(Me.txbSourceName)
        Me.grpDataName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDataName.Name = "grpDataName"
        Me.grpDataName.TabStop = False
        '
        'cmdUseCurrentDatabase
        '
        Me.cmdUseCurrentDatabase.CausesValidation = False
        resources.ApplyResources(Me.cmdUseCurrentDatabase, "cmdUseCurrentDatabase")
        Me.cmdUseCurrentDatabase.Name = "cmdUseCurrentDatabase"
        Me.ToolTip.SetToolTip(Me.cmdUseCurrentDatabase, resources.GetString("cmdUseCurrentDatabase.ToolTip"))
        '
        'txbSourceName
        '
        resources.ApplyResources(Me.txbSourceName, "txbSourceName")
        Me.txbSourceName.Name = "txbSourceName"
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'cmdSelectDatabaseFileName
        '
        resources.ApplyResources(Me.cmdSelectDatabaseFileName, "cmdSelectDatabaseFileName")
        Me.cmdSelectDatabaseFileName.CausesValidation = False
        Me.cmdSelectDatabaseFileName.Name = "cmdSelectDatabaseFileName"
        Me.ToolTip.SetToolTip(Me.cmdSelectDatabaseFileName, resources.GetString("cmdSelectDatabaseFileName.ToolTip"))
        '
        'cmdNewConnectionString
        '
        resources.ApplyResources(Me.cmdNewConnectionString, "cmdNewConnectionString")
        Me.cmdNewConnectionString.CausesValidation = False
        Me.cmdNewConnectionString.Name = "cmdNewConnectionString"
        Me.ToolTip.SetToolTip(Me.cmdNewConnectionString, resources.GetString("cmdNewConnectionString.ToolTip"))
        '
        'cmdChangeConnectionString
        '
        resources.ApplyResources(Me.cmdChangeConnectionString, "cmdChangeConnectionString")
        Me.cmdChangeConnectionString.CausesValidation = False
        Me.cmdChangeConnectionString.Name = "cmdChangeConnectionString"
        Me.ToolTip.SetToolTip(Me.cmdChangeConnectionString, resources.GetString("cmdChangeConnectionString.ToolTip"))
        '
        'StatusBar
        '
        resources.ApplyResources(Me.StatusBar, "StatusBar")
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.plStatus})
        Me.StatusBar.ShowPanels = True
        '
        'plStatus
        '
        Me.plStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        resources.ApplyResources(Me.plStatus, "plStatus")
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        '
        'TabControl
        '
        resources.ApplyResources(Me.TabControl, "TabControl")
        Me.TabControl.Controls.Add(Me.tpADRDatabase)
        Me.TabControl.Controls.Add(Me.tpADLDatabase)
        Me.TabControl.ImageList = Me.ilTabIcons
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        '
        'tpADRDatabase
        '
        Me.tpADRDatabase.Controls.Add(Me.lbADRBanner)
        Me.tpADRDatabase.Controls.Add(Me.grpDatabasePassword)
        Me.tpADRDatabase.Controls.Add(Me.grpADRDatabase)
        resources.ApplyResources(Me.tpADRDatabase, "tpADRDatabase")
        Me.tpADRDatabase.Name = "tpADRDatabase"
        '
        'lbADRBanner
        '
        resources.ApplyResources(Me.lbADRBanner, "lbADRBanner")
        Me.lbADRBanner.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbADRBanner.Name = "lbADRBanner"
        '
        'grpDatabasePassword
        '
        resources.ApplyResources(Me.grpDatabasePassword, "grpDatabasePassword")
        Me.grpDatabasePassword.Controls.Add(Me.lbPasswordOptional)
        Me.grpDatabasePassword.Controls.Add(Me.txbADRFilePassword)
        Me.grpDatabasePassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDatabasePassword.Name = "grpDatabasePassword"
        Me.grpDatabasePassword.TabStop = False
        '
        'lbPasswordOptional
        '
        resources.ApplyResources(Me.lbPasswordOptional, "lbPasswordOptional")
        Me.lbPasswordOptional.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbPasswordOptional.Name = "lbPasswordOptional"
        '
        'txbADRFilePassword
        '
        resources.ApplyResources(Me.txbADRFilePassword, "txbADRFilePassword")
        Me.txbADRFilePassword.Name = "txbADRFilePassword"
        '
        'grpADRDatabase
        '
        resources.ApplyResources(Me.grpADRDatabase, "grpADRDatabase")
        Me.grpADRDatabase.Controls.Add(Me.cmdSelectDatabaseFileName)
        Me.grpADRDatabase.Controls.Add(Me.txbADRFile)
        Me.grpADRDatabase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpADRDatabase.Name = "grpADRDatabase"
        Me.grpADRDatabase.TabStop = False
        '
        'txbADRFile
        '
        resources.ApplyResources(Me.txbADRFile, "txbADRFile")
        Me.txbADRFile.Name = "txbADRFile"
        '
        'tpADLDatabase
        '
        Me.tpADLDatabase.Controls.Add(Me.Label1)
        Me.tpADLDatabase.Controls.Add(Me.grpADLDatabase)
        resources.ApplyResources(Me.tpADLDatabase, "tpADLDatabase")
        Me.tpADLDatabase.Name = "tpADLDatabase"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Name = "Label1"
        '
        'grpADLDatabase
        '
        resources.ApplyResources(Me.grpADLDatabase, "grpADLDatabase")
        Me.grpADLDatabase.Controls.Add(Me.cmdNewConnectionString)
        Me.grpADLDatabase.Controls.Add(Me.cmdChangeConnectionString)
        Me.grpADLDatabase.Controls.Add(Me.txbConnectionString)
        Me.grpADLDatabase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpADLDatabase.Name = "grpADLDatabase"
        Me.grpADLDatabase.TabStop = False
        '
        'txbConnectionString
        '
        resources.ApplyResources(Me.txbConnectionString, "txbConnectionString")
        Me.txbConnectionString.CausesValidation = False
        Me.txbConnectionString.Name = "txbConnectionString"
        Me.txbConnectionString.ReadOnly = True
        '
        'ilTabIcons
        '
        Me.ilTabIcons.ImageStream = CType(resources.GetObject("ilTabIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilTabIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ilTabIcons.Images.SetKeyName(0, "")
        Me.ilTabIcons.Images.SetKeyName(1, "")
        '
        'FormDataSource
        '
        Me.AcceptButton = Me.cmdOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.grpDataName)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.MinimizeBox = False
        Me.Name = "FormDataSource"
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDataName.ResumeLayout(False)
        Me.grpDataName.PerformLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl.ResumeLayout(False)
        Me.tpADRDatabase.ResumeLayout(False)
        Me.grpDatabasePassword.ResumeLayout(False)
        Me.grpDatabasePassword.PerformLayout()
        Me.grpADRDatabase.ResumeLayout(False)
        Me.grpADRDatabase.PerformLayout()
        Me.tpADLDatabase.ResumeLayout(False)
        Me.grpADLDatabase.ResumeLayout(False)
        Me.grpADLDatabase.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
