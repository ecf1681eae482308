Partial Public Class FormNewProject
    Inherits System.Windows.Forms.Form

    Friend WithEvents grpProjectName As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCreate As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txbProjectName As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents grpFolder As System.Windows.Forms.GroupBox
    Friend WithEvents txbProjectFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdSelectFolder As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer


    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormNewProject))
        Me.grpProjectName = New System.Windows.Forms.GroupBox
        Me.txbProjectName = New System.Windows.Forms.TextBox
        Me.cmdCreate = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lbBanner = New System.Windows.Forms.Label
        Me.grpFolder = New System.Windows.Forms.GroupBox
        Me.cmdSelectFolder = New System.Windows.Forms.Button
        Me.txbProjectFolder = New System.Windows.Forms.TextBox
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.grpProjectName.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFolder.SuspendLayout()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpProjectName
        '
        Me.grpProjectName.Controls.Add(Me.txbProjectName)
        Me.grpProjectName.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpProjectName, "grpProjectName")
        Me.grpProjectName.Name = "grpProjectName"
        Me.grpProjectName.TabStop = False
        '
        'txbProjectName
        '
        resources.ApplyResources(Me.txbProjectName, "txbProjectName")
        Me.txbProjectName.Name = "txbProjectName"
        '
        'cmdCreate
        '
        Me.cmdCreate.CausesValidation = False
        Me.cmdCreate.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.cmdCreate, "cmdCreate")
        Me.cmdCreate.Name = "cmdCreate"
        '
        'cmdCancel
        '
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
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
        'grpFolder
        '
        Me.grpFolder.Controls.Add(Me.cmdSelectFolder)
        Me.grpFolder.Controls.Add(Me.txbProjectFolder)
        Me.grpFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpFolder, "grpFolder")
        Me.grpFolder.Name = "grpFolder"
        Me.grpFolder.TabStop = False
        '
        'cmdSelectFolder
        '
        resources.ApplyResources(Me.cmdSelectFolder, "cmdSelectFolder")
        Me.cmdSelectFolder.Name = "cmdSelectFolder"
        Me.ToolTip.SetToolTip(Me.cmdSelectFolder, resources.GetString("cmdSelectFolder.ToolTip"))
        '
        'txbProjectFolder
        '
        resources.ApplyResources(Me.txbProjectFolder, "txbProjectFolder")
        Me.txbProjectFolder.Name = "txbProjectFolder"
        '
        'picBanner
        '
        Me.picBanner.Image = AltaLinCommandImage.NewProject
        resources.ApplyResources(Me.picBanner, "picBanner")
        Me.picBanner.Name = "picBanner"
        Me.picBanner.TabStop = False
        '
        'FolderBrowserDialog
        '
        resources.ApplyResources(Me.FolderBrowserDialog, "FolderBrowserDialog")
        '
        'FormNewProject
        '
        Me.AcceptButton = Me.cmdCreate
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.grpFolder)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdCreate)
        Me.Controls.Add(Me.grpProjectName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormNewProject"
        Me.ShowInTaskbar = False
        Me.grpProjectName.ResumeLayout(False)
        Me.grpProjectName.PerformLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFolder.ResumeLayout(False)
        Me.grpFolder.PerformLayout()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
