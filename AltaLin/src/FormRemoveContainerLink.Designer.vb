Partial Class FormRemoveContainerLink
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents clmAttributeTop As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmAttributeBottom As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents ilIcons As System.Windows.Forms.ImageList
    Friend WithEvents lvLinkList As System.Windows.Forms.ListView
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormRemoveContainerLink))
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.lbBanner = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lvLinkList = New System.Windows.Forms.ListView
        Me.clmAttributeTop = New System.Windows.Forms.ColumnHeader
        Me.clmAttributeBottom = New System.Windows.Forms.ColumnHeader
        Me.ilIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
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
        Me.picBanner.Font = CType(resources.GetObject("picBanner.Font"), System.Drawing.Font)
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
        Me.lbBanner.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbBanner.Font = CType(resources.GetObject("lbBanner.Font"), System.Drawing.Font)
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
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = resources.GetString("GroupBox1.AccessibleDescription")
        Me.GroupBox1.AccessibleName = resources.GetString("GroupBox1.AccessibleName")
        Me.GroupBox1.Anchor = CType(resources.GetObject("GroupBox1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackgroundImage = CType(resources.GetObject("GroupBox1.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox1.Controls.Add(Me.lvLinkList)
        Me.GroupBox1.Dock = CType(resources.GetObject("GroupBox1.Dock"), System.Windows.Forms.DockStyle)
        Me.GroupBox1.Enabled = CType(resources.GetObject("GroupBox1.Enabled"), Boolean)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Font = CType(resources.GetObject("GroupBox1.Font"), System.Drawing.Font)
        Me.GroupBox1.ImeMode = CType(resources.GetObject("GroupBox1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GroupBox1.Location = CType(resources.GetObject("GroupBox1.Location"), System.Drawing.Point)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = CType(resources.GetObject("GroupBox1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GroupBox1.Size = CType(resources.GetObject("GroupBox1.Size"), System.Drawing.Size)
        Me.GroupBox1.TabIndex = CType(resources.GetObject("GroupBox1.TabIndex"), Integer)
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = resources.GetString("GroupBox1.Text")
        Me.GroupBox1.Visible = CType(resources.GetObject("GroupBox1.Visible"), Boolean)
        '
        'lvLinkList
        '
        Me.lvLinkList.AccessibleDescription = resources.GetString("lvLinkList.AccessibleDescription")
        Me.lvLinkList.AccessibleName = resources.GetString("lvLinkList.AccessibleName")
        Me.lvLinkList.Alignment = CType(resources.GetObject("lvLinkList.Alignment"), System.Windows.Forms.ListViewAlignment)
        Me.lvLinkList.Anchor = CType(resources.GetObject("lvLinkList.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lvLinkList.BackgroundImage = CType(resources.GetObject("lvLinkList.BackgroundImage"), System.Drawing.Image)
        Me.lvLinkList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmAttributeTop, Me.clmAttributeBottom})
        Me.lvLinkList.Dock = CType(resources.GetObject("lvLinkList.Dock"), System.Windows.Forms.DockStyle)
        Me.lvLinkList.Enabled = CType(resources.GetObject("lvLinkList.Enabled"), Boolean)
        Me.lvLinkList.Font = CType(resources.GetObject("lvLinkList.Font"), System.Drawing.Font)
        Me.lvLinkList.FullRowSelect = True
        Me.lvLinkList.ImeMode = CType(resources.GetObject("lvLinkList.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lvLinkList.LabelWrap = CType(resources.GetObject("lvLinkList.LabelWrap"), Boolean)
        Me.lvLinkList.Location = CType(resources.GetObject("lvLinkList.Location"), System.Drawing.Point)
        Me.lvLinkList.Name = "lvLinkList"
        Me.lvLinkList.RightToLeft = CType(resources.GetObject("lvLinkList.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lvLinkList.Size = CType(resources.GetObject("lvLinkList.Size"), System.Drawing.Size)
        Me.lvLinkList.SmallImageList = Me.ilIcons
        Me.lvLinkList.TabIndex = CType(resources.GetObject("lvLinkList.TabIndex"), Integer)
        Me.lvLinkList.Text = resources.GetString("lvLinkList.Text")
        Me.lvLinkList.View = System.Windows.Forms.View.Details
        Me.lvLinkList.Visible = CType(resources.GetObject("lvLinkList.Visible"), Boolean)
        '
        'clmAttributeTop
        '
        Me.clmAttributeTop.Text = resources.GetString("clmAttributeTop.Text")
        Me.clmAttributeTop.TextAlign = CType(resources.GetObject("clmAttributeTop.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.clmAttributeTop.Width = CType(resources.GetObject("clmAttributeTop.Width"), Integer)
        '
        'clmAttributeBottom
        '
        Me.clmAttributeBottom.Text = resources.GetString("clmAttributeBottom.Text")
        Me.clmAttributeBottom.TextAlign = CType(resources.GetObject("clmAttributeBottom.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.clmAttributeBottom.Width = CType(resources.GetObject("clmAttributeBottom.Width"), Integer)
        '
        'ilIcons
        '
        Me.ilIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ilIcons.ImageSize = CType(resources.GetObject("ilIcons.ImageSize"), System.Drawing.Size)
        Me.ilIcons.ImageStream = CType(resources.GetObject("ilIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(212, Byte), CType(208, Byte), CType(200, Byte))
        '
        'cmdRemove
        '
        Me.cmdRemove.AccessibleDescription = resources.GetString("cmdRemove.AccessibleDescription")
        Me.cmdRemove.AccessibleName = resources.GetString("cmdRemove.AccessibleName")
        Me.cmdRemove.Anchor = CType(resources.GetObject("cmdRemove.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.cmdRemove.BackgroundImage = CType(resources.GetObject("cmdRemove.BackgroundImage"), System.Drawing.Image)
        Me.cmdRemove.CausesValidation = False
        Me.cmdRemove.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdRemove.Dock = CType(resources.GetObject("cmdRemove.Dock"), System.Windows.Forms.DockStyle)
        Me.cmdRemove.Enabled = CType(resources.GetObject("cmdRemove.Enabled"), Boolean)
        Me.cmdRemove.FlatStyle = CType(resources.GetObject("cmdRemove.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdRemove.Font = CType(resources.GetObject("cmdRemove.Font"), System.Drawing.Font)
        Me.cmdRemove.Image = CType(resources.GetObject("cmdRemove.Image"), System.Drawing.Image)
        Me.cmdRemove.ImageAlign = CType(resources.GetObject("cmdRemove.ImageAlign"), System.Drawing.ContentAlignment)
        Me.cmdRemove.ImageIndex = CType(resources.GetObject("cmdRemove.ImageIndex"), Integer)
        Me.cmdRemove.ImeMode = CType(resources.GetObject("cmdRemove.ImeMode"), System.Windows.Forms.ImeMode)
        Me.cmdRemove.Location = CType(resources.GetObject("cmdRemove.Location"), System.Drawing.Point)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.RightToLeft = CType(resources.GetObject("cmdRemove.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.cmdRemove.Size = CType(resources.GetObject("cmdRemove.Size"), System.Drawing.Size)
        Me.cmdRemove.TabIndex = CType(resources.GetObject("cmdRemove.TabIndex"), Integer)
        Me.cmdRemove.Text = resources.GetString("cmdRemove.Text")
        Me.cmdRemove.TextAlign = CType(resources.GetObject("cmdRemove.TextAlign"), System.Drawing.ContentAlignment)
        Me.cmdRemove.Visible = CType(resources.GetObject("cmdRemove.Visible"), Boolean)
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
        Me.cmdCancel.FlatStyle = CType(resources.GetObject("cmdCancel.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.cmdCancel.Font = CType(resources.GetObject("cmdCancel.Font"), System.Drawing.Font)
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
        'FormRemoveContainerLink
        '
        Me.AcceptButton = Me.cmdRemove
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
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "FormRemoveContainerLink"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
