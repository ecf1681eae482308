Namespace Datacontainer.ACT7

Partial Class FormACTFrameworkerLogin
    Inherits System.Windows.Forms.Form

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents grpUserInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lbUserName As System.Windows.Forms.Label
    Friend WithEvents txbUserName As System.Windows.Forms.TextBox
    Friend WithEvents lbUserpassword As System.Windows.Forms.Label
    Friend WithEvents txbUserPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdLogOn As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents grpDatabaseInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lbDatabaseInfo As System.Windows.Forms.Label
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormACTFrameworkerLogin))
        Me.grpUserInfo = New System.Windows.Forms.GroupBox
        Me.txbUserPassword = New System.Windows.Forms.TextBox
        Me.lbUserpassword = New System.Windows.Forms.Label
        Me.txbUserName = New System.Windows.Forms.TextBox
        Me.lbUserName = New System.Windows.Forms.Label
        Me.cmdLogOn = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.grpDatabaseInfo = New System.Windows.Forms.GroupBox
        Me.lbDatabaseInfo = New System.Windows.Forms.Label
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.lbBanner = New System.Windows.Forms.Label
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider
        Me.grpUserInfo.SuspendLayout()
        Me.grpDatabaseInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpUserInfo
        '
        Me.grpUserInfo.AccessibleDescription = resources.GetString("grpUserInfo.AccessibleDescription")
        Me.grpUserInfo.AccessibleName = resources.GetString("grpUserInfo.AccessibleName")
        Me.grpUserInfo.Anchor = CType(resources.GetObject("grpUserInfo.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpUserInfo.BackgroundImage = CType(resources.GetObject("grpUserInfo.BackgroundImage"), System.Drawing.Image)
        Me.grpUserInfo.Controls.Add(Me.txbUserPassword)
        Me.grpUserInfo.Controls.Add(Me.lbUserpassword)
        Me.grpUserInfo.Controls.Add(Me.txbUserName)
        Me.grpUserInfo.Controls.Add(Me.lbUserName)
        Me.grpUserInfo.Dock = CType(resources.GetObject("grpUserInfo.Dock"), System.Windows.Forms.DockStyle)
        Me.grpUserInfo.Enabled = CType(resources.GetObject("grpUserInfo.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.grpUserInfo, resources.GetString("grpUserInfo.Error"))
        Me.grpUserInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpUserInfo.Font = CType(resources.GetObject("grpUserInfo.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.grpUserInfo, CType(resources.GetObject("grpUserInfo.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grpUserInfo, CType(resources.GetObject("grpUserInfo.IconPadding"), Integer))
        Me.grpUserInfo.ImeMode = CType(resources.GetObject("grpUserInfo.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpUserInfo.Location = CType(resources.GetObject("grpUserInfo.Location"), System.Drawing.Point)
        Me.grpUserInfo.Name = "grpUserInfo"
        Me.grpUserInfo.RightToLeft = CType(resources.GetObject("grpUserInfo.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpUserInfo.Size = CType(resources.GetObject("grpUserInfo.Size"), System.Drawing.Size)
        Me.grpUserInfo.TabIndex = CType(resources.GetObject("grpUserInfo.TabIndex"), Integer)
        Me.grpUserInfo.TabStop = False
        Me.grpUserInfo.Text = resources.GetString("grpUserInfo.Text")
        Me.ToolTip.SetToolTip(Me.grpUserInfo, resources.GetString("grpUserInfo.ToolTip"))
        Me.grpUserInfo.Visible = CType(resources.GetObject("grpUserInfo.Visible"), Boolean)
        '
        'txbUserPassword
        '
        Me.txbUserPassword.AccessibleDescription = resources.GetString("txbUserPassword.AccessibleDescription")
        Me.txbUserPassword.AccessibleName = resources.GetString("txbUserPassword.AccessibleName")
        Me.txbUserPassword.Anchor = CType(resources.GetObject("txbUserPassword.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txbUserPassword.AutoSize = CType(resources.GetObject("txbUserPassword.AutoSize"), Boolean)
        Me.txbUserPassword.BackgroundImage = CType(resources.GetObject("txbUserPassword.BackgroundImage"), System.Drawing.Image)
        Me.txbUserPassword.Dock = CType(resources.GetObject("txbUserPassword.Dock"), System.Windows.Forms.DockStyle)
        Me.txbUserPassword.Enabled = CType(resources.GetObject("txbUserPassword.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.txbUserPassword, resources.GetString("txbUserPassword.Error"))
        Me.txbUserPassword.Font = CType(resources.GetObject("txbUserPassword.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.txbUserPassword, CType(resources.GetObject("txbUserPassword.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.txbUserPassword, CType(resources.GetObject("txbUserPassword.IconPadding"), Integer))
        Me.txbUserPassword.ImeMode = CType(resources.GetObject("txbUserPassword.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txbUserPassword.Location = CType(resources.GetObject("txbUserPassword.Location"), System.Drawing.Point)
        Me.txbUserPassword.MaxLength = CType(resources.GetObject("txbUserPassword.MaxLength"), Integer)
        Me.txbUserPassword.Multiline = CType(resources.GetObject("txbUserPassword.Multiline"), Boolean)
        Me.txbUserPassword.Name = "txbUserPassword"
        Me.txbUserPassword.PasswordChar = CType(resources.GetObject("txbUserPassword.PasswordChar"), Char)
        Me.txbUserPassword.RightToLeft = CType(resources.GetObject("txbUserPassword.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txbUserPassword.ScrollBars = CType(resources.GetObject("txbUserPassword.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txbUserPassword.Size = CType(resources.GetObject("txbUserPassword.Size"), System.Drawing.Size)
        Me.txbUserPassword.TabIndex = CType(resources.GetObject("txbUserPassword.TabIndex"), Integer)
        Me.txbUserPassword.Text = resources.GetString("txbUserPassword.Text")
        Me.txbUserPassword.TextAlign = CType(resources.GetObject("txbUserPassword.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip.SetToolTip(Me.txbUserPassword, resources.GetString("txbUserPassword.ToolTip"))
        Me.txbUserPassword.Visible = CType(resources.GetObject("txbUserPassword.Visible"), Boolean)
        Me.txbUserPassword.WordWrap = CType(resources.GetObject("txbUserPassword.WordWrap"), Boolean)
        '
        'lbUserpassword
        '
        Me.lbUserpassword.AccessibleDescription = resources.GetString("lbUserpassword.AccessibleDescription")
        Me.lbUserpassword.AccessibleName = resources.GetString("lbUserpassword.AccessibleName")
        Me.lbUserpassword.Anchor = CType(resources.GetObject("lbUserpassword.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbUserpassword.AutoSize = CType(resources.GetObject("lbUserpassword.AutoSize"), Boolean)
        Me.lbUserpassword.Dock = CType(resources.GetObject("lbUserpassword.Dock"), System.Windows.Forms.DockStyle)
        Me.lbUserpassword.Enabled = CType(resources.GetObject("lbUserpassword.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lbUserpassword, resources.GetString("lbUserpassword.Error"))
        Me.lbUserpassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbUserpassword.Font = CType(resources.GetObject("lbUserpassword.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.lbUserpassword, CType(resources.GetObject("lbUserpassword.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbUserpassword, CType(resources.GetObject("lbUserpassword.IconPadding"), Integer))
        Me.lbUserpassword.Image = CType(resources.GetObject("lbUserpassword.Image"), System.Drawing.Image)
        Me.lbUserpassword.ImageAlign = CType(resources.GetObject("lbUserpassword.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbUserpassword.ImageIndex = CType(resources.GetObject("lbUserpassword.ImageIndex"), Integer)
        Me.lbUserpassword.ImeMode = CType(resources.GetObject("lbUserpassword.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbUserpassword.Location = CType(resources.GetObject("lbUserpassword.Location"), System.Drawing.Point)
        Me.lbUserpassword.Name = "lbUserpassword"
        Me.lbUserpassword.RightToLeft = CType(resources.GetObject("lbUserpassword.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lbUserpassword.Size = CType(resources.GetObject("lbUserpassword.Size"), System.Drawing.Size)
        Me.lbUserpassword.TabIndex = CType(resources.GetObject("lbUserpassword.TabIndex"), Integer)
        Me.lbUserpassword.Text = resources.GetString("lbUserpassword.Text")
        Me.lbUserpassword.TextAlign = CType(resources.GetObject("lbUserpassword.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.lbUserpassword, resources.GetString("lbUserpassword.ToolTip"))
        Me.lbUserpassword.Visible = CType(resources.GetObject("lbUserpassword.Visible"), Boolean)
        '
        'txbUserName
        '
        Me.txbUserName.AccessibleDescription = resources.GetString("txbUserName.AccessibleDescription")
        Me.txbUserName.AccessibleName = resources.GetString("txbUserName.AccessibleName")
        Me.txbUserName.Anchor = CType(resources.GetObject("txbUserName.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txbUserName.AutoSize = CType(resources.GetObject("txbUserName.AutoSize"), Boolean)
        Me.txbUserName.BackgroundImage = CType(resources.GetObject("txbUserName.BackgroundImage"), System.Drawing.Image)
        Me.txbUserName.Dock = CType(resources.GetObject("txbUserName.Dock"), System.Windows.Forms.DockStyle)
        Me.txbUserName.Enabled = CType(resources.GetObject("txbUserName.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.txbUserName, resources.GetString("txbUserName.Error"))
        Me.txbUserName.Font = CType(resources.GetObject("txbUserName.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.txbUserName, CType(resources.GetObject("txbUserName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.txbUserName, CType(resources.GetObject("txbUserName.IconPadding"), Integer))
        Me.txbUserName.ImeMode = CType(resources.GetObject("txbUserName.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txbUserName.Location = CType(resources.GetObject("txbUserName.Location"), System.Drawing.Point)
        Me.txbUserName.MaxLength = CType(resources.GetObject("txbUserName.MaxLength"), Integer)
        Me.txbUserName.Multiline = CType(resources.GetObject("txbUserName.Multiline"), Boolean)
        Me.txbUserName.Name = "txbUserName"
        Me.txbUserName.PasswordChar = CType(resources.GetObject("txbUserName.PasswordChar"), Char)
        Me.txbUserName.RightToLeft = CType(resources.GetObject("txbUserName.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txbUserName.ScrollBars = CType(resources.GetObject("txbUserName.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txbUserName.Size = CType(resources.GetObject("txbUserName.Size"), System.Drawing.Size)
        Me.txbUserName.TabIndex = CType(resources.GetObject("txbUserName.TabIndex"), Integer)
        Me.txbUserName.Text = resources.GetString("txbUserName.Text")
        Me.txbUserName.TextAlign = CType(resources.GetObject("txbUserName.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip.SetToolTip(Me.txbUserName, resources.GetString("txbUserName.ToolTip"))
        Me.txbUserName.Visible = CType(resources.GetObject("txbUserName.Visible"), Boolean)
        Me.txbUserName.WordWrap = CType(resources.GetObject("txbUserName.WordWrap"), Boolean)
        '
        'lbUserName
        '
        Me.lbUserName.AccessibleDescription = resources.GetString("lbUserName.AccessibleDescription")
        Me.lbUserName.AccessibleName = resources.GetString("lbUserName.AccessibleName")
        Me.lbUserName.Anchor = CType(resources.GetObject("lbUserName.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbUserName.AutoSize = CType(resources.GetObject("lbUserName.AutoSize"), Boolean)
        Me.lbUserName.Dock = CType(resources.GetObject("lbUserName.Dock"), System.Windows.Forms.DockStyle)
        Me.lbUserName.Enabled = CType(resources.GetObject("lbUserName.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lbUserName, resources.GetString("lbUserName.Error"))
        Me.lbUserName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbUserName.Font = CType(resources.GetObject("lbUserName.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.lbUserName, CType(resources.GetObject("lbUserName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbUserName, CType(resources.GetObject("lbUserName.IconPadding"), Integer))
        Me.lbUserName.Image = CType(resources.GetObject("lbUserName.Image"), System.Drawing.Image)
        Me.lbUserName.ImageAlign = CType(resources.GetObject("lbUserName.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbUserName.ImageIndex = CType(resources.GetObject("lbUserName.ImageIndex"), Integer)
        Me.lbUserName.ImeMode = CType(resources.GetObject("lbUserName.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbUserName.Location = CType(resources.GetObject("lbUserName.Location"), System.Drawing.Point)
        Me.lbUserName.Name = "lbUserName"
        Me.lbUserName.RightToLeft = CType(resources.GetObject("lbUserName.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lbUserName.Size = CType(resources.GetObject("lbUserName.Size"), System.Drawing.Size)
        Me.lbUserName.TabIndex = CType(resources.GetObject("lbUserName.TabIndex"), Integer)
        Me.lbUserName.Text = resources.GetString("lbUserName.Text")
        Me.lbUserName.TextAlign = CType(resources.GetObject("lbUserName.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.lbUserName, resources.GetString("lbUserName.ToolTip"))
        Me.lbUserName.Visible = CType(resources.GetObject("lbUserName.Visible"), Boolean)
        '
        'cmdLogOn
        '
        Me.cmdLogOn.AccessibleDescription = resources.GetString("cmdLogOn.AccessibleDescription")
        Me.cmdLogOn.AccessibleName = resources.GetString("cmdLogOn.AccessibleName")
        Me.cmdLogOn.Anchor = CType(resources.GetObject("cmdLogOn.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdLogOn.BackgroundImage = CType(resources.GetObject("cmdLogOn.BackgroundImage"), System.Drawing.Image)
        Me.cmdLogOn.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdLogOn.Dock = CType(resources.GetObject("cmdLogOn.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdLogOn.Enabled = CType(resources.GetObject("cmdLogOn.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.cmdLogOn, resources.GetString("cmdLogOn.Error"))
        Me.cmdLogOn.FlatStyle = CType(resources.GetObject("cmdLogOn.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdLogOn.Font = CType(resources.GetObject("cmdLogOn.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.cmdLogOn, CType(resources.GetObject("cmdLogOn.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cmdLogOn, CType(resources.GetObject("cmdLogOn.IconPadding"), Integer))
        Me.cmdLogOn.Image = CType(resources.GetObject("cmdLogOn.Image"), System.Drawing.Image)
        Me.cmdLogOn.ImageAlign = CType(resources.GetObject("cmdLogOn.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdLogOn.ImageIndex = CType(resources.GetObject("cmdLogOn.ImageIndex"), Integer)
        Me.cmdLogOn.ImeMode = CType(resources.GetObject("cmdLogOn.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdLogOn.Location = CType(resources.GetObject("cmdLogOn.Location"), System.Drawing.Point)
        Me.cmdLogOn.Name = "cmdLogOn"
        Me.cmdLogOn.RightToLeft = CType(resources.GetObject("cmdLogOn.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdLogOn.Size = CType(resources.GetObject("cmdLogOn.Size"), System.Drawing.Size)
        Me.cmdLogOn.TabIndex = CType(resources.GetObject("cmdLogOn.TabIndex"), Integer)
        Me.cmdLogOn.Text = resources.GetString("cmdLogOn.Text")
        Me.cmdLogOn.TextAlign = CType(resources.GetObject("cmdLogOn.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.cmdLogOn, resources.GetString("cmdLogOn.ToolTip"))
        Me.cmdLogOn.Visible = CType(resources.GetObject("cmdLogOn.Visible"), Boolean)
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
        'grpDatabaseInfo
        '
        Me.grpDatabaseInfo.AccessibleDescription = resources.GetString("grpDatabaseInfo.AccessibleDescription")
        Me.grpDatabaseInfo.AccessibleName = resources.GetString("grpDatabaseInfo.AccessibleName")
        Me.grpDatabaseInfo.Anchor = CType(resources.GetObject("grpDatabaseInfo.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpDatabaseInfo.BackgroundImage = CType(resources.GetObject("grpDatabaseInfo.BackgroundImage"), System.Drawing.Image)
        Me.grpDatabaseInfo.Controls.Add(Me.lbDatabaseInfo)
        Me.grpDatabaseInfo.Dock = CType(resources.GetObject("grpDatabaseInfo.Dock"), System.Windows.Forms.DockStyle)
        Me.grpDatabaseInfo.Enabled = CType(resources.GetObject("grpDatabaseInfo.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.grpDatabaseInfo, resources.GetString("grpDatabaseInfo.Error"))
        Me.grpDatabaseInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDatabaseInfo.Font = CType(resources.GetObject("grpDatabaseInfo.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.grpDatabaseInfo, CType(resources.GetObject("grpDatabaseInfo.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grpDatabaseInfo, CType(resources.GetObject("grpDatabaseInfo.IconPadding"), Integer))
        Me.grpDatabaseInfo.ImeMode = CType(resources.GetObject("grpDatabaseInfo.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpDatabaseInfo.Location = CType(resources.GetObject("grpDatabaseInfo.Location"), System.Drawing.Point)
        Me.grpDatabaseInfo.Name = "grpDatabaseInfo"
        Me.grpDatabaseInfo.RightToLeft = CType(resources.GetObject("grpDatabaseInfo.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpDatabaseInfo.Size = CType(resources.GetObject("grpDatabaseInfo.Size"), System.Drawing.Size)
        Me.grpDatabaseInfo.TabIndex = CType(resources.GetObject("grpDatabaseInfo.TabIndex"), Integer)
        Me.grpDatabaseInfo.TabStop = False
        Me.grpDatabaseInfo.Text = resources.GetString("grpDatabaseInfo.Text")
        Me.ToolTip.SetToolTip(Me.grpDatabaseInfo, resources.GetString("grpDatabaseInfo.ToolTip"))
        Me.grpDatabaseInfo.Visible = CType(resources.GetObject("grpDatabaseInfo.Visible"), Boolean)
        '
        'lbDatabaseInfo
        '
        Me.lbDatabaseInfo.AccessibleDescription = resources.GetString("lbDatabaseInfo.AccessibleDescription")
        Me.lbDatabaseInfo.AccessibleName = resources.GetString("lbDatabaseInfo.AccessibleName")
        Me.lbDatabaseInfo.Anchor = CType(resources.GetObject("lbDatabaseInfo.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbDatabaseInfo.AutoSize = CType(resources.GetObject("lbDatabaseInfo.AutoSize"), Boolean)
        Me.lbDatabaseInfo.Dock = CType(resources.GetObject("lbDatabaseInfo.Dock"), System.Windows.Forms.DockStyle)
        Me.lbDatabaseInfo.Enabled = CType(resources.GetObject("lbDatabaseInfo.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lbDatabaseInfo, resources.GetString("lbDatabaseInfo.Error"))
        Me.lbDatabaseInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbDatabaseInfo.Font = CType(resources.GetObject("lbDatabaseInfo.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.lbDatabaseInfo, CType(resources.GetObject("lbDatabaseInfo.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbDatabaseInfo, CType(resources.GetObject("lbDatabaseInfo.IconPadding"), Integer))
        Me.lbDatabaseInfo.Image = CType(resources.GetObject("lbDatabaseInfo.Image"), System.Drawing.Image)
        Me.lbDatabaseInfo.ImageAlign = CType(resources.GetObject("lbDatabaseInfo.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbDatabaseInfo.ImageIndex = CType(resources.GetObject("lbDatabaseInfo.ImageIndex"), Integer)
        Me.lbDatabaseInfo.ImeMode = CType(resources.GetObject("lbDatabaseInfo.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbDatabaseInfo.Location = CType(resources.GetObject("lbDatabaseInfo.Location"), System.Drawing.Point)
        Me.lbDatabaseInfo.Name = "lbDatabaseInfo"
        Me.lbDatabaseInfo.RightToLeft = CType(resources.GetObject("lbDatabaseInfo.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lbDatabaseInfo.Size = CType(resources.GetObject("lbDatabaseInfo.Size"), System.Drawing.Size)
        Me.lbDatabaseInfo.TabIndex = CType(resources.GetObject("lbDatabaseInfo.TabIndex"), Integer)
        Me.lbDatabaseInfo.Text = resources.GetString("lbDatabaseInfo.Text")
        Me.lbDatabaseInfo.TextAlign = CType(resources.GetObject("lbDatabaseInfo.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.lbDatabaseInfo, resources.GetString("lbDatabaseInfo.ToolTip"))
        Me.lbDatabaseInfo.Visible = CType(resources.GetObject("lbDatabaseInfo.Visible"), Boolean)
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
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        Me.ErrorProvider.Icon = CType(resources.GetObject("ErrorProvider.Icon"), System.Drawing.Icon)
        '
        'FormACTFrameworkerLogin
        '
        Me.AcceptButton = Me.cmdLogOn
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.grpDatabaseInfo)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdLogOn)
        Me.Controls.Add(Me.grpUserInfo)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "FormACTFrameworkerLogin"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ToolTip.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.grpUserInfo.ResumeLayout(False)
        Me.grpDatabaseInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

End Namespace
