Namespace Datacontainer
Partial Class FormAddDataContainer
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents optOLEDBData As System.Windows.Forms.RadioButton
    Friend WithEvents grpDataType As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents ilIcons As System.Windows.Forms.ImageList
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents lvMainDataTypes As System.Windows.Forms.ListView
    Friend WithEvents clmDescription As System.Windows.Forms.ColumnHeader

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormAddDataContainer))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider
        Me.grpDataType = New System.Windows.Forms.GroupBox
        Me.lvMainDataTypes = New System.Windows.Forms.ListView
        Me.clmDescription = New System.Windows.Forms.ColumnHeader
        Me.ilIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.optOLEDBData = New System.Windows.Forms.RadioButton
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.lbBanner = New System.Windows.Forms.Label
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.grpDataType.SuspendLayout()
        Me.SuspendLayout()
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
        'grpDataType
        '
        Me.grpDataType.AccessibleDescription = resources.GetString("grpDataType.AccessibleDescription")
        Me.grpDataType.AccessibleName = resources.GetString("grpDataType.AccessibleName")
        Me.grpDataType.Anchor = CType(resources.GetObject("grpDataType.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.grpDataType.BackgroundImage = CType(resources.GetObject("grpDataType.BackgroundImage"), System.Drawing.Image)
        Me.grpDataType.Controls.Add(Me.lvMainDataTypes)
        Me.grpDataType.Controls.Add(Me.optOLEDBData)
        Me.grpDataType.Dock = CType(resources.GetObject("grpDataType.Dock"), System.Windows.Forms.DockStyle)
        Me.grpDataType.Enabled = CType(resources.GetObject("grpDataType.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.grpDataType, resources.GetString("grpDataType.Error"))
        Me.grpDataType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDataType.Font = CType(resources.GetObject("grpDataType.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.grpDataType, CType(resources.GetObject("grpDataType.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.grpDataType, CType(resources.GetObject("grpDataType.IconPadding"), Integer))
        Me.grpDataType.ImeMode = CType(resources.GetObject("grpDataType.ImeMode"), System.Windows.Forms.ImeMode)
        Me.grpDataType.Location = CType(resources.GetObject("grpDataType.Location"), System.Drawing.Point)
        Me.grpDataType.Name = "grpDataType"
        Me.grpDataType.RightToLeft = CType(resources.GetObject("grpDataType.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.grpDataType.Size = CType(resources.GetObject("grpDataType.Size"), System.Drawing.Size)
        Me.grpDataType.TabIndex = CType(resources.GetObject("grpDataType.TabIndex"), Integer)
        Me.grpDataType.TabStop = False
        Me.grpDataType.Text = resources.GetString("grpDataType.Text")
        Me.grpDataType.Visible = CType(resources.GetObject("grpDataType.Visible"), Boolean)
        '
        'lvMainDataTypes
        '
        Me.lvMainDataTypes.AccessibleDescription = resources.GetString("lvMainDataTypes.AccessibleDescription")
        Me.lvMainDataTypes.AccessibleName = resources.GetString("lvMainDataTypes.AccessibleName")
        Me.lvMainDataTypes.Alignment = CType(resources.GetObject("lvMainDataTypes.Alignment"), System.Windows.Forms.ListViewAlignment)
        Me.lvMainDataTypes.Anchor = CType(resources.GetObject("lvMainDataTypes.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.lvMainDataTypes.BackgroundImage = CType(resources.GetObject("lvMainDataTypes.BackgroundImage"), System.Drawing.Image)
        Me.lvMainDataTypes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmDescription})
        Me.lvMainDataTypes.Dock = CType(resources.GetObject("lvMainDataTypes.Dock"), System.Windows.Forms.DockStyle)
        Me.lvMainDataTypes.Enabled = CType(resources.GetObject("lvMainDataTypes.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.lvMainDataTypes, resources.GetString("lvMainDataTypes.Error"))
        Me.lvMainDataTypes.Font = CType(resources.GetObject("lvMainDataTypes.Font"), System.Drawing.Font)
        Me.lvMainDataTypes.FullRowSelect = True
        Me.lvMainDataTypes.HideSelection = False
        Me.ErrorProvider.SetIconAlignment(Me.lvMainDataTypes, CType(resources.GetObject("lvMainDataTypes.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.lvMainDataTypes, CType(resources.GetObject("lvMainDataTypes.IconPadding"), Integer))
        Me.lvMainDataTypes.ImeMode = CType(resources.GetObject("lvMainDataTypes.ImeMode"), System.Windows.Forms.ImeMode)
        Me.lvMainDataTypes.LabelWrap = CType(resources.GetObject("lvMainDataTypes.LabelWrap"), Boolean)
        Me.lvMainDataTypes.Location = CType(resources.GetObject("lvMainDataTypes.Location"), System.Drawing.Point)
        Me.lvMainDataTypes.MultiSelect = False
        Me.lvMainDataTypes.Name = "lvMainDataTypes"
        Me.lvMainDataTypes.RightToLeft = CType(resources.GetObject("lvMainDataTypes.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.lvMainDataTypes.Size = CType(resources.GetObject("lvMainDataTypes.Size"), System.Drawing.Size)
        Me.lvMainDataTypes.SmallImageList = Me.ilIcons
        Me.lvMainDataTypes.TabIndex = CType(resources.GetObject("lvMainDataTypes.TabIndex"), Integer)
        Me.lvMainDataTypes.Text = resources.GetString("lvMainDataTypes.Text")
        Me.lvMainDataTypes.View = System.Windows.Forms.View.Details
        Me.lvMainDataTypes.Visible = CType(resources.GetObject("lvMainDataTypes.Visible"), Boolean)
        '
        'clmDescription
        '
        Me.clmDescription.Text = resources.GetString("clmDescription.Text")
        Me.clmDescription.TextAlign = CType(resources.GetObject("clmDescription.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.clmDescription.Width = CType(resources.GetObject("clmDescription.Width"), Integer)
        '
        'ilIcons
        '
        Me.ilIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ilIcons.ImageSize = CType(resources.GetObject("ilIcons.ImageSize"), System.Drawing.Size)
        Me.ilIcons.ImageStream = CType(resources.GetObject("ilIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        '
        'optOLEDBData
        '
        Me.optOLEDBData.AccessibleDescription = resources.GetString("optOLEDBData.AccessibleDescription")
        Me.optOLEDBData.AccessibleName = resources.GetString("optOLEDBData.AccessibleName")
        Me.optOLEDBData.Anchor = CType(resources.GetObject("optOLEDBData.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.optOLEDBData.Appearance = CType(resources.GetObject("optOLEDBData.Appearance"), System.Windows.Forms.Appearance)
        Me.optOLEDBData.BackgroundImage = CType(resources.GetObject("optOLEDBData.BackgroundImage"), System.Drawing.Image)
        Me.optOLEDBData.CheckAlign = CType(resources.GetObject("optOLEDBData.CheckAlign"), System.Drawing.ContentAlignment)
        Me.optOLEDBData.Dock = CType(resources.GetObject("optOLEDBData.Dock"), System.Windows.Forms.DockStyle)
        Me.optOLEDBData.Enabled = CType(resources.GetObject("optOLEDBData.Enabled"), Boolean)
        Me.ErrorProvider.SetError(Me.optOLEDBData, resources.GetString("optOLEDBData.Error"))
        Me.optOLEDBData.FlatStyle = CType(resources.GetObject("optOLEDBData.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.optOLEDBData.Font = CType(resources.GetObject("optOLEDBData.Font"), System.Drawing.Font)
        Me.ErrorProvider.SetIconAlignment(Me.optOLEDBData, CType(resources.GetObject("optOLEDBData.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider.SetIconPadding(Me.optOLEDBData, CType(resources.GetObject("optOLEDBData.IconPadding"), Integer))
        Me.optOLEDBData.Image = CType(resources.GetObject("optOLEDBData.Image"), System.Drawing.Image)
        Me.optOLEDBData.ImageAlign = CType(resources.GetObject("optOLEDBData.ImageAlign"), System.Drawing.ContentAlignment)
        Me.optOLEDBData.ImageIndex = CType(resources.GetObject("optOLEDBData.ImageIndex"), Integer)
        Me.optOLEDBData.ImeMode = CType(resources.GetObject("optOLEDBData.ImeMode"), System.Windows.Forms.ImeMode)
        Me.optOLEDBData.Location = CType(resources.GetObject("optOLEDBData.Location"), System.Drawing.Point)
        Me.optOLEDBData.Name = "optOLEDBData"
        Me.optOLEDBData.RightToLeft = CType(resources.GetObject("optOLEDBData.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.optOLEDBData.Size = CType(resources.GetObject("optOLEDBData.Size"), System.Drawing.Size)
        Me.optOLEDBData.TabIndex = CType(resources.GetObject("optOLEDBData.TabIndex"), Integer)
        Me.optOLEDBData.Text = resources.GetString("optOLEDBData.Text")
        Me.optOLEDBData.TextAlign = CType(resources.GetObject("optOLEDBData.TextAlign"), System.Drawing.ContentAlignment)
        Me.optOLEDBData.Visible = CType(resources.GetObject("optOLEDBData.Visible"), Boolean)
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
        Me.cmdAdd.Visible = CType(resources.GetObject("cmdAdd.Visible"), Boolean)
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
        'FormAddDataContainer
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
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.grpDataType)
        Me.Controls.Add(Me.cmdCancel)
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
        Me.Name = "FormAddDataContainer"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ShowInTaskbar = False
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.grpDataType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
