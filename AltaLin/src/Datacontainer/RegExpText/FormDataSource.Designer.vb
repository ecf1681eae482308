Namespace Datacontainer.RegExpText
Partial Public Class FormDataSource
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents grpConnectionString As System.Windows.Forms.GroupBox
    Friend WithEvents grpDataName As System.Windows.Forms.GroupBox
    Friend WithEvents txbDataName As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents plStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents cmdSelectFile As System.Windows.Forms.Button
    Friend WithEvents txbFileName As System.Windows.Forms.TextBox
    Friend WithEvents grRegExp As System.Windows.Forms.GroupBox
    Friend WithEvents txbRegExp As System.Windows.Forms.TextBox
    Friend WithEvents cmdTestReExp As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabGoodData As System.Windows.Forms.TabPage
    Friend WithEvents lvData As System.Windows.Forms.ListView
    Friend WithEvents tabBadRows As System.Windows.Forms.TabPage
    Friend WithEvents txbBadData As System.Windows.Forms.TextBox
    Friend WithEvents cbxMaxRows As System.Windows.Forms.ComboBox
    Friend WithEvents lbMaxRows As System.Windows.Forms.Label
    Friend WithEvents tabSyntaxError As System.Windows.Forms.TabPage
    Friend WithEvents txbSyntaxError As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormDataSource))
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.lbBanner = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.grpConnectionString = New System.Windows.Forms.GroupBox
        Me.txbFileName = New System.Windows.Forms.TextBox
        Me.cmdSelectFile = New System.Windows.Forms.Button
        Me.grpDataName = New System.Windows.Forms.GroupBox
        Me.txbDataName = New System.Windows.Forms.TextBox
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider
        Me.txbRegExp = New System.Windows.Forms.TextBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.plStatus = New System.Windows.Forms.StatusBarPanel
        Me.grRegExp = New System.Windows.Forms.GroupBox
        Me.lbMaxRows = New System.Windows.Forms.Label
        Me.cbxMaxRows = New System.Windows.Forms.ComboBox
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.tabGoodData = New System.Windows.Forms.TabPage
        Me.lvData = New System.Windows.Forms.ListView
        Me.tabBadRows = New System.Windows.Forms.TabPage
        Me.txbBadData = New System.Windows.Forms.TextBox
        Me.tabSyntaxError = New System.Windows.Forms.TabPage
        Me.txbSyntaxError = New System.Windows.Forms.TextBox
        Me.cmdTestReExp = New System.Windows.Forms.Button
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.grpConnectionString.SuspendLayout()
        Me.grpDataName.SuspendLayout()
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grRegExp.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.tabGoodData.SuspendLayout()
        Me.tabBadRows.SuspendLayout()
        Me.tabSyntaxError.SuspendLayout()
        Me.SuspendLayout()
        '
        'picBanner
        '
        Me.picBanner.AccessibleDescription = resources.GetString("picBanner.AccessibleDescription")
        Me.picBanner.AccessibleName = resources.GetString("picBanner.AccessibleName")
        Me.picBanner.Anchor = CType(resources.GetObject("picBanner.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.picBanner.BackgroundImage = CType(resources.GetObject("picBanner.BackgroundImage"), System.Drawing.Image)
        Me.picBanner.Dock = CType(resources.GetObject("picBanner.Dock"), System.Windows.Forms.DockStyle)
        Me.picBanner.Enabled = CType(resources.GetObject("picBanner.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.picBanner, resources.GetString("picBanner.Error"))
        Me.picBanner.Font = CType(resources.GetObject("picBanner.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.picBanner, CType(resources.GetObject("picBanner.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.picBanner, CType(resources.GetObject("picBanner.IconPadding"), Integer))
        Me.picBanner.Image = CType(resources.GetObject("picBanner.Image"), System.Drawing.Image)
        Me.picBanner.ImeMode = CType(resources.GetObject("picBanner.ImeMode"), System.Windows.Forms.ImeMode)
        Me.picBanner.Location = CType(resources.GetObject("picBanner.Location"), System.Drawing.Point)
        Me.picBanner.Name = "picBanner"
        Me.picBanner.RightToLeft = CType(resources.GetObject("picBanner.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.picBanner.Size = CType(resources.GetObject("picBanner.Size"), System.Drawing.Size)
        Me.picBanner.SizeMode = CType(resources.GetObject("picBanner.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.picBanner.TabIndex = CType(resources.GetObject("picBanner.TabIndex"), Integer)
        Me.picBanner.TabStop = False
        Me.picBanner.Text = resources.GetString("picBanner.Text")
        Me.ToolTip.SetToolTip(Me.picBanner, resources.GetString("picBanner.ToolTip"))
        Me.picBanner.Visible = CType(resources.GetObject("picBanner.Visible"), Boolean)
        '
        'lbBanner
        '
        Me.lbBanner.AccessibleDescription = resources.GetString("lbBanner.AccessibleDescription")
        Me.lbBanner.AccessibleName = resources.GetString("lbBanner.AccessibleName")
        Me.lbBanner.Anchor = CType(resources.GetObject("lbBanner.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbBanner.AutoSize = CType(resources.GetObject("lbBanner.AutoSize"), Boolean)
        Me.lbBanner.Dock = CType(resources.GetObject("lbBanner.Dock"), System.Windows.Forms.DockStyle)
        Me.lbBanner.Enabled = CType(resources.GetObject("lbBanner.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lbBanner, resources.GetString("lbBanner.Error"))
        Me.lbBanner.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbBanner.Font = CType(resources.GetObject("lbBanner.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.lbBanner, CType(resources.GetObject("lbBanner.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbBanner, CType(resources.GetObject("lbBanner.IconPadding"), Integer))
        Me.lbBanner.Image = CType(resources.GetObject("lbBanner.Image"), System.Drawing.Image)
        Me.lbBanner.ImageAlign = CType(resources.GetObject("lbBanner.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbBanner.ImageIndex = CType(resources.GetObject("lbBanner.ImageIndex"), Integer)
        Me.lbBanner.ImeMode = CType(resources.GetObject("lbBanner.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbBanner.Location = CType(resources.GetObject("lbBanner.Location"), System.Drawing.Point)
        Me.lbBanner.Name = "lbBanner"
        Me.lbBanner.RightToLeft = CType(resources.GetObject("lbBanner.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lbBanner.Size = CType(resources.GetObject("lbBanner.Size"), System.Drawing.Size)
        Me.lbBanner.TabIndex = CType(resources.GetObject("lbBanner.TabIndex"), Integer)
        Me.lbBanner.Text = resources.GetString("lbBanner.Text")
        Me.lbBanner.TextAlign = CType(resources.GetObject("lbBanner.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.lbBanner, resources.GetString("lbBanner.ToolTip"))
        Me.lbBanner.Visible = CType(resources.GetObject("lbBanner.Visible"), Boolean)
        '
        'cmdCancel
        '
        Me.cmdCancel.AccessibleDescription = resources.GetString("cmdCancel.AccessibleDescription")
        Me.cmdCancel.AccessibleName = resources.GetString("cmdCancel.AccessibleName")
        Me.cmdCancel.Anchor = CType(resources.GetObject("cmdCancel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackgroundImage = CType(resources.GetObject("cmdCancel.BackgroundImage"), System.Drawing.Image)
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Dock = CType(resources.GetObject("cmdCancel.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdCancel.Enabled = CType(resources.GetObject("cmdCancel.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.cmdCancel, resources.GetString("cmdCancel.Error"))
        Me.cmdCancel.FlatStyle = CType(resources.GetObject("cmdCancel.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdCancel.Font = CType(resources.GetObject("cmdCancel.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.cmdCancel, CType(resources.GetObject("cmdCancel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cmdCancel, CType(resources.GetObject("cmdCancel.IconPadding"), Integer))
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = CType(resources.GetObject("cmdCancel.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdCancel.ImageIndex = CType(resources.GetObject("cmdCancel.ImageIndex"), Integer)
        Me.cmdCancel.ImeMode = CType(resources.GetObject("cmdCancel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdCancel.Location = CType(resources.GetObject("cmdCancel.Location"), System.Drawing.Point)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = CType(resources.GetObject("cmdCancel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdCancel.Size = CType(resources.GetObject("cmdCancel.Size"), System.Drawing.Size)
        Me.cmdCancel.TabIndex = CType(resources.GetObject("cmdCancel.TabIndex"), Integer)
        Me.cmdCancel.Text = resources.GetString("cmdCancel.Text")
        Me.cmdCancel.TextAlign = CType(resources.GetObject("cmdCancel.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.cmdCancel, resources.GetString("cmdCancel.ToolTip"))
        Me.cmdCancel.Visible = CType(resources.GetObject("cmdCancel.Visible"), Boolean)
        '
        'cmdOK
        '
        Me.cmdOK.AccessibleDescription = resources.GetString("cmdOK.AccessibleDescription")
        Me.cmdOK.AccessibleName = resources.GetString("cmdOK.AccessibleName")
        Me.cmdOK.Anchor = CType(resources.GetObject("cmdOK.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackgroundImage = CType(resources.GetObject("cmdOK.BackgroundImage"), System.Drawing.Image)
        Me.cmdOK.CausesValidation = False
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Dock = CType(resources.GetObject("cmdOK.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdOK.Enabled = CType(resources.GetObject("cmdOK.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.cmdOK, resources.GetString("cmdOK.Error"))
        Me.cmdOK.FlatStyle = CType(resources.GetObject("cmdOK.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdOK.Font = CType(resources.GetObject("cmdOK.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.cmdOK, CType(resources.GetObject("cmdOK.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cmdOK, CType(resources.GetObject("cmdOK.IconPadding"), Integer))
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = CType(resources.GetObject("cmdOK.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdOK.ImageIndex = CType(resources.GetObject("cmdOK.ImageIndex"), Integer)
        Me.cmdOK.ImeMode = CType(resources.GetObject("cmdOK.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdOK.Location = CType(resources.GetObject("cmdOK.Location"), System.Drawing.Point)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = CType(resources.GetObject("cmdOK.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdOK.Size = CType(resources.GetObject("cmdOK.Size"), System.Drawing.Size)
        Me.cmdOK.TabIndex = CType(resources.GetObject("cmdOK.TabIndex"), Integer)
        Me.cmdOK.Text = resources.GetString("cmdOK.Text")
        Me.cmdOK.TextAlign = CType(resources.GetObject("cmdOK.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.cmdOK, resources.GetString("cmdOK.ToolTip"))
        Me.cmdOK.Visible = CType(resources.GetObject("cmdOK.Visible"), Boolean)
        '
        'grpConnectionString
        '
        Me.grpConnectionString.AccessibleDescription = resources.GetString("grpConnectionString.AccessibleDescription")
        Me.grpConnectionString.AccessibleName = resources.GetString("grpConnectionString.AccessibleName")
        Me.grpConnectionString.Anchor = CType(resources.GetObject("grpConnectionString.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpConnectionString.BackgroundImage = CType(resources.GetObject("grpConnectionString.BackgroundImage"), System.Drawing.Image)
        Me.grpConnectionString.Controls.Add(Me.txbFileName)
        Me.grpConnectionString.Controls.Add(Me.cmdSelectFile)
        Me.grpConnectionString.Dock = CType(resources.GetObject("grpConnectionString.Dock"), System.Windows.Forms.DockStyle)
        Me.grpConnectionString.Enabled = CType(resources.GetObject("grpConnectionString.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.grpConnectionString, resources.GetString("grpConnectionString.Error"))
        Me.grpConnectionString.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpConnectionString.Font = CType(resources.GetObject("grpConnectionString.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.grpConnectionString, CType(resources.GetObject("grpConnectionString.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grpConnectionString, CType(resources.GetObject("grpConnectionString.IconPadding"), Integer))
        Me.grpConnectionString.ImeMode = CType(resources.GetObject("grpConnectionString.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpConnectionString.Location = CType(resources.GetObject("grpConnectionString.Location"), System.Drawing.Point)
        Me.grpConnectionString.Name = "grpConnectionString"
        Me.grpConnectionString.RightToLeft = CType(resources.GetObject("grpConnectionString.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpConnectionString.Size = CType(resources.GetObject("grpConnectionString.Size"), System.Drawing.Size)
        Me.grpConnectionString.TabIndex = CType(resources.GetObject("grpConnectionString.TabIndex"), Integer)
        Me.grpConnectionString.TabStop = False
        Me.grpConnectionString.Text = resources.GetString("grpConnectionString.Text")
        Me.ToolTip.SetToolTip(Me.grpConnectionString, resources.GetString("grpConnectionString.ToolTip"))
        Me.grpConnectionString.Visible = CType(resources.GetObject("grpConnectionString.Visible"), Boolean)
        '
        'txbFileName
        '
        Me.txbFileName.AccessibleDescription = resources.GetString("txbFileName.AccessibleDescription")
        Me.txbFileName.AccessibleName = resources.GetString("txbFileName.AccessibleName")
        Me.txbFileName.Anchor = CType(resources.GetObject("txbFileName.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txbFileName.AutoSize = CType(resources.GetObject("txbFileName.AutoSize"), Boolean)
        Me.txbFileName.BackgroundImage = CType(resources.GetObject("txbFileName.BackgroundImage"), System.Drawing.Image)
        Me.txbFileName.Dock = CType(resources.GetObject("txbFileName.Dock"), System.Windows.Forms.DockStyle)
        Me.txbFileName.Enabled = CType(resources.GetObject("txbFileName.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.txbFileName, resources.GetString("txbFileName.Error"))
        Me.txbFileName.Font = CType(resources.GetObject("txbFileName.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.txbFileName, CType(resources.GetObject("txbFileName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.txbFileName, CType(resources.GetObject("txbFileName.IconPadding"), Integer))
        Me.txbFileName.ImeMode = CType(resources.GetObject("txbFileName.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txbFileName.Location = CType(resources.GetObject("txbFileName.Location"), System.Drawing.Point)
        Me.txbFileName.MaxLength = CType(resources.GetObject("txbFileName.MaxLength"), Integer)
        Me.txbFileName.Multiline = CType(resources.GetObject("txbFileName.Multiline"), Boolean)
        Me.txbFileName.Name = "txbFileName"
        Me.txbFileName.PasswordChar = CType(resources.GetObject("txbFileName.PasswordChar"), Char)
        Me.txbFileName.RightToLeft = CType(resources.GetObject("txbFileName.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txbFileName.ScrollBars = CType(resources.GetObject("txbFileName.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txbFileName.Size = CType(resources.GetObject("txbFileName.Size"), System.Drawing.Size)
        Me.txbFileName.TabIndex = CType(resources.GetObject("txbFileName.TabIndex"), Integer)
        Me.txbFileName.Text = resources.GetString("txbFileName.Text")
        Me.txbFileName.TextAlign = CType(resources.GetObject("txbFileName.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip.SetToolTip(Me.txbFileName, resources.GetString("txbFileName.ToolTip"))
        Me.txbFileName.Visible = CType(resources.GetObject("txbFileName.Visible"), Boolean)
        Me.txbFileName.WordWrap = CType(resources.GetObject("txbFileName.WordWrap"), Boolean)
        '
        'cmdSelectFile
        '
        Me.cmdSelectFile.AccessibleDescription = resources.GetString("cmdSelectFile.AccessibleDescription")
        Me.cmdSelectFile.AccessibleName = resources.GetString("cmdSelectFile.AccessibleName")
        Me.cmdSelectFile.Anchor = CType(resources.GetObject("cmdSelectFile.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectFile.BackgroundImage = CType(resources.GetObject("cmdSelectFile.BackgroundImage"), System.Drawing.Image)
        Me.cmdSelectFile.CausesValidation = False
        Me.cmdSelectFile.Dock = CType(resources.GetObject("cmdSelectFile.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdSelectFile.Enabled = CType(resources.GetObject("cmdSelectFile.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.cmdSelectFile, resources.GetString("cmdSelectFile.Error"))
        Me.cmdSelectFile.FlatStyle = CType(resources.GetObject("cmdSelectFile.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdSelectFile.Font = CType(resources.GetObject("cmdSelectFile.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.cmdSelectFile, CType(resources.GetObject("cmdSelectFile.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cmdSelectFile, CType(resources.GetObject("cmdSelectFile.IconPadding"), Integer))
        Me.cmdSelectFile.Image = CType(resources.GetObject("cmdSelectFile.Image"), System.Drawing.Image)
        Me.cmdSelectFile.ImageAlign = CType(resources.GetObject("cmdSelectFile.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdSelectFile.ImageIndex = CType(resources.GetObject("cmdSelectFile.ImageIndex"), Integer)
        Me.cmdSelectFile.ImeMode = CType(resources.GetObject("cmdSelectFile.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdSelectFile.Location = CType(resources.GetObject("cmdSelectFile.Location"), System.Drawing.Point)
        Me.cmdSelectFile.Name = "cmdSelectFile"
        Me.cmdSelectFile.RightToLeft = CType(resources.GetObject("cmdSelectFile.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdSelectFile.Size = CType(resources.GetObject("cmdSelectFile.Size"), System.Drawing.Size)
        Me.cmdSelectFile.TabIndex = CType(resources.GetObject("cmdSelectFile.TabIndex"), Integer)
        Me.cmdSelectFile.Text = resources.GetString("cmdSelectFile.Text")
        Me.cmdSelectFile.TextAlign = CType(resources.GetObject("cmdSelectFile.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.cmdSelectFile, resources.GetString("cmdSelectFile.ToolTip"))
        Me.cmdSelectFile.Visible = CType(resources.GetObject("cmdSelectFile.Visible"), Boolean)
        '
        'grpDataName
        '
        Me.grpDataName.AccessibleDescription = resources.GetString("grpDataName.AccessibleDescription")
        Me.grpDataName.AccessibleName = resources.GetString("grpDataName.AccessibleName")
        Me.grpDataName.Anchor = CType(resources.GetObject("grpDataName.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpDataName.BackgroundImage = CType(resources.GetObject("grpDataName.BackgroundImage"), System.Drawing.Image)
        Me.grpDataName.Controls.Add(Me.txbDataName)
        Me.grpDataName.Dock = CType(resources.GetObject("grpDataName.Dock"), System.Windows.Forms.DockStyle)
        Me.grpDataName.Enabled = CType(resources.GetObject("grpDataName.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.grpDataName, resources.GetString("grpDataName.Error"))
        Me.grpDataName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDataName.Font = CType(resources.GetObject("grpDataName.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.grpDataName, CType(resources.GetObject("grpDataName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grpDataName, CType(resources.GetObject("grpDataName.IconPadding"), Integer))
        Me.grpDataName.ImeMode = CType(resources.GetObject("grpDataName.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpDataName.Location = CType(resources.GetObject("grpDataName.Location"), System.Drawing.Point)
        Me.grpDataName.Name = "grpDataName"
        Me.grpDataName.RightToLeft = CType(resources.GetObject("grpDataName.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpDataName.Size = CType(resources.GetObject("grpDataName.Size"), System.Drawing.Size)
        Me.grpDataName.TabIndex = CType(resources.GetObject("grpDataName.TabIndex"), Integer)
        Me.grpDataName.TabStop = False
        Me.grpDataName.Text = resources.GetString("grpDataName.Text")
        Me.ToolTip.SetToolTip(Me.grpDataName, resources.GetString("grpDataName.ToolTip"))
        Me.grpDataName.Visible = CType(resources.GetObject("grpDataName.Visible"), Boolean)
        '
        'txbDataName
        '
        Me.txbDataName.AccessibleDescription = resources.GetString("txbDataName.AccessibleDescription")
        Me.txbDataName.AccessibleName = resources.GetString("txbDataName.AccessibleName")
        Me.txbDataName.Anchor = CType(resources.GetObject("txbDataName.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txbDataName.AutoSize = CType(resources.GetObject("txbDataName.AutoSize"), Boolean)
        Me.txbDataName.BackgroundImage = CType(resources.GetObject("txbDataName.BackgroundImage"), System.Drawing.Image)
        Me.txbDataName.Dock = CType(resources.GetObject("txbDataName.Dock"), System.Windows.Forms.DockStyle)
        Me.txbDataName.Enabled = CType(resources.GetObject("txbDataName.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.txbDataName, resources.GetString("txbDataName.Error"))
        Me.txbDataName.Font = CType(resources.GetObject("txbDataName.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.txbDataName, CType(resources.GetObject("txbDataName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.txbDataName, CType(resources.GetObject("txbDataName.IconPadding"), Integer))
        Me.txbDataName.ImeMode = CType(resources.GetObject("txbDataName.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txbDataName.Location = CType(resources.GetObject("txbDataName.Location"), System.Drawing.Point)
        Me.txbDataName.MaxLength = CType(resources.GetObject("txbDataName.MaxLength"), Integer)
        Me.txbDataName.Multiline = CType(resources.GetObject("txbDataName.Multiline"), Boolean)
        Me.txbDataName.Name = "txbDataName"
        Me.txbDataName.PasswordChar = CType(resources.GetObject("txbDataName.PasswordChar"), Char)
        Me.txbDataName.RightToLeft = CType(resources.GetObject("txbDataName.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txbDataName.ScrollBars = CType(resources.GetObject("txbDataName.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txbDataName.Size = CType(resources.GetObject("txbDataName.Size"), System.Drawing.Size)
        Me.txbDataName.TabIndex = CType(resources.GetObject("txbDataName.TabIndex"), Integer)
        Me.txbDataName.Text = resources.GetString("txbDataName.Text")
        Me.txbDataName.TextAlign = CType(resources.GetObject("txbDataName.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip.SetToolTip(Me.txbDataName, resources.GetString("txbDataName.ToolTip"))
        Me.txbDataName.Visible = CType(resources.GetObject("txbDataName.Visible"), Boolean)
        Me.txbDataName.WordWrap = CType(resources.GetObject("txbDataName.WordWrap"), Boolean)
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        Me.ErrorProvider.Icon = CType(resources.GetObject("ErrorProvider.Icon"), System.Drawing.Icon)
        '
        'txbRegExp
        '
        Me.txbRegExp.AccessibleDescription = resources.GetString("txbRegExp.AccessibleDescription")
        Me.txbRegExp.AccessibleName = resources.GetString("txbRegExp.AccessibleName")
        Me.txbRegExp.Anchor = CType(resources.GetObject("txbRegExp.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txbRegExp.AutoSize = CType(resources.GetObject("txbRegExp.AutoSize"), Boolean)
        Me.txbRegExp.BackgroundImage = CType(resources.GetObject("txbRegExp.BackgroundImage"), System.Drawing.Image)
        Me.txbRegExp.Dock = CType(resources.GetObject("txbRegExp.Dock"), System.Windows.Forms.DockStyle)
        Me.txbRegExp.Enabled = CType(resources.GetObject("txbRegExp.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.txbRegExp, resources.GetString("txbRegExp.Error"))
        Me.txbRegExp.Font = CType(resources.GetObject("txbRegExp.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.txbRegExp, CType(resources.GetObject("txbRegExp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.txbRegExp, CType(resources.GetObject("txbRegExp.IconPadding"), Integer))
        Me.txbRegExp.ImeMode = CType(resources.GetObject("txbRegExp.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txbRegExp.Location = CType(resources.GetObject("txbRegExp.Location"), System.Drawing.Point)
        Me.txbRegExp.MaxLength = CType(resources.GetObject("txbRegExp.MaxLength"), Integer)
        Me.txbRegExp.Multiline = CType(resources.GetObject("txbRegExp.Multiline"), Boolean)
        Me.txbRegExp.Name = "txbRegExp"
        Me.txbRegExp.PasswordChar = CType(resources.GetObject("txbRegExp.PasswordChar"), Char)
        Me.txbRegExp.RightToLeft = CType(resources.GetObject("txbRegExp.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txbRegExp.ScrollBars = CType(resources.GetObject("txbRegExp.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txbRegExp.Size = CType(resources.GetObject("txbRegExp.Size"), System.Drawing.Size)
        Me.txbRegExp.TabIndex = CType(resources.GetObject("txbRegExp.TabIndex"), Integer)
        Me.txbRegExp.Text = resources.GetString("txbRegExp.Text")
        Me.txbRegExp.TextAlign = CType(resources.GetObject("txbRegExp.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip.SetToolTip(Me.txbRegExp, resources.GetString("txbRegExp.ToolTip"))
        Me.txbRegExp.Visible = CType(resources.GetObject("txbRegExp.Visible"), Boolean)
        Me.txbRegExp.WordWrap = CType(resources.GetObject("txbRegExp.WordWrap"), Boolean)
        '
        'StatusBar
        '
        Me.StatusBar.AccessibleDescription = resources.GetString("StatusBar.AccessibleDescription")
        Me.StatusBar.AccessibleName = resources.GetString("StatusBar.AccessibleName")
        Me.StatusBar.Anchor = CType(resources.GetObject("StatusBar.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.StatusBar.BackgroundImage = CType(resources.GetObject("StatusBar.BackgroundImage"), System.Drawing.Image)
        Me.StatusBar.Dock = CType(resources.GetObject("StatusBar.Dock"), System.Windows.Forms.DockStyle)
        Me.StatusBar.Enabled = CType(resources.GetObject("StatusBar.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.StatusBar, resources.GetString("StatusBar.Error"))
        Me.StatusBar.Font = CType(resources.GetObject("StatusBar.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.StatusBar, CType(resources.GetObject("StatusBar.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.StatusBar, CType(resources.GetObject("StatusBar.IconPadding"), Integer))
        Me.StatusBar.ImeMode = CType(resources.GetObject("StatusBar.ImeMode"), System.Windows.Forms.ImeMode)
        Me.StatusBar.Location = CType(resources.GetObject("StatusBar.Location"), System.Drawing.Point)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.plStatus})
        Me.StatusBar.RightToLeft = CType(resources.GetObject("StatusBar.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StatusBar.ShowPanels = True
        Me.StatusBar.Size = CType(resources.GetObject("StatusBar.Size"), System.Drawing.Size)
        Me.StatusBar.TabIndex = CType(resources.GetObject("StatusBar.TabIndex"), Integer)
        Me.StatusBar.Text = resources.GetString("StatusBar.Text")
        Me.ToolTip.SetToolTip(Me.StatusBar, resources.GetString("StatusBar.ToolTip"))
        Me.StatusBar.Visible = CType(resources.GetObject("StatusBar.Visible"), Boolean)
        '
        'plStatus
        '
        Me.plStatus.Alignment = CType(resources.GetObject("plStatus.Alignment"), System.Windows.Forms.HorizontalAlignment)
        Me.plStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.plStatus.Icon = CType(resources.GetObject("plStatus.Icon"), System.Drawing.Icon)
        Me.plStatus.MinWidth = CType(resources.GetObject("plStatus.MinWidth"), Integer)
        Me.plStatus.Text = resources.GetString("plStatus.Text")
        Me.plStatus.ToolTipText = resources.GetString("plStatus.ToolTipText")
        Me.plStatus.Width = CType(resources.GetObject("plStatus.Width"), Integer)
        '
        'grRegExp
        '
        Me.grRegExp.AccessibleDescription = resources.GetString("grRegExp.AccessibleDescription")
        Me.grRegExp.AccessibleName = resources.GetString("grRegExp.AccessibleName")
        Me.grRegExp.Anchor = CType(resources.GetObject("grRegExp.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grRegExp.BackgroundImage = CType(resources.GetObject("grRegExp.BackgroundImage"), System.Drawing.Image)
        Me.grRegExp.Controls.Add(Me.lbMaxRows)
        Me.grRegExp.Controls.Add(Me.cbxMaxRows)
        Me.grRegExp.Controls.Add(Me.TabControl)
        Me.grRegExp.Controls.Add(Me.cmdTestReExp)
        Me.grRegExp.Controls.Add(Me.txbRegExp)
        Me.grRegExp.Dock = CType(resources.GetObject("grRegExp.Dock"), System.Windows.Forms.DockStyle)
        Me.grRegExp.Enabled = CType(resources.GetObject("grRegExp.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.grRegExp, resources.GetString("grRegExp.Error"))
        Me.grRegExp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grRegExp.Font = CType(resources.GetObject("grRegExp.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.grRegExp, CType(resources.GetObject("grRegExp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grRegExp, CType(resources.GetObject("grRegExp.IconPadding"), Integer))
        Me.grRegExp.ImeMode = CType(resources.GetObject("grRegExp.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grRegExp.Location = CType(resources.GetObject("grRegExp.Location"), System.Drawing.Point)
        Me.grRegExp.Name = "grRegExp"
        Me.grRegExp.RightToLeft = CType(resources.GetObject("grRegExp.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grRegExp.Size = CType(resources.GetObject("grRegExp.Size"), System.Drawing.Size)
        Me.grRegExp.TabIndex = CType(resources.GetObject("grRegExp.TabIndex"), Integer)
        Me.grRegExp.TabStop = False
        Me.grRegExp.Text = resources.GetString("grRegExp.Text")
        Me.ToolTip.SetToolTip(Me.grRegExp, resources.GetString("grRegExp.ToolTip"))
        Me.grRegExp.Visible = CType(resources.GetObject("grRegExp.Visible"), Boolean)
        '
        'lbMaxRows
        '
        Me.lbMaxRows.AccessibleDescription = resources.GetString("lbMaxRows.AccessibleDescription")
        Me.lbMaxRows.AccessibleName = resources.GetString("lbMaxRows.AccessibleName")
        Me.lbMaxRows.Anchor = CType(resources.GetObject("lbMaxRows.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbMaxRows.AutoSize = CType(resources.GetObject("lbMaxRows.AutoSize"), Boolean)
        Me.lbMaxRows.Dock = CType(resources.GetObject("lbMaxRows.Dock"), System.Windows.Forms.DockStyle)
        Me.lbMaxRows.Enabled = CType(resources.GetObject("lbMaxRows.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lbMaxRows, resources.GetString("lbMaxRows.Error"))
        Me.lbMaxRows.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbMaxRows.Font = CType(resources.GetObject("lbMaxRows.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.lbMaxRows, CType(resources.GetObject("lbMaxRows.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbMaxRows, CType(resources.GetObject("lbMaxRows.IconPadding"), Integer))
        Me.lbMaxRows.Image = CType(resources.GetObject("lbMaxRows.Image"), System.Drawing.Image)
        Me.lbMaxRows.ImageAlign = CType(resources.GetObject("lbMaxRows.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbMaxRows.ImageIndex = CType(resources.GetObject("lbMaxRows.ImageIndex"), Integer)
        Me.lbMaxRows.ImeMode = CType(resources.GetObject("lbMaxRows.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbMaxRows.Location = CType(resources.GetObject("lbMaxRows.Location"), System.Drawing.Point)
        Me.lbMaxRows.Name = "lbMaxRows"
        Me.lbMaxRows.RightToLeft = CType(resources.GetObject("lbMaxRows.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lbMaxRows.Size = CType(resources.GetObject("lbMaxRows.Size"), System.Drawing.Size)
        Me.lbMaxRows.TabIndex = CType(resources.GetObject("lbMaxRows.TabIndex"), Integer)
        Me.lbMaxRows.Text = resources.GetString("lbMaxRows.Text")
        Me.lbMaxRows.TextAlign = CType(resources.GetObject("lbMaxRows.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.lbMaxRows, resources.GetString("lbMaxRows.ToolTip"))
        Me.lbMaxRows.Visible = CType(resources.GetObject("lbMaxRows.Visible"), Boolean)
        '
        'cbxMaxRows
        '
        Me.cbxMaxRows.AccessibleDescription = resources.GetString("cbxMaxRows.AccessibleDescription")
        Me.cbxMaxRows.AccessibleName = resources.GetString("cbxMaxRows.AccessibleName")
        Me.cbxMaxRows.Anchor = CType(resources.GetObject("cbxMaxRows.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cbxMaxRows.BackgroundImage = CType(resources.GetObject("cbxMaxRows.BackgroundImage"), System.Drawing.Image)
        Me.cbxMaxRows.Dock = CType(resources.GetObject("cbxMaxRows.Dock"), System.Windows.Forms.DockStyle)
        Me.cbxMaxRows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMaxRows.Enabled = CType(resources.GetObject("cbxMaxRows.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.cbxMaxRows, resources.GetString("cbxMaxRows.Error"))
        Me.cbxMaxRows.Font = CType(resources.GetObject("cbxMaxRows.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.cbxMaxRows, CType(resources.GetObject("cbxMaxRows.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cbxMaxRows, CType(resources.GetObject("cbxMaxRows.IconPadding"), Integer))
        Me.cbxMaxRows.ImeMode = CType(resources.GetObject("cbxMaxRows.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cbxMaxRows.IntegralHeight = CType(resources.GetObject("cbxMaxRows.IntegralHeight"), Boolean)
        Me.cbxMaxRows.ItemHeight = CType(resources.GetObject("cbxMaxRows.ItemHeight"), Integer)
        Me.cbxMaxRows.Items.AddRange(New Object() {resources.GetString("cbxMaxRows.Items"), resources.GetString("cbxMaxRows.Items1"), resources.GetString("cbxMaxRows.Items2"), resources.GetString("cbxMaxRows.Items3")})
        Me.cbxMaxRows.Location = CType(resources.GetObject("cbxMaxRows.Location"), System.Drawing.Point)
        Me.cbxMaxRows.MaxDropDownItems = CType(resources.GetObject("cbxMaxRows.MaxDropDownItems"), Integer)
        Me.cbxMaxRows.MaxLength = CType(resources.GetObject("cbxMaxRows.MaxLength"), Integer)
        Me.cbxMaxRows.Name = "cbxMaxRows"
        Me.cbxMaxRows.RightToLeft = CType(resources.GetObject("cbxMaxRows.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cbxMaxRows.Size = CType(resources.GetObject("cbxMaxRows.Size"), System.Drawing.Size)
        Me.cbxMaxRows.TabIndex = CType(resources.GetObject("cbxMaxRows.TabIndex"), Integer)
        Me.cbxMaxRows.Text = resources.GetString("cbxMaxRows.Text")
        Me.ToolTip.SetToolTip(Me.cbxMaxRows, resources.GetString("cbxMaxRows.ToolTip"))
        Me.cbxMaxRows.Visible = CType(resources.GetObject("cbxMaxRows.Visible"), Boolean)
        '
        'TabControl
        '
        Me.TabControl.AccessibleDescription = resources.GetString("TabControl.AccessibleDescription")
        Me.TabControl.AccessibleName = resources.GetString("TabControl.AccessibleName")
        Me.TabControl.Alignment = CType(resources.GetObject("TabControl.Alignment"), System.Windows.Forms.TabAlignment)
        Me.TabControl.Anchor = CType(resources.GetObject("TabControl.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.TabControl.Appearance = CType(resources.GetObject("TabControl.Appearance"), System.Windows.Forms.TabAppearance)
        Me.TabControl.BackgroundImage = CType(resources.GetObject("TabControl.BackgroundImage"), System.Drawing.Image)
        Me.TabControl.Controls.Add(Me.tabGoodData)
        Me.TabControl.Controls.Add(Me.tabBadRows)
        Me.TabControl.Controls.Add(Me.tabSyntaxError)
        Me.TabControl.Dock = CType(resources.GetObject("TabControl.Dock"), System.Windows.Forms.DockStyle)
        Me.TabControl.Enabled = CType(resources.GetObject("TabControl.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.TabControl, resources.GetString("TabControl.Error"))
        Me.TabControl.Font = CType(resources.GetObject("TabControl.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.TabControl, CType(resources.GetObject("TabControl.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.TabControl, CType(resources.GetObject("TabControl.IconPadding"), Integer))
        Me.TabControl.ImeMode = CType(resources.GetObject("TabControl.ImeMode"), System.Windows.Forms.ImeMode)
        Me.TabControl.ItemSize = CType(resources.GetObject("TabControl.ItemSize"), System.Drawing.Size)
        Me.TabControl.Location = CType(resources.GetObject("TabControl.Location"), System.Drawing.Point)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Padding = CType(resources.GetObject("TabControl.Padding"), System.Drawing.Point)
        Me.TabControl.RightToLeft = CType(resources.GetObject("TabControl.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.ShowToolTips = CType(resources.GetObject("TabControl.ShowToolTips"), Boolean)
        Me.TabControl.Size = CType(resources.GetObject("TabControl.Size"), System.Drawing.Size)
        Me.TabControl.TabIndex = CType(resources.GetObject("TabControl.TabIndex"), Integer)
        Me.TabControl.Text = resources.GetString("TabControl.Text")
        Me.ToolTip.SetToolTip(Me.TabControl, resources.GetString("TabControl.ToolTip"))
        Me.TabControl.Visible = CType(resources.GetObject("TabControl.Visible"), Boolean)
        '
        'tabGoodData
        '
        Me.tabGoodData.AccessibleDescription = resources.GetString("tabGoodData.AccessibleDescription")
        Me.tabGoodData.AccessibleName = resources.GetString("tabGoodData.AccessibleName")
        Me.tabGoodData.Anchor = CType(resources.GetObject("tabGoodData.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.tabGoodData.AutoScroll = CType(resources.GetObject("tabGoodData.AutoScroll"), Boolean)
        Me.tabGoodData.AutoScrollMargin = CType(resources.GetObject("tabGoodData.AutoScrollMargin"), System.Drawing.Size)
        Me.tabGoodData.AutoScrollMinSize = CType(resources.GetObject("tabGoodData.AutoScrollMinSize"), System.Drawing.Size)
        Me.tabGoodData.BackgroundImage = CType(resources.GetObject("tabGoodData.BackgroundImage"), System.Drawing.Image)
        Me.tabGoodData.Controls.Add(Me.lvData)
        Me.tabGoodData.Dock = CType(resources.GetObject("tabGoodData.Dock"), System.Windows.Forms.DockStyle)
        Me.tabGoodData.Enabled = CType(resources.GetObject("tabGoodData.Enabled"), Boolean)
        ' Not on the TabPages: Mono's ErrorProvider puts its icon window into the control's parent, and a
        ' TabControl takes nothing but TabPages. No error is ever set on a page, so nothing is lost.
        'Me.ErrorProvider.SetError(Me.tabGoodData, resources.GetString("tabGoodData.Error"))
        Me.tabGoodData.Font = CType(resources.GetObject("tabGoodData.Font"), System.Drawing.Font)
        'Me.ErrorProvider.SetIconAlignment(Me.tabGoodData, CType(resources.GetObject("tabGoodData.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        'Me.ErrorProvider.SetIconPadding(Me.tabGoodData, CType(resources.GetObject("tabGoodData.IconPadding"), Integer))
        Me.tabGoodData.ImageIndex = CType(resources.GetObject("tabGoodData.ImageIndex"), Integer)
        Me.tabGoodData.ImeMode = CType(resources.GetObject("tabGoodData.ImeMode"), System.Windows.Forms.ImeMode)
        Me.tabGoodData.Location = CType(resources.GetObject("tabGoodData.Location"), System.Drawing.Point)
        Me.tabGoodData.Name = "tabGoodData"
        Me.tabGoodData.RightToLeft = CType(resources.GetObject("tabGoodData.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.tabGoodData.Size = CType(resources.GetObject("tabGoodData.Size"), System.Drawing.Size)
        Me.tabGoodData.TabIndex = CType(resources.GetObject("tabGoodData.TabIndex"), Integer)
        Me.tabGoodData.Text = resources.GetString("tabGoodData.Text")
        Me.ToolTip.SetToolTip(Me.tabGoodData, resources.GetString("tabGoodData.ToolTip"))
        Me.tabGoodData.ToolTipText = resources.GetString("tabGoodData.ToolTipText")
        Me.tabGoodData.Visible = CType(resources.GetObject("tabGoodData.Visible"), Boolean)
        '
        'lvData
        '
        Me.lvData.AccessibleDescription = resources.GetString("lvData.AccessibleDescription")
        Me.lvData.AccessibleName = resources.GetString("lvData.AccessibleName")
        Me.lvData.Alignment = CType(resources.GetObject("lvData.Alignment"), System.Windows.Forms.ListViewAlignment)
        Me.lvData.Anchor = CType(resources.GetObject("lvData.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lvData.BackgroundImage = CType(resources.GetObject("lvData.BackgroundImage"), System.Drawing.Image)
        Me.lvData.CausesValidation = False
        Me.lvData.Dock = CType(resources.GetObject("lvData.Dock"), System.Windows.Forms.DockStyle)
        Me.lvData.Enabled = CType(resources.GetObject("lvData.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lvData, resources.GetString("lvData.Error"))
        Me.lvData.Font = CType(resources.GetObject("lvData.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.lvData, CType(resources.GetObject("lvData.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lvData, CType(resources.GetObject("lvData.IconPadding"), Integer))
        Me.lvData.ImeMode = CType(resources.GetObject("lvData.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lvData.LabelWrap = CType(resources.GetObject("lvData.LabelWrap"), Boolean)
        Me.lvData.Location = CType(resources.GetObject("lvData.Location"), System.Drawing.Point)
        Me.lvData.Name = "lvData"
        Me.lvData.RightToLeft = CType(resources.GetObject("lvData.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lvData.Size = CType(resources.GetObject("lvData.Size"), System.Drawing.Size)
        Me.lvData.TabIndex = CType(resources.GetObject("lvData.TabIndex"), Integer)
        Me.lvData.Text = resources.GetString("lvData.Text")
        Me.ToolTip.SetToolTip(Me.lvData, resources.GetString("lvData.ToolTip"))
        Me.lvData.View = System.Windows.Forms.View.Details
        Me.lvData.Visible = CType(resources.GetObject("lvData.Visible"), Boolean)
        '
        'tabBadRows
        '
        Me.tabBadRows.AccessibleDescription = resources.GetString("tabBadRows.AccessibleDescription")
        Me.tabBadRows.AccessibleName = resources.GetString("tabBadRows.AccessibleName")
        Me.tabBadRows.Anchor = CType(resources.GetObject("tabBadRows.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.tabBadRows.AutoScroll = CType(resources.GetObject("tabBadRows.AutoScroll"), Boolean)
        Me.tabBadRows.AutoScrollMargin = CType(resources.GetObject("tabBadRows.AutoScrollMargin"), System.Drawing.Size)
        Me.tabBadRows.AutoScrollMinSize = CType(resources.GetObject("tabBadRows.AutoScrollMinSize"), System.Drawing.Size)
        Me.tabBadRows.BackgroundImage = CType(resources.GetObject("tabBadRows.BackgroundImage"), System.Drawing.Image)
        Me.tabBadRows.Controls.Add(Me.txbBadData)
        Me.tabBadRows.Dock = CType(resources.GetObject("tabBadRows.Dock"), System.Windows.Forms.DockStyle)
        Me.tabBadRows.Enabled = CType(resources.GetObject("tabBadRows.Enabled"), Boolean)
        'Me.ErrorProvider.SetError(Me.tabBadRows, resources.GetString("tabBadRows.Error"))
        Me.tabBadRows.Font = CType(resources.GetObject("tabBadRows.Font"), System.Drawing.Font)
        'Me.ErrorProvider.SetIconAlignment(Me.tabBadRows, CType(resources.GetObject("tabBadRows.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        'Me.ErrorProvider.SetIconPadding(Me.tabBadRows, CType(resources.GetObject("tabBadRows.IconPadding"), Integer))
        Me.tabBadRows.ImageIndex = CType(resources.GetObject("tabBadRows.ImageIndex"), Integer)
        Me.tabBadRows.ImeMode = CType(resources.GetObject("tabBadRows.ImeMode"), System.Windows.Forms.ImeMode)
        Me.tabBadRows.Location = CType(resources.GetObject("tabBadRows.Location"), System.Drawing.Point)
        Me.tabBadRows.Name = "tabBadRows"
        Me.tabBadRows.RightToLeft = CType(resources.GetObject("tabBadRows.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.tabBadRows.Size = CType(resources.GetObject("tabBadRows.Size"), System.Drawing.Size)
        Me.tabBadRows.TabIndex = CType(resources.GetObject("tabBadRows.TabIndex"), Integer)
        Me.tabBadRows.Text = resources.GetString("tabBadRows.Text")
        Me.ToolTip.SetToolTip(Me.tabBadRows, resources.GetString("tabBadRows.ToolTip"))
        Me.tabBadRows.ToolTipText = resources.GetString("tabBadRows.ToolTipText")
        Me.tabBadRows.Visible = CType(resources.GetObject("tabBadRows.Visible"), Boolean)
        '
        'txbBadData
        '
        Me.txbBadData.AccessibleDescription = resources.GetString("txbBadData.AccessibleDescription")
        Me.txbBadData.AccessibleName = resources.GetString("txbBadData.AccessibleName")
        Me.txbBadData.Anchor = CType(resources.GetObject("txbBadData.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txbBadData.AutoSize = CType(resources.GetObject("txbBadData.AutoSize"), Boolean)
        Me.txbBadData.BackgroundImage = CType(resources.GetObject("txbBadData.BackgroundImage"), System.Drawing.Image)
        Me.txbBadData.Dock = CType(resources.GetObject("txbBadData.Dock"), System.Windows.Forms.DockStyle)
        Me.txbBadData.Enabled = CType(resources.GetObject("txbBadData.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.txbBadData, resources.GetString("txbBadData.Error"))
        Me.txbBadData.Font = CType(resources.GetObject("txbBadData.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.txbBadData, CType(resources.GetObject("txbBadData.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.txbBadData, CType(resources.GetObject("txbBadData.IconPadding"), Integer))
        Me.txbBadData.ImeMode = CType(resources.GetObject("txbBadData.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txbBadData.Location = CType(resources.GetObject("txbBadData.Location"), System.Drawing.Point)
        Me.txbBadData.MaxLength = CType(resources.GetObject("txbBadData.MaxLength"), Integer)
        Me.txbBadData.Multiline = CType(resources.GetObject("txbBadData.Multiline"), Boolean)
        Me.txbBadData.Name = "txbBadData"
        Me.txbBadData.PasswordChar = CType(resources.GetObject("txbBadData.PasswordChar"), Char)
        Me.txbBadData.RightToLeft = CType(resources.GetObject("txbBadData.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txbBadData.ScrollBars = CType(resources.GetObject("txbBadData.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txbBadData.Size = CType(resources.GetObject("txbBadData.Size"), System.Drawing.Size)
        Me.txbBadData.TabIndex = CType(resources.GetObject("txbBadData.TabIndex"), Integer)
        Me.txbBadData.Text = resources.GetString("txbBadData.Text")
        Me.txbBadData.TextAlign = CType(resources.GetObject("txbBadData.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip.SetToolTip(Me.txbBadData, resources.GetString("txbBadData.ToolTip"))
        Me.txbBadData.Visible = CType(resources.GetObject("txbBadData.Visible"), Boolean)
        Me.txbBadData.WordWrap = CType(resources.GetObject("txbBadData.WordWrap"), Boolean)
        '
        'tabSyntaxError
        '
        Me.tabSyntaxError.AccessibleDescription = resources.GetString("tabSyntaxError.AccessibleDescription")
        Me.tabSyntaxError.AccessibleName = resources.GetString("tabSyntaxError.AccessibleName")
        Me.tabSyntaxError.Anchor = CType(resources.GetObject("tabSyntaxError.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.tabSyntaxError.AutoScroll = CType(resources.GetObject("tabSyntaxError.AutoScroll"), Boolean)
        Me.tabSyntaxError.AutoScrollMargin = CType(resources.GetObject("tabSyntaxError.AutoScrollMargin"), System.Drawing.Size)
        Me.tabSyntaxError.AutoScrollMinSize = CType(resources.GetObject("tabSyntaxError.AutoScrollMinSize"), System.Drawing.Size)
        Me.tabSyntaxError.BackgroundImage = CType(resources.GetObject("tabSyntaxError.BackgroundImage"), System.Drawing.Image)
        Me.tabSyntaxError.Controls.Add(Me.txbSyntaxError)
        Me.tabSyntaxError.Dock = CType(resources.GetObject("tabSyntaxError.Dock"), System.Windows.Forms.DockStyle)
        Me.tabSyntaxError.Enabled = CType(resources.GetObject("tabSyntaxError.Enabled"), Boolean)
        'Me.ErrorProvider.SetError(Me.tabSyntaxError, resources.GetString("tabSyntaxError.Error"))
        Me.tabSyntaxError.Font = CType(resources.GetObject("tabSyntaxError.Font"), System.Drawing.Font)
        'Me.ErrorProvider.SetIconAlignment(Me.tabSyntaxError, CType(resources.GetObject("tabSyntaxError.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        'Me.ErrorProvider.SetIconPadding(Me.tabSyntaxError, CType(resources.GetObject("tabSyntaxError.IconPadding"), Integer))
        Me.tabSyntaxError.ImageIndex = CType(resources.GetObject("tabSyntaxError.ImageIndex"), Integer)
        Me.tabSyntaxError.ImeMode = CType(resources.GetObject("tabSyntaxError.ImeMode"), System.Windows.Forms.ImeMode)
        Me.tabSyntaxError.Location = CType(resources.GetObject("tabSyntaxError.Location"), System.Drawing.Point)
        Me.tabSyntaxError.Name = "tabSyntaxError"
        Me.tabSyntaxError.RightToLeft = CType(resources.GetObject("tabSyntaxError.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.tabSyntaxError.Size = CType(resources.GetObject("tabSyntaxError.Size"), System.Drawing.Size)
        Me.tabSyntaxError.TabIndex = CType(resources.GetObject("tabSyntaxError.TabIndex"), Integer)
        Me.tabSyntaxError.Text = resources.GetString("tabSyntaxError.Text")
        Me.ToolTip.SetToolTip(Me.tabSyntaxError, resources.GetString("tabSyntaxError.ToolTip"))
        Me.tabSyntaxError.ToolTipText = resources.GetString("tabSyntaxError.ToolTipText")
        Me.tabSyntaxError.Visible = CType(resources.GetObject("tabSyntaxError.Visible"), Boolean)
        '
        'txbSyntaxError
        '
        Me.txbSyntaxError.AccessibleDescription = resources.GetString("txbSyntaxError.AccessibleDescription")
        Me.txbSyntaxError.AccessibleName = resources.GetString("txbSyntaxError.AccessibleName")
        Me.txbSyntaxError.Anchor = CType(resources.GetObject("txbSyntaxError.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txbSyntaxError.AutoSize = CType(resources.GetObject("txbSyntaxError.AutoSize"), Boolean)
        Me.txbSyntaxError.BackgroundImage = CType(resources.GetObject("txbSyntaxError.BackgroundImage"), System.Drawing.Image)
        Me.txbSyntaxError.Dock = CType(resources.GetObject("txbSyntaxError.Dock"), System.Windows.Forms.DockStyle)
        Me.txbSyntaxError.Enabled = CType(resources.GetObject("txbSyntaxError.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.txbSyntaxError, resources.GetString("txbSyntaxError.Error"))
        Me.txbSyntaxError.Font = CType(resources.GetObject("txbSyntaxError.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.txbSyntaxError, CType(resources.GetObject("txbSyntaxError.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.txbSyntaxError, CType(resources.GetObject("txbSyntaxError.IconPadding"), Integer))
        Me.txbSyntaxError.ImeMode = CType(resources.GetObject("txbSyntaxError.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txbSyntaxError.Location = CType(resources.GetObject("txbSyntaxError.Location"), System.Drawing.Point)
        Me.txbSyntaxError.MaxLength = CType(resources.GetObject("txbSyntaxError.MaxLength"), Integer)
        Me.txbSyntaxError.Multiline = CType(resources.GetObject("txbSyntaxError.Multiline"), Boolean)
        Me.txbSyntaxError.Name = "txbSyntaxError"
        Me.txbSyntaxError.PasswordChar = CType(resources.GetObject("txbSyntaxError.PasswordChar"), Char)
        Me.txbSyntaxError.RightToLeft = CType(resources.GetObject("txbSyntaxError.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txbSyntaxError.ScrollBars = CType(resources.GetObject("txbSyntaxError.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txbSyntaxError.Size = CType(resources.GetObject("txbSyntaxError.Size"), System.Drawing.Size)
        Me.txbSyntaxError.TabIndex = CType(resources.GetObject("txbSyntaxError.TabIndex"), Integer)
        Me.txbSyntaxError.Text = resources.GetString("txbSyntaxError.Text")
        Me.txbSyntaxError.TextAlign = CType(resources.GetObject("txbSyntaxError.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip.SetToolTip(Me.txbSyntaxError, resources.GetString("txbSyntaxError.ToolTip"))
        Me.txbSyntaxError.Visible = CType(resources.GetObject("txbSyntaxError.Visible"), Boolean)
        Me.txbSyntaxError.WordWrap = CType(resources.GetObject("txbSyntaxError.WordWrap"), Boolean)
        '
        'cmdTestReExp
        '
        Me.cmdTestReExp.AccessibleDescription = resources.GetString("cmdTestReExp.AccessibleDescription")
        Me.cmdTestReExp.AccessibleName = resources.GetString("cmdTestReExp.AccessibleName")
        Me.cmdTestReExp.Anchor = CType(resources.GetObject("cmdTestReExp.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdTestReExp.BackgroundImage = CType(resources.GetObject("cmdTestReExp.BackgroundImage"), System.Drawing.Image)
        Me.cmdTestReExp.Dock = CType(resources.GetObject("cmdTestReExp.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdTestReExp.Enabled = CType(resources.GetObject("cmdTestReExp.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.cmdTestReExp, resources.GetString("cmdTestReExp.Error"))
        Me.cmdTestReExp.FlatStyle = CType(resources.GetObject("cmdTestReExp.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdTestReExp.Font = CType(resources.GetObject("cmdTestReExp.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.cmdTestReExp, CType(resources.GetObject("cmdTestReExp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cmdTestReExp, CType(resources.GetObject("cmdTestReExp.IconPadding"), Integer))
        Me.cmdTestReExp.Image = CType(resources.GetObject("cmdTestReExp.Image"), System.Drawing.Image)
        Me.cmdTestReExp.ImageAlign = CType(resources.GetObject("cmdTestReExp.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdTestReExp.ImageIndex = CType(resources.GetObject("cmdTestReExp.ImageIndex"), Integer)
        Me.cmdTestReExp.ImeMode = CType(resources.GetObject("cmdTestReExp.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdTestReExp.Location = CType(resources.GetObject("cmdTestReExp.Location"), System.Drawing.Point)
        Me.cmdTestReExp.Name = "cmdTestReExp"
        Me.cmdTestReExp.RightToLeft = CType(resources.GetObject("cmdTestReExp.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdTestReExp.Size = CType(resources.GetObject("cmdTestReExp.Size"), System.Drawing.Size)
        Me.cmdTestReExp.TabIndex = CType(resources.GetObject("cmdTestReExp.TabIndex"), Integer)
        Me.cmdTestReExp.Text = resources.GetString("cmdTestReExp.Text")
        Me.cmdTestReExp.TextAlign = CType(resources.GetObject("cmdTestReExp.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.cmdTestReExp, resources.GetString("cmdTestReExp.ToolTip"))
        Me.cmdTestReExp.Visible = CType(resources.GetObject("cmdTestReExp.Visible"), Boolean)
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = resources.GetString("OpenFileDialog.Filter")
        Me.OpenFileDialog.Title = resources.GetString("OpenFileDialog.Title")
        '
        'FormDataSource
        '
        Me.AcceptButton = Me.cmdOK
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.ControlBox = False
        Me.Controls.Add(Me.grRegExp)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.grpDataName)
        Me.Controls.Add(Me.grpConnectionString)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "FormDataSource"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ToolTip.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.grpConnectionString.ResumeLayout(False)
        Me.grpDataName.ResumeLayout(False)
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grRegExp.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.tabGoodData.ResumeLayout(False)
        Me.tabBadRows.ResumeLayout(False)
        Me.tabSyntaxError.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
