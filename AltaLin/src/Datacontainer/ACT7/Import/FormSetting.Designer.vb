Namespace Datacontainer.ACT7.Import
Partial Class FormSetting
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripMapping As System.Windows.Forms.ToolStrip

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents TabPageMapping As System.Windows.Forms.TabPage
    Friend WithEvents PanelMapping As System.Windows.Forms.Panel
    Friend WithEvents SplitterSourceDestination As System.Windows.Forms.Splitter
    Friend WithEvents PanelSource As System.Windows.Forms.Panel
    Friend WithEvents ListBoxSource As System.Windows.Forms.ListBox
    Friend WithEvents GroupBoxContainerLink As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxDataContainerLink As System.Windows.Forms.ComboBox
    Friend WithEvents LabelDataContainerLink As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PictureBanner As System.Windows.Forms.PictureBox
    Friend WithEvents LabelBanner As System.Windows.Forms.Label
    Friend WithEvents LabelSource As System.Windows.Forms.Label
    Friend WithEvents PanelDestination As System.Windows.Forms.Panel
    Friend WithEvents ListBoxDestination As System.Windows.Forms.ListBox
    Friend WithEvents LabelDestination As System.Windows.Forms.Label
    Friend WithEvents SplitterDestinationMap As System.Windows.Forms.Splitter
    Friend WithEvents PanelMap As System.Windows.Forms.Panel
    Friend WithEvents ListBoxMap As System.Windows.Forms.ListBox
    Friend WithEvents LabelMap As System.Windows.Forms.Label
    Friend WithEvents GroupBoxMiscOptions As System.Windows.Forms.GroupBox
    Friend WithEvents LabelDestinationID As System.Windows.Forms.Label
    Friend WithEvents TextBoxDestinationID As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxIsTestMode As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDataOverwrites As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxEmptyOverwrites As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxUseOnlyQualifiedSourceData As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxUseOnlyQualifiedDestinationData As System.Windows.Forms.CheckBox
    Friend WithEvents LabelMergeOptions As System.Windows.Forms.Label
    Friend WithEvents LabelQualifiedData As System.Windows.Forms.Label
    Friend WithEvents CheckBoxCreateNewRecords As System.Windows.Forms.CheckBox
    Friend WithEvents LabelCreateNewRecords As System.Windows.Forms.Label
    Friend WithEvents ButtonNext As System.Windows.Forms.Button
    Friend WithEvents TabPageOptions As System.Windows.Forms.TabPage
    Friend WithEvents CheckBoxMergeCaseSensitive As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSetting))
        Me.PictureBanner = New System.Windows.Forms.PictureBox
        Me.LabelBanner = New System.Windows.Forms.Label
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.TabPageOptions = New System.Windows.Forms.TabPage
        Me.GroupBoxMiscOptions = New System.Windows.Forms.GroupBox
        Me.CheckBoxMergeCaseSensitive = New System.Windows.Forms.CheckBox
        Me.ButtonNext = New System.Windows.Forms.Button
        Me.LabelCreateNewRecords = New System.Windows.Forms.Label
        Me.CheckBoxCreateNewRecords = New System.Windows.Forms.CheckBox
        Me.LabelQualifiedData = New System.Windows.Forms.Label
        Me.LabelMergeOptions = New System.Windows.Forms.Label
        Me.CheckBoxUseOnlyQualifiedDestinationData = New System.Windows.Forms.CheckBox
        Me.CheckBoxUseOnlyQualifiedSourceData = New System.Windows.Forms.CheckBox
        Me.CheckBoxDataOverwrites = New System.Windows.Forms.CheckBox
        Me.CheckBoxEmptyOverwrites = New System.Windows.Forms.CheckBox
        Me.CheckBoxIsTestMode = New System.Windows.Forms.CheckBox
        Me.GroupBoxContainerLink = New System.Windows.Forms.GroupBox
        Me.LabelDestinationID = New System.Windows.Forms.Label
        Me.TextBoxDestinationID = New System.Windows.Forms.TextBox
        Me.LabelDataContainerLink = New System.Windows.Forms.Label
        Me.ComboBoxDataContainerLink = New System.Windows.Forms.ComboBox
        Me.TabPageMapping = New System.Windows.Forms.TabPage
        Me.PanelMapping = New System.Windows.Forms.Panel
        Me.PanelMap = New System.Windows.Forms.Panel
        Me.ListBoxMap = New System.Windows.Forms.ListBox
        Me.LabelMap = New System.Windows.Forms.Label
        Me.SplitterDestinationMap = New System.Windows.Forms.Splitter
        Me.PanelDestination = New System.Windows.Forms.Panel
        Me.ListBoxDestination = New System.Windows.Forms.ListBox
        Me.LabelDestination = New System.Windows.Forms.Label
        Me.SplitterSourceDestination = New System.Windows.Forms.Splitter
        Me.PanelSource = New System.Windows.Forms.Panel
        Me.ListBoxSource = New System.Windows.Forms.ListBox
        Me.LabelSource = New System.Windows.Forms.Label
        Me.ToolStripMapping = New System.Windows.Forms.ToolStrip
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        CType(Me.PictureBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl.SuspendLayout()
        Me.TabPageOptions.SuspendLayout()
        Me.GroupBoxMiscOptions.SuspendLayout()
        Me.GroupBoxContainerLink.SuspendLayout()
        Me.TabPageMapping.SuspendLayout()
        Me.PanelMapping.SuspendLayout()
        Me.PanelMap.SuspendLayout()
        Me.PanelDestination.SuspendLayout()
        Me.PanelSource.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBanner
        '
        resources.ApplyResources(Me.PictureBanner, "PictureBanner")
        Me.PictureBanner.Name = "PictureBanner"
        Me.PictureBanner.TabStop = False
        '
        'LabelBanner
        '
        resources.ApplyResources(Me.LabelBanner, "LabelBanner")
        Me.LabelBanner.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LabelBanner.Name = "LabelBanner"
        '
        'TabControl
        '
        resources.ApplyResources(Me.TabControl, "TabControl")
        Me.TabControl.Controls.Add(Me.TabPageOptions)
        Me.TabControl.Controls.Add(Me.TabPageMapping)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        '
        'TabPageOptions
        '
        Me.TabPageOptions.Controls.Add(Me.GroupBoxMiscOptions)
        Me.TabPageOptions.Controls.Add(Me.GroupBoxContainerLink)
        resources.ApplyResources(Me.TabPageOptions, "TabPageOptions")
        Me.TabPageOptions.Name = "TabPageOptions"
        '
        'GroupBoxMiscOptions
        '
        resources.ApplyResources(Me.GroupBoxMiscOptions, "GroupBoxMiscOptions")
        Me.GroupBoxMiscOptions.Controls.Add(Me.CheckBoxMergeCaseSensitive)
        Me.GroupBoxMiscOptions.Controls.Add(Me.ButtonNext)
        Me.GroupBoxMiscOptions.Controls.Add(Me.LabelCreateNewRecords)
        Me.GroupBoxMiscOptions.Controls.Add(Me.CheckBoxCreateNewRecords)
        Me.GroupBoxMiscOptions.Controls.Add(Me.LabelQualifiedData)
        Me.GroupBoxMiscOptions.Controls.Add(Me.LabelMergeOptions)
        Me.GroupBoxMiscOptions.Controls.Add(Me.CheckBoxUseOnlyQualifiedDestinationData)
        Me.GroupBoxMiscOptions.Controls.Add(Me.CheckBoxUseOnlyQualifiedSourceData)
        Me.GroupBoxMiscOptions.Controls.Add(Me.CheckBoxDataOverwrites)
        Me.GroupBoxMiscOptions.Controls.Add(Me.CheckBoxEmptyOverwrites)
        Me.GroupBoxMiscOptions.Controls.Add(Me.CheckBoxIsTestMode)
        Me.GroupBoxMiscOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxMiscOptions.Name = "GroupBoxMiscOptions"
        Me.GroupBoxMiscOptions.TabStop = False
        '
        'CheckBoxMergeCaseSensitive
        '
        resources.ApplyResources(Me.CheckBoxMergeCaseSensitive, "CheckBoxMergeCaseSensitive")
        Me.CheckBoxMergeCaseSensitive.Name = "CheckBoxMergeCaseSensitive"
        '
        'ButtonNext
        '
        resources.ApplyResources(Me.ButtonNext, "ButtonNext")
        Me.ButtonNext.Name = "ButtonNext"
        '
        'LabelCreateNewRecords
        '
        Me.LabelCreateNewRecords.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.LabelCreateNewRecords, "LabelCreateNewRecords")
        Me.LabelCreateNewRecords.Name = "LabelCreateNewRecords"
        '
        'CheckBoxCreateNewRecords
        '
        resources.ApplyResources(Me.CheckBoxCreateNewRecords, "CheckBoxCreateNewRecords")
        Me.CheckBoxCreateNewRecords.Name = "CheckBoxCreateNewRecords"
        '
        'LabelQualifiedData
        '
        Me.LabelQualifiedData.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.LabelQualifiedData, "LabelQualifiedData")
        Me.LabelQualifiedData.Name = "LabelQualifiedData"
        '
        'LabelMergeOptions
        '
        Me.LabelMergeOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.LabelMergeOptions, "LabelMergeOptions")
        Me.LabelMergeOptions.Name = "LabelMergeOptions"
        '
        'CheckBoxUseOnlyQualifiedDestinationData
        '
        resources.ApplyResources(Me.CheckBoxUseOnlyQualifiedDestinationData, "CheckBoxUseOnlyQualifiedDestinationData")
        Me.CheckBoxUseOnlyQualifiedDestinationData.Name = "CheckBoxUseOnlyQualifiedDestinationData"
        '
        'CheckBoxUseOnlyQualifiedSourceData
        '
        resources.ApplyResources(Me.CheckBoxUseOnlyQualifiedSourceData, "CheckBoxUseOnlyQualifiedSourceData")
        Me.CheckBoxUseOnlyQualifiedSourceData.Name = "CheckBoxUseOnlyQualifiedSourceData"
        '
        'CheckBoxDataOverwrites
        '
        resources.ApplyResources(Me.CheckBoxDataOverwrites, "CheckBoxDataOverwrites")
        Me.CheckBoxDataOverwrites.Name = "CheckBoxDataOverwrites"
        '
        'CheckBoxEmptyOverwrites
        '
        resources.ApplyResources(Me.CheckBoxEmptyOverwrites, "CheckBoxEmptyOverwrites")
        Me.CheckBoxEmptyOverwrites.Name = "CheckBoxEmptyOverwrites"
        '
        'CheckBoxIsTestMode
        '
        resources.ApplyResources(Me.CheckBoxIsTestMode, "CheckBoxIsTestMode")
        Me.CheckBoxIsTestMode.Name = "CheckBoxIsTestMode"
        '
        'GroupBoxContainerLink
        '
        resources.ApplyResources(Me.GroupBoxContainerLink, "GroupBoxContainerLink")
        Me.GroupBoxContainerLink.Controls.Add(Me.LabelDestinationID)
        Me.GroupBoxContainerLink.Controls.Add(Me.TextBoxDestinationID)
        Me.GroupBoxContainerLink.Controls.Add(Me.LabelDataContainerLink)
        Me.GroupBoxContainerLink.Controls.Add(Me.ComboBoxDataContainerLink)
        Me.GroupBoxContainerLink.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxContainerLink.Name = "GroupBoxContainerLink"
        Me.GroupBoxContainerLink.TabStop = False
        '
        'LabelDestinationID
        '
        Me.LabelDestinationID.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.LabelDestinationID, "LabelDestinationID")
        Me.LabelDestinationID.Name = "LabelDestinationID"
        '
        'TextBoxDestinationID
        '
        resources.ApplyResources(Me.TextBoxDestinationID, "TextBoxDestinationID")
        Me.TextBoxDestinationID.Name = "TextBoxDestinationID"
        '
        'LabelDataContainerLink
        '
        Me.LabelDataContainerLink.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.LabelDataContainerLink, "LabelDataContainerLink")
        Me.LabelDataContainerLink.Name = "LabelDataContainerLink"
        '
        'ComboBoxDataContainerLink
        '
        resources.ApplyResources(Me.ComboBoxDataContainerLink, "ComboBoxDataContainerLink")
        Me.ComboBoxDataContainerLink.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDataContainerLink.Name = "ComboBoxDataContainerLink"
        '
        'TabPageMapping
        '
        Me.TabPageMapping.Controls.Add(Me.PanelMapping)
        Me.TabPageMapping.Controls.Add(Me.ToolStripMapping)
        resources.ApplyResources(Me.TabPageMapping, "TabPageMapping")
        Me.TabPageMapping.Name = "TabPageMapping"
        '
        'PanelMapping
        '
        Me.PanelMapping.Controls.Add(Me.PanelMap)
        Me.PanelMapping.Controls.Add(Me.SplitterDestinationMap)
        Me.PanelMapping.Controls.Add(Me.PanelDestination)
        Me.PanelMapping.Controls.Add(Me.SplitterSourceDestination)
        Me.PanelMapping.Controls.Add(Me.PanelSource)
        resources.ApplyResources(Me.PanelMapping, "PanelMapping")
        Me.PanelMapping.Name = "PanelMapping"
        '
        'PanelMap
        '
        Me.PanelMap.Controls.Add(Me.ListBoxMap)
        Me.PanelMap.Controls.Add(Me.LabelMap)
        resources.ApplyResources(Me.PanelMap, "PanelMap")
        Me.PanelMap.Name = "PanelMap"
        '
        'ListBoxMap
        '
        resources.ApplyResources(Me.ListBoxMap, "ListBoxMap")
        Me.ListBoxMap.Name = "ListBoxMap"
        '
        'LabelMap
        '
        Me.LabelMap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LabelMap, "LabelMap")
        Me.LabelMap.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LabelMap.Name = "LabelMap"
        '
        'SplitterDestinationMap
        '
        Me.SplitterDestinationMap.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.SplitterDestinationMap, "SplitterDestinationMap")
        Me.SplitterDestinationMap.Name = "SplitterDestinationMap"
        Me.SplitterDestinationMap.TabStop = False
        '
        'PanelDestination
        '
        Me.PanelDestination.Controls.Add(Me.ListBoxDestination)
        Me.PanelDestination.Controls.Add(Me.LabelDestination)
        resources.ApplyResources(Me.PanelDestination, "PanelDestination")
        Me.PanelDestination.Name = "PanelDestination"
        '
        'ListBoxDestination
        '
        resources.ApplyResources(Me.ListBoxDestination, "ListBoxDestination")
        Me.ListBoxDestination.Name = "ListBoxDestination"
        '
        'LabelDestination
        '
        Me.LabelDestination.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LabelDestination, "LabelDestination")
        Me.LabelDestination.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LabelDestination.Name = "LabelDestination"
        '
        'SplitterSourceDestination
        '
        Me.SplitterSourceDestination.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.SplitterSourceDestination, "SplitterSourceDestination")
        Me.SplitterSourceDestination.Name = "SplitterSourceDestination"
        Me.SplitterSourceDestination.TabStop = False
        '
        'PanelSource
        '
        Me.PanelSource.Controls.Add(Me.ListBoxSource)
        Me.PanelSource.Controls.Add(Me.LabelSource)
        resources.ApplyResources(Me.PanelSource, "PanelSource")
        Me.PanelSource.Name = "PanelSource"
        '
        'ListBoxSource
        '
        resources.ApplyResources(Me.ListBoxSource, "ListBoxSource")
        Me.ListBoxSource.Name = "ListBoxSource"
        '
        'LabelSource
        '
        Me.LabelSource.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LabelSource, "LabelSource")
        Me.LabelSource.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LabelSource.Name = "LabelSource"
        '
        'ToolStripMapping
        '
        Me.ToolStripMapping.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMapping.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.ToolStripMapping, "ToolStripMapping")
        Me.ToolStripMapping.Name = "ToolStripMapping"
        '
        'ButtonOK
        '
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Name = "ButtonOK"
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        '
        'OpenFileDialog
        '
        resources.ApplyResources(Me.OpenFileDialog, "OpenFileDialog")
        '
        'SaveFileDialog
        '
        resources.ApplyResources(Me.SaveFileDialog, "SaveFileDialog")
        '
        'StatusStrip
        '
        resources.ApplyResources(Me.StatusStrip, "StatusStrip")
        Me.StatusStrip.Name = "StatusStrip"
        '
        'FormSetting
        '
        Me.AcceptButton = Me.ButtonOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.ButtonCancel
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.PictureBanner)
        Me.Controls.Add(Me.LabelBanner)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSetting"
        Me.ShowInTaskbar = False
        CType(Me.PictureBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl.ResumeLayout(False)
        Me.TabPageOptions.ResumeLayout(False)
        Me.GroupBoxMiscOptions.ResumeLayout(False)
        Me.GroupBoxContainerLink.ResumeLayout(False)
        Me.GroupBoxContainerLink.PerformLayout()
        Me.TabPageMapping.ResumeLayout(False)
        Me.TabPageMapping.PerformLayout()
        Me.PanelMapping.ResumeLayout(False)
        Me.PanelMap.ResumeLayout(False)
        Me.PanelDestination.ResumeLayout(False)
        Me.PanelSource.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace
