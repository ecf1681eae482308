<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectColorScheme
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpTopIAttribute As System.Windows.Forms.GroupBox
    Friend WithEvents picDataContainer As System.Windows.Forms.PictureBox
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents lbDataContainer As System.Windows.Forms.Label

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lvColorSchemes As System.Windows.Forms.ListView
    Friend WithEvents clmName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmColorDark As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmColorMiddle As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmColorBrighter As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmColorBrightes As System.Windows.Forms.ColumnHeader
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormSelectColorScheme))
        Me.grpTopIAttribute = New System.Windows.Forms.GroupBox()
        Me.lvColorSchemes = New System.Windows.Forms.ListView()
        Me.clmName = New System.Windows.Forms.ColumnHeader()
        Me.clmColorDark = New System.Windows.Forms.ColumnHeader()
        Me.clmColorMiddle = New System.Windows.Forms.ColumnHeader()
        Me.clmColorBrighter = New System.Windows.Forms.ColumnHeader()
        Me.clmColorBrightes = New System.Windows.Forms.ColumnHeader()
        Me.lbDataContainer = New System.Windows.Forms.Label()
        Me.picDataContainer = New System.Windows.Forms.PictureBox()
        Me.picBanner = New System.Windows.Forms.PictureBox()
        Me.lbBanner = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider()
        Me.grpTopIAttribute.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpTopIAttribute
        '
        Me.grpTopIAttribute.AccessibleDescription = resources.GetString("grpTopIAttribute.AccessibleDescription")
        Me.grpTopIAttribute.AccessibleName = resources.GetString("grpTopIAttribute.AccessibleName")
        Me.grpTopIAttribute.Anchor = CType(resources.GetObject("grpTopIAttribute.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpTopIAttribute.BackgroundImage = CType(resources.GetObject("grpTopIAttribute.BackgroundImage"), System.Drawing.Image)
        Me.grpTopIAttribute.Controls.Add(Me.lvColorSchemes)
        Me.grpTopIAttribute.Controls.Add(Me.lbDataContainer)
        Me.grpTopIAttribute.Controls.Add(Me.picDataContainer)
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
        Me.grpTopIAttribute.Visible = CType(resources.GetObject("grpTopIAttribute.Visible"), Boolean)
        '
        'lvColorSchemes
        '
        Me.lvColorSchemes.AccessibleDescription = resources.GetString("lvColorSchemes.AccessibleDescription")
        Me.lvColorSchemes.AccessibleName = resources.GetString("lvColorSchemes.AccessibleName")
        Me.lvColorSchemes.Alignment = CType(resources.GetObject("lvColorSchemes.Alignment"), System.Windows.Forms.ListViewAlignment)
        Me.lvColorSchemes.Anchor = CType(resources.GetObject("lvColorSchemes.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lvColorSchemes.BackgroundImage = CType(resources.GetObject("lvColorSchemes.BackgroundImage"), System.Drawing.Image)
        Me.lvColorSchemes.CausesValidation = False
        Me.lvColorSchemes.CheckBoxes = True
        Me.lvColorSchemes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmName, Me.clmColorDark, Me.clmColorMiddle, Me.clmColorBrighter, Me.clmColorBrightes})
        Me.lvColorSchemes.Dock = CType(resources.GetObject("lvColorSchemes.Dock"), System.Windows.Forms.DockStyle)
        Me.lvColorSchemes.Enabled = CType(resources.GetObject("lvColorSchemes.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lvColorSchemes, resources.GetString("lvColorSchemes.Error"))
        Me.lvColorSchemes.Font = CType(resources.GetObject("lvColorSchemes.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.lvColorSchemes, CType(resources.GetObject("lvColorSchemes.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lvColorSchemes, CType(resources.GetObject("lvColorSchemes.IconPadding"), Integer))
        Me.lvColorSchemes.ImeMode = CType(resources.GetObject("lvColorSchemes.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lvColorSchemes.LabelWrap = CType(resources.GetObject("lvColorSchemes.LabelWrap"), Boolean)
        Me.lvColorSchemes.Location = CType(resources.GetObject("lvColorSchemes.Location"), System.Drawing.Point)
        Me.lvColorSchemes.MultiSelect = False
        Me.lvColorSchemes.Name = "lvColorSchemes"
        Me.lvColorSchemes.RightToLeft = CType(resources.GetObject("lvColorSchemes.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lvColorSchemes.Size = CType(resources.GetObject("lvColorSchemes.Size"), System.Drawing.Size)
        Me.lvColorSchemes.TabIndex = CType(resources.GetObject("lvColorSchemes.TabIndex"), Integer)
        Me.lvColorSchemes.Text = resources.GetString("lvColorSchemes.Text")
        Me.lvColorSchemes.View = System.Windows.Forms.View.Details
        Me.lvColorSchemes.Visible = CType(resources.GetObject("lvColorSchemes.Visible"), Boolean)
        '
        'clmName
        '
        Me.clmName.Text = resources.GetString("clmName.Text")
        Me.clmName.TextAlign = CType(resources.GetObject("clmName.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.clmName.Width = CType(resources.GetObject("clmName.Width"), Integer)
        '
        'clmColorDark
        '
        Me.clmColorDark.Text = resources.GetString("clmColorDark.Text")
        Me.clmColorDark.TextAlign = CType(resources.GetObject("clmColorDark.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.clmColorDark.Width = CType(resources.GetObject("clmColorDark.Width"), Integer)
        '
        'clmColorMiddle
        '
        Me.clmColorMiddle.Text = resources.GetString("clmColorMiddle.Text")
        Me.clmColorMiddle.TextAlign = CType(resources.GetObject("clmColorMiddle.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.clmColorMiddle.Width = CType(resources.GetObject("clmColorMiddle.Width"), Integer)
        '
        'clmColorBrighter
        '
        Me.clmColorBrighter.Text = resources.GetString("clmColorBrighter.Text")
        Me.clmColorBrighter.TextAlign = CType(resources.GetObject("clmColorBrighter.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.clmColorBrighter.Width = CType(resources.GetObject("clmColorBrighter.Width"), Integer)
        '
        'clmColorBrightes
        '
        Me.clmColorBrightes.Text = resources.GetString("clmColorBrightes.Text")
        Me.clmColorBrightes.TextAlign = CType(resources.GetObject("clmColorBrightes.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.clmColorBrightes.Width = CType(resources.GetObject("clmColorBrightes.Width"), Integer)
        '
        'lbDataContainer
        '
        Me.lbDataContainer.AccessibleDescription = resources.GetString("lbDataContainer.AccessibleDescription")
        Me.lbDataContainer.AccessibleName = resources.GetString("lbDataContainer.AccessibleName")
        Me.lbDataContainer.Anchor = CType(resources.GetObject("lbDataContainer.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lbDataContainer.AutoSize = CType(resources.GetObject("lbDataContainer.AutoSize"), Boolean)
        Me.lbDataContainer.Dock = CType(resources.GetObject("lbDataContainer.Dock"), System.Windows.Forms.DockStyle)
        Me.lbDataContainer.Enabled = CType(resources.GetObject("lbDataContainer.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lbDataContainer, resources.GetString("lbDataContainer.Error"))
        Me.lbDataContainer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbDataContainer.Font = CType(resources.GetObject("lbDataContainer.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.lbDataContainer, CType(resources.GetObject("lbDataContainer.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lbDataContainer, CType(resources.GetObject("lbDataContainer.IconPadding"), Integer))
        Me.lbDataContainer.Image = CType(resources.GetObject("lbDataContainer.Image"), System.Drawing.Image)
        Me.lbDataContainer.ImageAlign = CType(resources.GetObject("lbDataContainer.ImageAlign"), System.Drawing.ContentAlignment)
        Me.lbDataContainer.ImageIndex = CType(resources.GetObject("lbDataContainer.ImageIndex"), Integer)
        Me.lbDataContainer.ImeMode = CType(resources.GetObject("lbDataContainer.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lbDataContainer.Location = CType(resources.GetObject("lbDataContainer.Location"), System.Drawing.Point)
        Me.lbDataContainer.Name = "lbDataContainer"
        Me.lbDataContainer.RightToLeft = CType(resources.GetObject("lbDataContainer.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lbDataContainer.Size = CType(resources.GetObject("lbDataContainer.Size"), System.Drawing.Size)
        Me.lbDataContainer.TabIndex = CType(resources.GetObject("lbDataContainer.TabIndex"), Integer)
        Me.lbDataContainer.Text = resources.GetString("lbDataContainer.Text")
        Me.lbDataContainer.TextAlign = CType(resources.GetObject("lbDataContainer.TextAlign"), System.Drawing.ContentAlignment)
        Me.lbDataContainer.Visible = CType(resources.GetObject("lbDataContainer.Visible"), Boolean)
        '
        'picDataContainer
        '
        Me.picDataContainer.AccessibleDescription = resources.GetString("picDataContainer.AccessibleDescription")
        Me.picDataContainer.AccessibleName = resources.GetString("picDataContainer.AccessibleName")
        Me.picDataContainer.Anchor = CType(resources.GetObject("picDataContainer.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.picDataContainer.BackgroundImage = CType(resources.GetObject("picDataContainer.BackgroundImage"), System.Drawing.Image)
        Me.picDataContainer.Dock = CType(resources.GetObject("picDataContainer.Dock"), System.Windows.Forms.DockStyle)
        Me.picDataContainer.Enabled = CType(resources.GetObject("picDataContainer.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.picDataContainer, resources.GetString("picDataContainer.Error"))
        Me.picDataContainer.Font = CType(resources.GetObject("picDataContainer.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.picDataContainer, CType(resources.GetObject("picDataContainer.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.picDataContainer, CType(resources.GetObject("picDataContainer.IconPadding"), Integer))
        Me.picDataContainer.Image = CType(resources.GetObject("picDataContainer.Image"), System.Drawing.Image)
        Me.picDataContainer.ImeMode = CType(resources.GetObject("picDataContainer.ImeMode"), System.Windows.Forms.ImeMode)
        Me.picDataContainer.Location = CType(resources.GetObject("picDataContainer.Location"), System.Drawing.Point)
        Me.picDataContainer.Name = "picDataContainer"
        Me.picDataContainer.RightToLeft = CType(resources.GetObject("picDataContainer.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.picDataContainer.Size = CType(resources.GetObject("picDataContainer.Size"), System.Drawing.Size)
        Me.picDataContainer.SizeMode = CType(resources.GetObject("picDataContainer.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.picDataContainer.TabIndex = CType(resources.GetObject("picDataContainer.TabIndex"), Integer)
        Me.picDataContainer.TabStop = False
        Me.picDataContainer.Text = resources.GetString("picDataContainer.Text")
        Me.picDataContainer.Visible = CType(resources.GetObject("picDataContainer.Visible"), Boolean)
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
        Me.lbBanner.Visible = CType(resources.GetObject("lbBanner.Visible"), Boolean)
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
        Me.cmdOK.Visible = CType(resources.GetObject("cmdOK.Visible"), Boolean)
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
        Me.cmdCancel.Visible = CType(resources.GetObject("cmdCancel.Visible"), Boolean)
        '
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        Me.ErrorProvider.Icon = CType(resources.GetObject("ErrorProvider.Icon"), System.Drawing.Icon)
        '
        'FormSelectColorScheme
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
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.grpTopIAttribute)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.picBanner)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimizeBox = False
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "FormSelectColorScheme"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.grpTopIAttribute.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
