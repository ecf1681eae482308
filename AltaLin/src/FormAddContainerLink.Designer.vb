<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAddContainerLink
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormAddContainerLink))
        Me.lbBanner = New System.Windows.Forms.Label()
        Me.picBanner = New System.Windows.Forms.PictureBox()
        Me.grpTopIAttribute = New System.Windows.Forms.GroupBox()
        Me.lbTop = New System.Windows.Forms.Label()
        Me.picTop = New System.Windows.Forms.PictureBox()
        Me.cbxTopAttribute = New System.Windows.Forms.ComboBox()
        Me.grpBottomAttribute = New System.Windows.Forms.GroupBox()
        Me.lbBottom = New System.Windows.Forms.Label()
        Me.picBottom = New System.Windows.Forms.PictureBox()
        Me.cbxBottomAttribute = New System.Windows.Forms.ComboBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.grpDescription = New System.Windows.Forms.GroupBox()
        Me.txbDescription = New System.Windows.Forms.TextBox()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider()
        Me.grpTopIAttribute.SuspendLayout()
        Me.grpBottomAttribute.SuspendLayout()
        Me.grpDescription.SuspendLayout()
        Me.SuspendLayout()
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
        'grpTopIAttribute
        '
        Me.grpTopIAttribute.AccessibleDescription = resources.GetString("grpTopIAttribute.AccessibleDescription")
        Me.grpTopIAttribute.AccessibleName = resources.GetString("grpTopIAttribute.AccessibleName")
        Me.grpTopIAttribute.Anchor = CType(resources.GetObject("grpTopIAttribute.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpTopIAttribute.BackgroundImage = CType(resources.GetObject("grpTopIAttribute.BackgroundImage"), System.Drawing.Image)
        Me.grpTopIAttribute.Controls.Add(Me.lbTop)
        Me.grpTopIAttribute.Controls.Add(Me.picTop)
        Me.grpTopIAttribute.Controls.Add(Me.cbxTopAttribute)
        Me.grpTopIAttribute.Dock = CType(resources.GetObject("grpTopIAttribute.Dock"), System.Windows.Forms.DockStyle)
        Me.grpTopIAttribute.Enabled = CType(resources.GetObject("grpTopIAttribute.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.grpTopIAttribute, resources.GetString("grpTopIAttribute.Error"))
        Me.grpTopIAttribute.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpTopIAttribute.Font = CType(resources.GetObject("grpTopIAttribute.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.grpTopIAttribute, CType(resources.GetObject("grpTopIAttribute.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grpTopIAttribute, CType(resources.GetObject("grpTopIAttribute.IconPadding"), Integer))
        Me.grpTopIAttribute.ImeMode = CType(resources.GetObject("grpTopIAttribute.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpTopIAttribute.Location = CType(resources.GetObject("grpTopIAttribute.Location"), System.Drawing.Point)
        Me.grpTopIAttribute.Name = "grpTopIAttribute"
        Me.grpTopIAttribute.RightToLeft = CType(resources.GetObject("grpTopIAttribute.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpTopIAttribute.Size = CType(resources.GetObject("grpTopIAttribute.Size"), System.Drawing.Size)
        Me.grpTopIAttribute.TabIndex = CType(resources.GetObject("grpTopIAttribute.TabIndex"), Integer)
        Me.grpTopIAttribute.TabStop = False
        Me.grpTopIAttribute.Text = resources.GetString("grpTopIAttribute.Text")
        Me.ToolTip.SetToolTip(Me.grpTopIAttribute, resources.GetString("grpTopIAttribute.ToolTip"))
        Me.grpTopIAttribute.Visible = CType(resources.GetObject("grpTopIAttribute.Visible"), Boolean)
        '
        'lbTop
        '
        Me.lbTop.AccessibleDescription = resources.GetString("lbTop.AccessibleDescription")
        Me.lbTop.AccessibleName = resources.GetString("lbTop.AccessibleName")
        Me.lbTop.Anchor = CType(resources.GetObject("lbTop.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbTop.AutoSize = CType(resources.GetObject("lbTop.AutoSize"), Boolean)
        Me.lbTop.Dock = CType(resources.GetObject("lbTop.Dock"), System.Windows.Forms.DockStyle)
        Me.lbTop.Enabled = CType(resources.GetObject("lbTop.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lbTop, resources.GetString("lbTop.Error"))
        Me.lbTop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbTop.Font = CType(resources.GetObject("lbTop.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.lbTop, CType(resources.GetObject("lbTop.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbTop, CType(resources.GetObject("lbTop.IconPadding"), Integer))
        Me.lbTop.Image = CType(resources.GetObject("lbTop.Image"), System.Drawing.Image)
        Me.lbTop.ImageAlign = CType(resources.GetObject("lbTop.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbTop.ImageIndex = CType(resources.GetObject("lbTop.ImageIndex"), Integer)
        Me.lbTop.ImeMode = CType(resources.GetObject("lbTop.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbTop.Location = CType(resources.GetObject("lbTop.Location"), System.Drawing.Point)
        Me.lbTop.Name = "lbTop"
        Me.lbTop.RightToLeft = CType(resources.GetObject("lbTop.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lbTop.Size = CType(resources.GetObject("lbTop.Size"), System.Drawing.Size)
        Me.lbTop.TabIndex = CType(resources.GetObject("lbTop.TabIndex"), Integer)
        Me.lbTop.Text = resources.GetString("lbTop.Text")
        Me.lbTop.TextAlign = CType(resources.GetObject("lbTop.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.lbTop, resources.GetString("lbTop.ToolTip"))
        Me.lbTop.Visible = CType(resources.GetObject("lbTop.Visible"), Boolean)
        '
        'picTop
        '
        Me.picTop.AccessibleDescription = resources.GetString("picTop.AccessibleDescription")
        Me.picTop.AccessibleName = resources.GetString("picTop.AccessibleName")
        Me.picTop.Anchor = CType(resources.GetObject("picTop.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.picTop.BackgroundImage = CType(resources.GetObject("picTop.BackgroundImage"), System.Drawing.Image)
        Me.picTop.Dock = CType(resources.GetObject("picTop.Dock"), System.Windows.Forms.DockStyle)
        Me.picTop.Enabled = CType(resources.GetObject("picTop.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.picTop, resources.GetString("picTop.Error"))
        Me.picTop.Font = CType(resources.GetObject("picTop.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.picTop, CType(resources.GetObject("picTop.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.picTop, CType(resources.GetObject("picTop.IconPadding"), Integer))
        Me.picTop.Image = CType(resources.GetObject("picTop.Image"), System.Drawing.Image)
        Me.picTop.ImeMode = CType(resources.GetObject("picTop.ImeMode"), System.Windows.Forms.ImeMode)
        Me.picTop.Location = CType(resources.GetObject("picTop.Location"), System.Drawing.Point)
        Me.picTop.Name = "picTop"
        Me.picTop.RightToLeft = CType(resources.GetObject("picTop.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.picTop.Size = CType(resources.GetObject("picTop.Size"), System.Drawing.Size)
        Me.picTop.SizeMode = CType(resources.GetObject("picTop.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.picTop.TabIndex = CType(resources.GetObject("picTop.TabIndex"), Integer)
        Me.picTop.TabStop = False
        Me.picTop.Text = resources.GetString("picTop.Text")
        Me.ToolTip.SetToolTip(Me.picTop, resources.GetString("picTop.ToolTip"))
        Me.picTop.Visible = CType(resources.GetObject("picTop.Visible"), Boolean)
        '
        'cbxTopAttribute
        '
        Me.cbxTopAttribute.AccessibleDescription = resources.GetString("cbxTopAttribute.AccessibleDescription")
        Me.cbxTopAttribute.AccessibleName = resources.GetString("cbxTopAttribute.AccessibleName")
        Me.cbxTopAttribute.Anchor = CType(resources.GetObject("cbxTopAttribute.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cbxTopAttribute.BackgroundImage = CType(resources.GetObject("cbxTopAttribute.BackgroundImage"), System.Drawing.Image)
        Me.cbxTopAttribute.Dock = CType(resources.GetObject("cbxTopAttribute.Dock"), System.Windows.Forms.DockStyle)
        Me.cbxTopAttribute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTopAttribute.Enabled = CType(resources.GetObject("cbxTopAttribute.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.cbxTopAttribute, resources.GetString("cbxTopAttribute.Error"))
        Me.cbxTopAttribute.Font = CType(resources.GetObject("cbxTopAttribute.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.cbxTopAttribute, CType(resources.GetObject("cbxTopAttribute.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cbxTopAttribute, CType(resources.GetObject("cbxTopAttribute.IconPadding"), Integer))
        Me.cbxTopAttribute.ImeMode = CType(resources.GetObject("cbxTopAttribute.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cbxTopAttribute.IntegralHeight = CType(resources.GetObject("cbxTopAttribute.IntegralHeight"), Boolean)
        Me.cbxTopAttribute.ItemHeight = CType(resources.GetObject("cbxTopAttribute.ItemHeight"), Integer)
        Me.cbxTopAttribute.Location = CType(resources.GetObject("cbxTopAttribute.Location"), System.Drawing.Point)
        Me.cbxTopAttribute.MaxDropDownItems = CType(resources.GetObject("cbxTopAttribute.MaxDropDownItems"), Integer)
        Me.cbxTopAttribute.MaxLength = CType(resources.GetObject("cbxTopAttribute.MaxLength"), Integer)
        Me.cbxTopAttribute.Name = "cbxTopAttribute"
        Me.cbxTopAttribute.RightToLeft = CType(resources.GetObject("cbxTopAttribute.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cbxTopAttribute.Size = CType(resources.GetObject("cbxTopAttribute.Size"), System.Drawing.Size)
        Me.cbxTopAttribute.TabIndex = CType(resources.GetObject("cbxTopAttribute.TabIndex"), Integer)
        Me.cbxTopAttribute.Text = resources.GetString("cbxTopAttribute.Text")
        Me.ToolTip.SetToolTip(Me.cbxTopAttribute, resources.GetString("cbxTopAttribute.ToolTip"))
        Me.cbxTopAttribute.Visible = CType(resources.GetObject("cbxTopAttribute.Visible"), Boolean)
        '
        'grpBottomAttribute
        '
        Me.grpBottomAttribute.AccessibleDescription = resources.GetString("grpBottomAttribute.AccessibleDescription")
        Me.grpBottomAttribute.AccessibleName = resources.GetString("grpBottomAttribute.AccessibleName")
        Me.grpBottomAttribute.Anchor = CType(resources.GetObject("grpBottomAttribute.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpBottomAttribute.BackgroundImage = CType(resources.GetObject("grpBottomAttribute.BackgroundImage"), System.Drawing.Image)
        Me.grpBottomAttribute.Controls.Add(Me.lbBottom)
        Me.grpBottomAttribute.Controls.Add(Me.picBottom)
        Me.grpBottomAttribute.Controls.Add(Me.cbxBottomAttribute)
        Me.grpBottomAttribute.Dock = CType(resources.GetObject("grpBottomAttribute.Dock"), System.Windows.Forms.DockStyle)
        Me.grpBottomAttribute.Enabled = CType(resources.GetObject("grpBottomAttribute.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.grpBottomAttribute, resources.GetString("grpBottomAttribute.Error"))
        Me.grpBottomAttribute.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpBottomAttribute.Font = CType(resources.GetObject("grpBottomAttribute.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.grpBottomAttribute, CType(resources.GetObject("grpBottomAttribute.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grpBottomAttribute, CType(resources.GetObject("grpBottomAttribute.IconPadding"), Integer))
        Me.grpBottomAttribute.ImeMode = CType(resources.GetObject("grpBottomAttribute.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpBottomAttribute.Location = CType(resources.GetObject("grpBottomAttribute.Location"), System.Drawing.Point)
        Me.grpBottomAttribute.Name = "grpBottomAttribute"
        Me.grpBottomAttribute.RightToLeft = CType(resources.GetObject("grpBottomAttribute.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpBottomAttribute.Size = CType(resources.GetObject("grpBottomAttribute.Size"), System.Drawing.Size)
        Me.grpBottomAttribute.TabIndex = CType(resources.GetObject("grpBottomAttribute.TabIndex"), Integer)
        Me.grpBottomAttribute.TabStop = False
        Me.grpBottomAttribute.Text = resources.GetString("grpBottomAttribute.Text")
        Me.ToolTip.SetToolTip(Me.grpBottomAttribute, resources.GetString("grpBottomAttribute.ToolTip"))
        Me.grpBottomAttribute.Visible = CType(resources.GetObject("grpBottomAttribute.Visible"), Boolean)
        '
        'lbBottom
        '
        Me.lbBottom.AccessibleDescription = resources.GetString("lbBottom.AccessibleDescription")
        Me.lbBottom.AccessibleName = resources.GetString("lbBottom.AccessibleName")
        Me.lbBottom.Anchor = CType(resources.GetObject("lbBottom.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbBottom.AutoSize = CType(resources.GetObject("lbBottom.AutoSize"), Boolean)
        Me.lbBottom.Dock = CType(resources.GetObject("lbBottom.Dock"), System.Windows.Forms.DockStyle)
        Me.lbBottom.Enabled = CType(resources.GetObject("lbBottom.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lbBottom, resources.GetString("lbBottom.Error"))
        Me.lbBottom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbBottom.Font = CType(resources.GetObject("lbBottom.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.lbBottom, CType(resources.GetObject("lbBottom.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbBottom, CType(resources.GetObject("lbBottom.IconPadding"), Integer))
        Me.lbBottom.Image = CType(resources.GetObject("lbBottom.Image"), System.Drawing.Image)
        Me.lbBottom.ImageAlign = CType(resources.GetObject("lbBottom.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbBottom.ImageIndex = CType(resources.GetObject("lbBottom.ImageIndex"), Integer)
        Me.lbBottom.ImeMode = CType(resources.GetObject("lbBottom.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbBottom.Location = CType(resources.GetObject("lbBottom.Location"), System.Drawing.Point)
        Me.lbBottom.Name = "lbBottom"
        Me.lbBottom.RightToLeft = CType(resources.GetObject("lbBottom.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lbBottom.Size = CType(resources.GetObject("lbBottom.Size"), System.Drawing.Size)
        Me.lbBottom.TabIndex = CType(resources.GetObject("lbBottom.TabIndex"), Integer)
        Me.lbBottom.Text = resources.GetString("lbBottom.Text")
        Me.lbBottom.TextAlign = CType(resources.GetObject("lbBottom.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.lbBottom, resources.GetString("lbBottom.ToolTip"))
        Me.lbBottom.Visible = CType(resources.GetObject("lbBottom.Visible"), Boolean)
        '
        'picBottom
        '
        Me.picBottom.AccessibleDescription = resources.GetString("picBottom.AccessibleDescription")
        Me.picBottom.AccessibleName = resources.GetString("picBottom.AccessibleName")
        Me.picBottom.Anchor = CType(resources.GetObject("picBottom.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.picBottom.BackgroundImage = CType(resources.GetObject("picBottom.BackgroundImage"), System.Drawing.Image)
        Me.picBottom.Dock = CType(resources.GetObject("picBottom.Dock"), System.Windows.Forms.DockStyle)
        Me.picBottom.Enabled = CType(resources.GetObject("picBottom.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.picBottom, resources.GetString("picBottom.Error"))
        Me.picBottom.Font = CType(resources.GetObject("picBottom.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.picBottom, CType(resources.GetObject("picBottom.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.picBottom, CType(resources.GetObject("picBottom.IconPadding"), Integer))
        Me.picBottom.Image = CType(resources.GetObject("picBottom.Image"), System.Drawing.Image)
        Me.picBottom.ImeMode = CType(resources.GetObject("picBottom.ImeMode"), System.Windows.Forms.ImeMode)
        Me.picBottom.Location = CType(resources.GetObject("picBottom.Location"), System.Drawing.Point)
        Me.picBottom.Name = "picBottom"
        Me.picBottom.RightToLeft = CType(resources.GetObject("picBottom.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.picBottom.Size = CType(resources.GetObject("picBottom.Size"), System.Drawing.Size)
        Me.picBottom.SizeMode = CType(resources.GetObject("picBottom.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.picBottom.TabIndex = CType(resources.GetObject("picBottom.TabIndex"), Integer)
        Me.picBottom.TabStop = False
        Me.picBottom.Text = resources.GetString("picBottom.Text")
        Me.ToolTip.SetToolTip(Me.picBottom, resources.GetString("picBottom.ToolTip"))
        Me.picBottom.Visible = CType(resources.GetObject("picBottom.Visible"), Boolean)
        '
        'cbxBottomAttribute
        '
        Me.cbxBottomAttribute.AccessibleDescription = resources.GetString("cbxBottomAttribute.AccessibleDescription")
        Me.cbxBottomAttribute.AccessibleName = resources.GetString("cbxBottomAttribute.AccessibleName")
        Me.cbxBottomAttribute.Anchor = CType(resources.GetObject("cbxBottomAttribute.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cbxBottomAttribute.BackgroundImage = CType(resources.GetObject("cbxBottomAttribute.BackgroundImage"), System.Drawing.Image)
        Me.cbxBottomAttribute.Dock = CType(resources.GetObject("cbxBottomAttribute.Dock"), System.Windows.Forms.DockStyle)
        Me.cbxBottomAttribute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxBottomAttribute.Enabled = CType(resources.GetObject("cbxBottomAttribute.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.cbxBottomAttribute, resources.GetString("cbxBottomAttribute.Error"))
        Me.cbxBottomAttribute.Font = CType(resources.GetObject("cbxBottomAttribute.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.cbxBottomAttribute, CType(resources.GetObject("cbxBottomAttribute.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cbxBottomAttribute, CType(resources.GetObject("cbxBottomAttribute.IconPadding"), Integer))
        Me.cbxBottomAttribute.ImeMode = CType(resources.GetObject("cbxBottomAttribute.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cbxBottomAttribute.IntegralHeight = CType(resources.GetObject("cbxBottomAttribute.IntegralHeight"), Boolean)
        Me.cbxBottomAttribute.ItemHeight = CType(resources.GetObject("cbxBottomAttribute.ItemHeight"), Integer)
        Me.cbxBottomAttribute.Location = CType(resources.GetObject("cbxBottomAttribute.Location"), System.Drawing.Point)
        Me.cbxBottomAttribute.MaxDropDownItems = CType(resources.GetObject("cbxBottomAttribute.MaxDropDownItems"), Integer)
        Me.cbxBottomAttribute.MaxLength = CType(resources.GetObject("cbxBottomAttribute.MaxLength"), Integer)
        Me.cbxBottomAttribute.Name = "cbxBottomAttribute"
        Me.cbxBottomAttribute.RightToLeft = CType(resources.GetObject("cbxBottomAttribute.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cbxBottomAttribute.Size = CType(resources.GetObject("cbxBottomAttribute.Size"), System.Drawing.Size)
        Me.cbxBottomAttribute.TabIndex = CType(resources.GetObject("cbxBottomAttribute.TabIndex"), Integer)
        Me.cbxBottomAttribute.Text = resources.GetString("cbxBottomAttribute.Text")
        Me.ToolTip.SetToolTip(Me.cbxBottomAttribute, resources.GetString("cbxBottomAttribute.ToolTip"))
        Me.cbxBottomAttribute.Visible = CType(resources.GetObject("cbxBottomAttribute.Visible"), Boolean)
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
        'cmdAdd
        '
        Me.cmdAdd.AccessibleDescription = resources.GetString("cmdAdd.AccessibleDescription")
        Me.cmdAdd.AccessibleName = resources.GetString("cmdAdd.AccessibleName")
        Me.cmdAdd.Anchor = CType(resources.GetObject("cmdAdd.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.BackgroundImage = CType(resources.GetObject("cmdAdd.BackgroundImage"), System.Drawing.Image)
        Me.cmdAdd.CausesValidation = False
        Me.cmdAdd.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdAdd.Dock = CType(resources.GetObject("cmdAdd.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdAdd.Enabled = CType(resources.GetObject("cmdAdd.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.cmdAdd, resources.GetString("cmdAdd.Error"))
        Me.cmdAdd.FlatStyle = CType(resources.GetObject("cmdAdd.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdAdd.Font = CType(resources.GetObject("cmdAdd.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.cmdAdd, CType(resources.GetObject("cmdAdd.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.cmdAdd, CType(resources.GetObject("cmdAdd.IconPadding"), Integer))
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlign = CType(resources.GetObject("cmdAdd.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdAdd.ImageIndex = CType(resources.GetObject("cmdAdd.ImageIndex"), Integer)
        Me.cmdAdd.ImeMode = CType(resources.GetObject("cmdAdd.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdAdd.Location = CType(resources.GetObject("cmdAdd.Location"), System.Drawing.Point)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.RightToLeft = CType(resources.GetObject("cmdAdd.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdAdd.Size = CType(resources.GetObject("cmdAdd.Size"), System.Drawing.Size)
        Me.cmdAdd.TabIndex = CType(resources.GetObject("cmdAdd.TabIndex"), Integer)
        Me.cmdAdd.Text = resources.GetString("cmdAdd.Text")
        Me.cmdAdd.TextAlign = CType(resources.GetObject("cmdAdd.TextAlign"), System.Drawing.ContentAlignment)
        Me.ToolTip.SetToolTip(Me.cmdAdd, resources.GetString("cmdAdd.ToolTip"))
        Me.cmdAdd.Visible = CType(resources.GetObject("cmdAdd.Visible"), Boolean)
        '
        'grpDescription
        '
        Me.grpDescription.AccessibleDescription = resources.GetString("grpDescription.AccessibleDescription")
        Me.grpDescription.AccessibleName = resources.GetString("grpDescription.AccessibleName")
        Me.grpDescription.Anchor = CType(resources.GetObject("grpDescription.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpDescription.BackgroundImage = CType(resources.GetObject("grpDescription.BackgroundImage"), System.Drawing.Image)
        Me.grpDescription.Controls.Add(Me.txbDescription)
        Me.grpDescription.Dock = CType(resources.GetObject("grpDescription.Dock"), System.Windows.Forms.DockStyle)
        Me.grpDescription.Enabled = CType(resources.GetObject("grpDescription.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.grpDescription, resources.GetString("grpDescription.Error"))
        Me.grpDescription.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDescription.Font = CType(resources.GetObject("grpDescription.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.grpDescription, CType(resources.GetObject("grpDescription.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grpDescription, CType(resources.GetObject("grpDescription.IconPadding"), Integer))
        Me.grpDescription.ImeMode = CType(resources.GetObject("grpDescription.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpDescription.Location = CType(resources.GetObject("grpDescription.Location"), System.Drawing.Point)
        Me.grpDescription.Name = "grpDescription"
        Me.grpDescription.RightToLeft = CType(resources.GetObject("grpDescription.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpDescription.Size = CType(resources.GetObject("grpDescription.Size"), System.Drawing.Size)
        Me.grpDescription.TabIndex = CType(resources.GetObject("grpDescription.TabIndex"), Integer)
        Me.grpDescription.TabStop = False
        Me.grpDescription.Text = resources.GetString("grpDescription.Text")
        Me.ToolTip.SetToolTip(Me.grpDescription, resources.GetString("grpDescription.ToolTip"))
        Me.grpDescription.Visible = CType(resources.GetObject("grpDescription.Visible"), Boolean)
        '
        'txbDescription
        '
        Me.txbDescription.AccessibleDescription = resources.GetString("txbDescription.AccessibleDescription")
        Me.txbDescription.AccessibleName = resources.GetString("txbDescription.AccessibleName")
        Me.txbDescription.Anchor = CType(resources.GetObject("txbDescription.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txbDescription.AutoSize = CType(resources.GetObject("txbDescription.AutoSize"), Boolean)
        Me.txbDescription.BackgroundImage = CType(resources.GetObject("txbDescription.BackgroundImage"), System.Drawing.Image)
        Me.txbDescription.Dock = CType(resources.GetObject("txbDescription.Dock"), System.Windows.Forms.DockStyle)
        Me.txbDescription.Enabled = CType(resources.GetObject("txbDescription.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.txbDescription, resources.GetString("txbDescription.Error"))
        Me.txbDescription.Font = CType(resources.GetObject("txbDescription.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.txbDescription, CType(resources.GetObject("txbDescription.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.txbDescription, CType(resources.GetObject("txbDescription.IconPadding"), Integer))
        Me.txbDescription.ImeMode = CType(resources.GetObject("txbDescription.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txbDescription.Location = CType(resources.GetObject("txbDescription.Location"), System.Drawing.Point)
        Me.txbDescription.MaxLength = CType(resources.GetObject("txbDescription.MaxLength"), Integer)
        Me.txbDescription.Multiline = CType(resources.GetObject("txbDescription.Multiline"), Boolean)
        Me.txbDescription.Name = "txbDescription"
        Me.txbDescription.PasswordChar = CType(resources.GetObject("txbDescription.PasswordChar"), Char)
        Me.txbDescription.RightToLeft = CType(resources.GetObject("txbDescription.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txbDescription.ScrollBars = CType(resources.GetObject("txbDescription.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txbDescription.Size = CType(resources.GetObject("txbDescription.Size"), System.Drawing.Size)
        Me.txbDescription.TabIndex = CType(resources.GetObject("txbDescription.TabIndex"), Integer)
        Me.txbDescription.Text = resources.GetString("txbDescription.Text")
        Me.txbDescription.TextAlign = CType(resources.GetObject("txbDescription.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.ToolTip.SetToolTip(Me.txbDescription, resources.GetString("txbDescription.ToolTip"))
        Me.txbDescription.Visible = CType(resources.GetObject("txbDescription.Visible"), Boolean)
        Me.txbDescription.WordWrap = CType(resources.GetObject("txbDescription.WordWrap"), Boolean)
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        Me.ErrorProvider.Icon = CType(resources.GetObject("ErrorProvider.Icon"), System.Drawing.Icon)
        '
        'FormAddContainerLink
        '
        Me.AcceptButton = Me.cmdAdd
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
        Me.Controls.Add(Me.grpDescription)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.grpBottomAttribute)
        Me.Controls.Add(Me.grpTopIAttribute)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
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
        Me.Name = "FormAddContainerLink"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.ToolTip.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.grpTopIAttribute.ResumeLayout(False)
        Me.grpBottomAttribute.ResumeLayout(False)
        Me.grpDescription.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents grpTopIAttribute As System.Windows.Forms.GroupBox
    Friend WithEvents grpBottomAttribute As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cbxTopAttribute As System.Windows.Forms.ComboBox
    Friend WithEvents cbxBottomAttribute As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents picBottom As System.Windows.Forms.PictureBox
    Friend WithEvents lbBottom As System.Windows.Forms.Label
    Friend WithEvents picTop As System.Windows.Forms.PictureBox
    Friend WithEvents lbTop As System.Windows.Forms.Label
    Friend WithEvents grpDescription As System.Windows.Forms.GroupBox
    Friend WithEvents txbDescription As System.Windows.Forms.TextBox
End Class
