Namespace Datacontainer.ACT7
Partial Class FormDataSource
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents grpPADFile As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txbACTPadFile As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents grpHost As System.Windows.Forms.GroupBox
    Friend WithEvents txbHostName As System.Windows.Forms.TextBox
    Friend WithEvents grpDatabase As System.Windows.Forms.GroupBox
    Friend WithEvents txbDatabaseName As System.Windows.Forms.TextBox
    Friend WithEvents cmdPADFile As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents grpLoginData As System.Windows.Forms.GroupBox
    Friend WithEvents lbUserName As System.Windows.Forms.Label
    Friend WithEvents txbUserName As System.Windows.Forms.TextBox
    Friend WithEvents lbUserPassword As System.Windows.Forms.Label
    Friend WithEvents txbUserPassword As System.Windows.Forms.TextBox
    Friend WithEvents txbDatabaseVersion As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDataSource))
        Me.grpPADFile = New System.Windows.Forms.GroupBox()
        Me.cmdPADFile = New System.Windows.Forms.Button()
        Me.txbACTPadFile = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.grpHost = New System.Windows.Forms.GroupBox()
        Me.txbHostName = New System.Windows.Forms.TextBox()
        Me.grpDatabase = New System.Windows.Forms.GroupBox()
        Me.txbDatabaseVersion = New System.Windows.Forms.TextBox()
        Me.txbDatabaseName = New System.Windows.Forms.TextBox()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lbBanner = New System.Windows.Forms.Label()
        Me.picBanner = New System.Windows.Forms.PictureBox()
        Me.grpLoginData = New System.Windows.Forms.GroupBox()
        Me.txbUserPassword = New System.Windows.Forms.TextBox()
        Me.lbUserPassword = New System.Windows.Forms.Label()
        Me.txbUserName = New System.Windows.Forms.TextBox()
        Me.lbUserName = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpPADFile.SuspendLayout()
        Me.grpHost.SuspendLayout()
        Me.grpDatabase.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoginData.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPADFile
        '
        Me.grpPADFile.Controls.Add(Me.cmdPADFile)
        Me.grpPADFile.Controls.Add(Me.txbACTPadFile)
        Me.grpPADFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpPADFile, "grpPADFile")
        Me.grpPADFile.Name = "grpPADFile"
        Me.grpPADFile.TabStop = False
        '
        'cmdPADFile
        '
        Me.cmdPADFile.CausesValidation = False
        resources.ApplyResources(Me.cmdPADFile, "cmdPADFile")
        Me.cmdPADFile.Name = "cmdPADFile"
        Me.ToolTip.SetToolTip(Me.cmdPADFile, resources.GetString("cmdPADFile.ToolTip"))
        '
        'txbACTPadFile
        '
        resources.ApplyResources(Me.txbACTPadFile, "txbACTPadFile")
        Me.txbACTPadFile.Name = "txbACTPadFile"
        '
        'cmdOK
        '
        Me.cmdOK.CausesValidation = False
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.Name = "cmdOK"
        '
        'cmdCancel
        '
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'OpenFileDialog
        '
        resources.ApplyResources(Me.OpenFileDialog, "OpenFileDialog")
        '
        'grpHost
        '
        Me.grpHost.Controls.Add(Me.txbHostName)
        Me.grpHost.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpHost, "grpHost")
        Me.grpHost.Name = "grpHost"
        Me.grpHost.TabStop = False
        '
        'txbHostName
        '
        resources.ApplyResources(Me.txbHostName, "txbHostName")
        Me.txbHostName.Name = "txbHostName"
        Me.txbHostName.ReadOnly = True
        '
        'grpDatabase
        '
        Me.grpDatabase.Controls.Add(Me.txbDatabaseVersion)
        Me.grpDatabase.Controls.Add(Me.txbDatabaseName)
        Me.grpDatabase.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpDatabase, "grpDatabase")
        Me.grpDatabase.Name = "grpDatabase"
        Me.grpDatabase.TabStop = False
        '
        'txbDatabaseVersion
        '
        resources.ApplyResources(Me.txbDatabaseVersion, "txbDatabaseVersion")
        Me.txbDatabaseVersion.Name = "txbDatabaseVersion"
        Me.txbDatabaseVersion.ReadOnly = True
        '
        'txbDatabaseName
        '
        resources.ApplyResources(Me.txbDatabaseName, "txbDatabaseName")
        Me.txbDatabaseName.Name = "txbDatabaseName"
        Me.txbDatabaseName.ReadOnly = True
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'lbBanner
        '
        Me.lbBanner.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.lbBanner, "lbBanner")
        Me.lbBanner.Name = "lbBanner"
        '
        'picBanner
        '
        resources.ApplyResources(Me.picBanner, "picBanner")
        Me.picBanner.Name = "picBanner"
        Me.picBanner.TabStop = False
        '
        'grpLoginData
        '
        Me.grpLoginData.Controls.Add(Me.txbUserPassword)
        Me.grpLoginData.Controls.Add(Me.lbUserPassword)
        Me.grpLoginData.Controls.Add(Me.txbUserName)
        Me.grpLoginData.Controls.Add(Me.lbUserName)
        Me.grpLoginData.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpLoginData, "grpLoginData")
        Me.grpLoginData.Name = "grpLoginData"
        Me.grpLoginData.TabStop = False
        '
        'txbUserPassword
        '
        resources.ApplyResources(Me.txbUserPassword, "txbUserPassword")
        Me.txbUserPassword.Name = "txbUserPassword"
        '
        'lbUserPassword
        '
        Me.lbUserPassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lbUserPassword, "lbUserPassword")
        Me.lbUserPassword.Name = "lbUserPassword"
        '
        'txbUserName
        '
        resources.ApplyResources(Me.txbUserName, "txbUserName")
        Me.txbUserName.Name = "txbUserName"
        '
        'lbUserName
        '
        Me.lbUserName.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lbUserName, "lbUserName")
        Me.lbUserName.Name = "lbUserName"
        '
        'FormDataSource
        '
        Me.AcceptButton = Me.cmdOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.grpLoginData)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.grpDatabase)
        Me.Controls.Add(Me.grpHost)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.grpPADFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormDataSource"
        Me.ShowInTaskbar = False
        Me.grpPADFile.ResumeLayout(False)
        Me.grpPADFile.PerformLayout()
        Me.grpHost.ResumeLayout(False)
        Me.grpHost.PerformLayout()
        Me.grpDatabase.ResumeLayout(False)
        Me.grpDatabase.PerformLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoginData.ResumeLayout(False)
        Me.grpLoginData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
