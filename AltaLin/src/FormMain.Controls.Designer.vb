Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.plStatus = New System.Windows.Forms.StatusBarPanel
        Me.plSQLStatus = New System.Windows.Forms.StatusBarPanel
        Me.PanelInfoZoomBottom = New System.Windows.Forms.Panel
        Me.IZBottom = New AxAxTable.AxCtrl
        Me.PanelIZBottomHeader = New System.Windows.Forms.Panel
        Me.InfoIZBottom = New System.Windows.Forms.Label
        Me.ToolStripIZBottom = New System.Windows.Forms.ToolStrip
        Me.TitleIZBottom = New System.Windows.Forms.Label
        Me.ilTreeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelInfoZoomTop = New System.Windows.Forms.Panel
        Me.IZTop = New AxAxTable.AxCtrl
        Me.PanelIZTopHeader = New System.Windows.Forms.Panel
        Me.InfoIZTop = New System.Windows.Forms.Label
        Me.ToolStripIZTop = New System.Windows.Forms.ToolStrip
        Me.TitleIZTop = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.PanelProject = New System.Windows.Forms.Panel
        Me.PanelProjectBottom = New System.Windows.Forms.Panel
        Me.lvProperties = New System.Windows.Forms.ListView
        Me.clmPropertyName = New System.Windows.Forms.ColumnHeader
        Me.clmPropertyValue = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuProperty = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenuItemCopyPropertyValue = New System.Windows.Forms.ToolStripMenuItem
        Me.ilListIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.TitleProperties = New System.Windows.Forms.Label
        Me.SplitterProject = New System.Windows.Forms.Splitter
        Me.PanelProjectTop = New System.Windows.Forms.Panel
        Me.tvProject = New System.Windows.Forms.TreeView
        Me.ContextMenuProject = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMenuItemShowDataContainerAtTop = New System.Windows.Forms.ToolStripMenuItem
        Me.CMenuItemShowDatacontainerAtBottom = New System.Windows.Forms.ToolStripMenuItem
        Me.Separator01 = New System.Windows.Forms.ToolStripSeparator
        Me.CMenuItemMoveDataContainerUp = New System.Windows.Forms.ToolStripMenuItem
        Me.CMenuItemMoveDataContainerDown = New System.Windows.Forms.ToolStripMenuItem
        Me.TitleProject = New System.Windows.Forms.Label
        Me.PanelInfoZoom = New System.Windows.Forms.Panel
        Me.SplitterInfoZoom = New System.Windows.Forms.Splitter
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip
        Me.SplitterMain = New System.Windows.Forms.Splitter
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.MenuItemFile = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemNewProject = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemOpenProject = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemSaveProject = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemSaveProjectCopyAs = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemFileSep01 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItemAddDataContainer = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemRemoveDataContainer = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemFileSep02 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItemExitProgramm = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemResetToolbars = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemData = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemShowDataAtTop = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemShowDataAtBottom = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemDataSep01 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItemSelectColorScheme = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemEditDataSource = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemShowInfoAboutAltaLinVersions = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItemShowInfoAboutProgramm = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.plSQLStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInfoZoomBottom.SuspendLayout()
        CType(Me.IZBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelIZBottomHeader.SuspendLayout()
        Me.PanelInfoZoomTop.SuspendLayout()
        CType(Me.IZTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelIZTopHeader.SuspendLayout()
        Me.PanelProject.SuspendLayout()
        Me.PanelProjectBottom.SuspendLayout()
        Me.ContextMenuProperty.SuspendLayout()
        Me.PanelProjectTop.SuspendLayout()
        Me.ContextMenuProject.SuspendLayout()
        Me.PanelInfoZoom.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusBar
        '
        resources.ApplyResources(Me.StatusBar, "StatusBar")
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.plStatus, Me.plSQLStatus})
        Me.StatusBar.ShowPanels = True
        '
        'plStatus
        '
        Me.plStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        resources.ApplyResources(Me.plStatus, "plStatus")
        '
        'plSQLStatus
        '
        resources.ApplyResources(Me.plSQLStatus, "plSQLStatus")
        '
        'PanelInfoZoomBottom
        '
        Me.PanelInfoZoomBottom.Controls.Add(Me.IZBottom)
        Me.PanelInfoZoomBottom.Controls.Add(Me.PanelIZBottomHeader)
        resources.ApplyResources(Me.PanelInfoZoomBottom, "PanelInfoZoomBottom")
        Me.PanelInfoZoomBottom.Name = "PanelInfoZoomBottom"
        '
        'IZBottom
        '
        resources.ApplyResources(Me.IZBottom, "IZBottom")
        Me.IZBottom.Name = "IZBottom"
        Me.IZBottom.OcxState = CType(resources.GetObject("IZBottom.OcxState"), System.Windows.Forms.AxHost.State)
        Me.IZBottom.Text = Nothing
        '
        'PanelIZBottomHeader
        '
        Me.PanelIZBottomHeader.Controls.Add(Me.InfoIZBottom)
        Me.PanelIZBottomHeader.Controls.Add(Me.ToolStripIZBottom)
        Me.PanelIZBottomHeader.Controls.Add(Me.TitleIZBottom)
        resources.ApplyResources(Me.PanelIZBottomHeader, "PanelIZBottomHeader")
        Me.PanelIZBottomHeader.Name = "PanelIZBottomHeader"
        '
        'InfoIZBottom
        '
        resources.ApplyResources(Me.InfoIZBottom, "InfoIZBottom")
        Me.InfoIZBottom.BackColor = System.Drawing.SystemColors.ControlDark
        Me.InfoIZBottom.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.InfoIZBottom.Name = "InfoIZBottom"
        '
        'ToolStripIZBottom
        '
        resources.ApplyResources(Me.ToolStripIZBottom, "ToolStripIZBottom")
        Me.ToolStripIZBottom.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripIZBottom.Name = "ToolStripIZBottom"
        '
        'TitleIZBottom
        '
        Me.TitleIZBottom.BackColor = System.Drawing.SystemColors.ControlDark
        Me.TitleIZBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.TitleIZBottom, "TitleIZBottom")
        Me.TitleIZBottom.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.TitleIZBottom.ImageList = Me.ilTreeIcons
        Me.TitleIZBottom.Name = "TitleIZBottom"
        '
        'ilTreeIcons
        '
        Me.ilTreeIcons.ImageStream = CType(resources.GetObject("ilTreeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilTreeIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ilTreeIcons.Images.SetKeyName(0, "1000_Project.png")
        Me.ilTreeIcons.Images.SetKeyName(1, "1001_Project_AddData.png")
        Me.ilTreeIcons.Images.SetKeyName(2, "1002_Project_New.png")
        Me.ilTreeIcons.Images.SetKeyName(3, "1100_ACT.png")
        Me.ilTreeIcons.Images.SetKeyName(4, "1200_ACT_Contact.png")
        Me.ilTreeIcons.Images.SetKeyName(5, "1201_ACT_Contact_Data.png")
        Me.ilTreeIcons.Images.SetKeyName(6, "1202_ACT_Contact_History.png")
        Me.ilTreeIcons.Images.SetKeyName(7, "1203_ACT_Contact_Note.png")
        Me.ilTreeIcons.Images.SetKeyName(8, "1204_ACT_Contact_Activity.png")
        Me.ilTreeIcons.Images.SetKeyName(9, "1205_ACT_Contact_Opportunity.png")
        Me.ilTreeIcons.Images.SetKeyName(10, "1206_ACT_Contact_Accessor.png")
        Me.ilTreeIcons.Images.SetKeyName(11, "1300_ACT_Company.png")
        Me.ilTreeIcons.Images.SetKeyName(12, "1301_ACT_Company_Data.png")
        Me.ilTreeIcons.Images.SetKeyName(13, "1302_ACT_Company_History.png")
        Me.ilTreeIcons.Images.SetKeyName(14, "1303_ACT_Company_Note.png")
        Me.ilTreeIcons.Images.SetKeyName(15, "1304_ACT_Company_Activity.png")
        Me.ilTreeIcons.Images.SetKeyName(16, "1305_ACT_Company_Opportunity.png")
        Me.ilTreeIcons.Images.SetKeyName(17, "1306_ACT_Company_Accessor.png")
        Me.ilTreeIcons.Images.SetKeyName(18, "1400_ACT_Group.png")
        Me.ilTreeIcons.Images.SetKeyName(19, "1401_ACT_Group_Data.png")
        Me.ilTreeIcons.Images.SetKeyName(20, "1402_ACT_Group_History.png")
        Me.ilTreeIcons.Images.SetKeyName(21, "1403_ACT_Group_Note.png")
        Me.ilTreeIcons.Images.SetKeyName(22, "1405_ACT_Group_Activity.png")
        Me.ilTreeIcons.Images.SetKeyName(23, "1405_ACT_Group_Opportunity.png")
        Me.ilTreeIcons.Images.SetKeyName(24, "1406_ACT_Group_Accessor.png")
        Me.ilTreeIcons.Images.SetKeyName(25, "1450_ACT_Opportunity.png")
        Me.ilTreeIcons.Images.SetKeyName(26, "1451_ACT_Opportunity_Data.png")
        Me.ilTreeIcons.Images.SetKeyName(27, "1452_ACT_Opportunity_History.png")
        Me.ilTreeIcons.Images.SetKeyName(28, "1453_ACT_Opportunity_Activity.png")
        Me.ilTreeIcons.Images.SetKeyName(29, "1453_ACT_Opportunity_Note.png")
        Me.ilTreeIcons.Images.SetKeyName(30, "1456_ACT_Opportunity_Accessor.png")
        Me.ilTreeIcons.Images.SetKeyName(31, "1500_OLEDB.png")
        Me.ilTreeIcons.Images.SetKeyName(32, "2600-AdressPLUS_SQL.png")
        Me.ilTreeIcons.Images.SetKeyName(33, "2601-AdressPLUS_Access.png")
        Me.ilTreeIcons.Images.SetKeyName(34, "2700-AP-Address.png")
        Me.ilTreeIcons.Images.SetKeyName(35, "2701-AP-Contact.png")
        Me.ilTreeIcons.Images.SetKeyName(36, "2702-AP-Keyword.png")
        Me.ilTreeIcons.Images.SetKeyName(37, "2703-AP-Additional.png")
        Me.ilTreeIcons.Images.SetKeyName(38, "2800-AP-LookupAddresses.png")
        Me.ilTreeIcons.Images.SetKeyName(39, "2900-RegExpScanner.png")
        '
        'PanelInfoZoomTop
        '
        Me.PanelInfoZoomTop.Controls.Add(Me.IZTop)
        Me.PanelInfoZoomTop.Controls.Add(Me.PanelIZTopHeader)
        resources.ApplyResources(Me.PanelInfoZoomTop, "PanelInfoZoomTop")
        Me.PanelInfoZoomTop.Name = "PanelInfoZoomTop"
        '
        'IZTop
        '
        resources.ApplyResources(Me.IZTop, "IZTop")
        Me.IZTop.Name = "IZTop"
        Me.IZTop.OcxState = CType(resources.GetObject("IZTop.OcxState"), System.Windows.Forms.AxHost.State)
        Me.IZTop.Text = Nothing
        '
        'PanelIZTopHeader
        '
        Me.PanelIZTopHeader.Controls.Add(Me.InfoIZTop)
        Me.PanelIZTopHeader.Controls.Add(Me.ToolStripIZTop)
        Me.PanelIZTopHeader.Controls.Add(Me.TitleIZTop)
        resources.ApplyResources(Me.PanelIZTopHeader, "PanelIZTopHeader")
        Me.PanelIZTopHeader.Name = "PanelIZTopHeader"
        '
        'InfoIZTop
        '
        resources.ApplyResources(Me.InfoIZTop, "InfoIZTop")
        Me.InfoIZTop.BackColor = System.Drawing.SystemColors.ControlDark
        Me.InfoIZTop.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.InfoIZTop.Name = "InfoIZTop"
        '
        'ToolStripIZTop
        '
        resources.ApplyResources(Me.ToolStripIZTop, "ToolStripIZTop")
        Me.ToolStripIZTop.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripIZTop.Name = "ToolStripIZTop"
        '
        'TitleIZTop
        '
        Me.TitleIZTop.BackColor = System.Drawing.SystemColors.ControlDark
        Me.TitleIZTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.TitleIZTop, "TitleIZTop")
        Me.TitleIZTop.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.TitleIZTop.ImageList = Me.ilTreeIcons
        Me.TitleIZTop.Name = "TitleIZTop"
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'PanelProject
        '
        Me.PanelProject.Controls.Add(Me.PanelProjectBottom)
        Me.PanelProject.Controls.Add(Me.SplitterProject)
        Me.PanelProject.Controls.Add(Me.PanelProjectTop)
        resources.ApplyResources(Me.PanelProject, "PanelProject")
        Me.PanelProject.Name = "PanelProject"
        '
        'PanelProjectBottom
        '
        Me.PanelProjectBottom.Controls.Add(Me.lvProperties)
        Me.PanelProjectBottom.Controls.Add(Me.TitleProperties)
        resources.ApplyResources(Me.PanelProjectBottom, "PanelProjectBottom")
        Me.PanelProjectBottom.Name = "PanelProjectBottom"
        '
        'lvProperties
        '
        resources.ApplyResources(Me.lvProperties, "lvProperties")
        Me.lvProperties.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmPropertyName, Me.clmPropertyValue})
        Me.lvProperties.ContextMenuStrip = Me.ContextMenuProperty
        Me.lvProperties.FullRowSelect = True
        Me.lvProperties.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvProperties.Name = "lvProperties"
        Me.lvProperties.SmallImageList = Me.ilListIcons
        Me.lvProperties.UseCompatibleStateImageBehavior = False
        Me.lvProperties.View = System.Windows.Forms.View.Details
        '
        'clmPropertyName
        '
        resources.ApplyResources(Me.clmPropertyName, "clmPropertyName")
        '
        'clmPropertyValue
        '
        resources.ApplyResources(Me.clmPropertyValue, "clmPropertyValue")
        '
        'ContextMenuProperty
        '
        Me.ContextMenuProperty.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMenuItemCopyPropertyValue})
        Me.ContextMenuProperty.Name = "ContextMenuProperty"
        resources.ApplyResources(Me.ContextMenuProperty, "ContextMenuProperty")
        '
        'CMenuItemCopyPropertyValue
        '
        Me.CMenuItemCopyPropertyValue.Name = "CMenuItemCopyPropertyValue"
        resources.ApplyResources(Me.CMenuItemCopyPropertyValue, "CMenuItemCopyPropertyValue")
        '
        'ilListIcons
        '
        Me.ilListIcons.ImageStream = CType(resources.GetObject("ilListIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilListIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ilListIcons.Images.SetKeyName(0, "1700_Project_Folder.png")
        Me.ilListIcons.Images.SetKeyName(1, "1701_Project_File.png")
        Me.ilListIcons.Images.SetKeyName(2, "1800_DataContainer_Date.png")
        Me.ilListIcons.Images.SetKeyName(3, "1801_DataContainer_DataFile.png")
        Me.ilListIcons.Images.SetKeyName(4, "1802_DataConatiner_MetaFile.png")
        Me.ilListIcons.Images.SetKeyName(5, "1803_DataConatiner_Source.png")
        Me.ilListIcons.Images.SetKeyName(6, "1804_DataContainer_Data.png")
        Me.ilListIcons.Images.SetKeyName(7, "1805_DataContainer_IZ.png")
        Me.ilListIcons.Images.SetKeyName(8, "1806_DataContainer_ColorScheme.png")
        Me.ilListIcons.Images.SetKeyName(9, "1807_DataAge1.png")
        Me.ilListIcons.Images.SetKeyName(10, "1808_DataAge2.png")
        Me.ilListIcons.Images.SetKeyName(11, "1809_DataAge3.png")
        Me.ilListIcons.Images.SetKeyName(12, "1810_DataAge4.png")
        '
        'TitleProperties
        '
        Me.TitleProperties.BackColor = System.Drawing.SystemColors.ControlDark
        Me.TitleProperties.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.TitleProperties, "TitleProperties")
        Me.TitleProperties.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.TitleProperties.Name = "TitleProperties"
        '
        'SplitterProject
        '
        Me.SplitterProject.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.SplitterProject, "SplitterProject")
        Me.SplitterProject.Name = "SplitterProject"
        Me.SplitterProject.TabStop = False
        '
        'PanelProjectTop
        '
        Me.PanelProjectTop.Controls.Add(Me.tvProject)
        Me.PanelProjectTop.Controls.Add(Me.TitleProject)
        resources.ApplyResources(Me.PanelProjectTop, "PanelProjectTop")
        Me.PanelProjectTop.Name = "PanelProjectTop"
        '
        'tvProject
        '
        Me.tvProject.ContextMenuStrip = Me.ContextMenuProject
        resources.ApplyResources(Me.tvProject, "tvProject")
        Me.tvProject.HideSelection = False
        Me.tvProject.ImageList = Me.ilTreeIcons
        Me.tvProject.Name = "tvProject"
        '
        'ContextMenuProject
        '
        Me.ContextMenuProject.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMenuItemShowDataContainerAtTop, Me.CMenuItemShowDatacontainerAtBottom, Me.Separator01, Me.CMenuItemMoveDataContainerUp, Me.CMenuItemMoveDataContainerDown})
        Me.ContextMenuProject.Name = "ContextMenuProject"
        resources.ApplyResources(Me.ContextMenuProject, "ContextMenuProject")
        '
        'CMenuItemShowDataContainerAtTop
        '
        Me.CMenuItemShowDataContainerAtTop.Image = AltaLinCommandImage.ShowDataContainerAtTop
        Me.CMenuItemShowDataContainerAtTop.Name = "CMenuItemShowDataContainerAtTop"
        resources.ApplyResources(Me.CMenuItemShowDataContainerAtTop, "CMenuItemShowDataContainerAtTop")
        '
        'CMenuItemShowDatacontainerAtBottom
        '
        Me.CMenuItemShowDatacontainerAtBottom.Image = AltaLinCommandImage.ShowDataContainerAtBottom
        Me.CMenuItemShowDatacontainerAtBottom.Name = "CMenuItemShowDatacontainerAtBottom"
        resources.ApplyResources(Me.CMenuItemShowDatacontainerAtBottom, "CMenuItemShowDatacontainerAtBottom")
        '
        'Separator01
        '
        Me.Separator01.Name = "Separator01"
        resources.ApplyResources(Me.Separator01, "Separator01")
        '
        'CMenuItemMoveDataContainerUp
        '
        Me.CMenuItemMoveDataContainerUp.Name = "CMenuItemMoveDataContainerUp"
        resources.ApplyResources(Me.CMenuItemMoveDataContainerUp, "CMenuItemMoveDataContainerUp")
        '
        'CMenuItemMoveDataContainerDown
        '
        Me.CMenuItemMoveDataContainerDown.Name = "CMenuItemMoveDataContainerDown"
        resources.ApplyResources(Me.CMenuItemMoveDataContainerDown, "CMenuItemMoveDataContainerDown")
        '
        'TitleProject
        '
        Me.TitleProject.BackColor = System.Drawing.SystemColors.ControlDark
        Me.TitleProject.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.TitleProject, "TitleProject")
        Me.TitleProject.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.TitleProject.Name = "TitleProject"
        '
        'PanelInfoZoom
        '
        Me.PanelInfoZoom.Controls.Add(Me.PanelInfoZoomBottom)
        Me.PanelInfoZoom.Controls.Add(Me.SplitterInfoZoom)
        Me.PanelInfoZoom.Controls.Add(Me.PanelInfoZoomTop)
        resources.ApplyResources(Me.PanelInfoZoom, "PanelInfoZoom")
        Me.PanelInfoZoom.Name = "PanelInfoZoom"
        '
        'SplitterInfoZoom
        '
        Me.SplitterInfoZoom.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.SplitterInfoZoom, "SplitterInfoZoom")
        Me.SplitterInfoZoom.Name = "SplitterInfoZoom"
        Me.SplitterInfoZoom.TabStop = False
        '
        'ToolStripMain
        '
        resources.ApplyResources(Me.ToolStripMain, "ToolStripMain")
        Me.ToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain.Name = "ToolStripMain"
        '
        'SplitterMain
        '
        Me.SplitterMain.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.SplitterMain, "SplitterMain")
        Me.SplitterMain.Name = "SplitterMain"
        Me.SplitterMain.TabStop = False
        '
        'MenuStrip
        '
        Me.MenuStrip.BackgroundImage = BackgroundImages.Menustrip
        resources.ApplyResources(Me.MenuStrip, "MenuStrip")
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemFile, Me.MenuItemEdit, Me.MenuItemData, Me.MenuItemHelp})
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'MenuItemFile
        '
        Me.MenuItemFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemNewProject, Me.MenuItemOpenProject, Me.MenuItemSaveProject, Me.MenuItemSaveProjectCopyAs, Me.MenuItemFileSep01, Me.MenuItemAddDataContainer, Me.MenuItemRemoveDataContainer, Me.MenuItemFileSep02, Me.MenuItemExitProgramm})
        Me.MenuItemFile.Name = "MenuItemFile"
        resources.ApplyResources(Me.MenuItemFile, "MenuItemFile")
        '
        'MenuItemNewProject
        '
        Me.MenuItemNewProject.Image = AltaLinCommandImage.NewProject
        Me.MenuItemNewProject.Name = "MenuItemNewProject"
        resources.ApplyResources(Me.MenuItemNewProject, "MenuItemNewProject")
        '
        'MenuItemOpenProject
        '
        Me.MenuItemOpenProject.Image = AltaLinCommandImage.OpenProject
        Me.MenuItemOpenProject.Name = "MenuItemOpenProject"
        resources.ApplyResources(Me.MenuItemOpenProject, "MenuItemOpenProject")
        '
        'MenuItemSaveProject
        '
        Me.MenuItemSaveProject.Image = AltaLinCommandImage.SaveProject
        Me.MenuItemSaveProject.Name = "MenuItemSaveProject"
        resources.ApplyResources(Me.MenuItemSaveProject, "MenuItemSaveProject")
        '
        'MenuItemSaveProjectCopyAs
        '
        Me.MenuItemSaveProjectCopyAs.Image = AltaLinCommandImage.SaveCopyAs
        Me.MenuItemSaveProjectCopyAs.Name = "MenuItemSaveProjectCopyAs"
        resources.ApplyResources(Me.MenuItemSaveProjectCopyAs, "MenuItemSaveProjectCopyAs")
        '
        'MenuItemFileSep01
        '
        Me.MenuItemFileSep01.Name = "MenuItemFileSep01"
        resources.ApplyResources(Me.MenuItemFileSep01, "MenuItemFileSep01")
        '
        'MenuItemAddDataContainer
        '
        Me.MenuItemAddDataContainer.Image = AltaLinCommandImage.AddDataContainer
        Me.MenuItemAddDataContainer.Name = "MenuItemAddDataContainer"
        resources.ApplyResources(Me.MenuItemAddDataContainer, "MenuItemAddDataContainer")
        '
        'MenuItemRemoveDataContainer
        '
        Me.MenuItemRemoveDataContainer.Image = AltaLinCommandImage.RemoveDataContainer
        Me.MenuItemRemoveDataContainer.Name = "MenuItemRemoveDataContainer"
        resources.ApplyResources(Me.MenuItemRemoveDataContainer, "MenuItemRemoveDataContainer")
        '
        'MenuItemFileSep02
        '
        Me.MenuItemFileSep02.Name = "MenuItemFileSep02"
        resources.ApplyResources(Me.MenuItemFileSep02, "MenuItemFileSep02")
        '
        'MenuItemExitProgramm
        '
        Me.MenuItemExitProgramm.Image = AltaLinCommandImage.ExitProgram
        Me.MenuItemExitProgramm.Name = "MenuItemExitProgramm"
        resources.ApplyResources(Me.MenuItemExitProgramm, "MenuItemExitProgramm")
        '
        'MenuItemEdit
        '
        Me.MenuItemEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemResetToolbars})
        Me.MenuItemEdit.Name = "MenuItemEdit"
        resources.ApplyResources(Me.MenuItemEdit, "MenuItemEdit")
        '
        'MenuItemResetToolbars
        '
        Me.MenuItemResetToolbars.Name = "MenuItemResetToolbars"
        resources.ApplyResources(Me.MenuItemResetToolbars, "MenuItemResetToolbars")
        '
        'MenuItemData
        '
        Me.MenuItemData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemShowDataAtTop, Me.MenuItemShowDataAtBottom, Me.MenuItemDataSep01, Me.MenuItemSelectColorScheme, Me.MenuItemEditDataSource})
        Me.MenuItemData.Name = "MenuItemData"
        resources.ApplyResources(Me.MenuItemData, "MenuItemData")
        '
        'MenuItemShowDataAtTop
        '
        Me.MenuItemShowDataAtTop.Image = AltaLinCommandImage.ShowDataContainerAtTop
        Me.MenuItemShowDataAtTop.Name = "MenuItemShowDataAtTop"
        resources.ApplyResources(Me.MenuItemShowDataAtTop, "MenuItemShowDataAtTop")
        '
        'MenuItemShowDataAtBottom
        '
        Me.MenuItemShowDataAtBottom.Image = AltaLinCommandImage.ShowDataContainerAtBottom
        Me.MenuItemShowDataAtBottom.Name = "MenuItemShowDataAtBottom"
        resources.ApplyResources(Me.MenuItemShowDataAtBottom, "MenuItemShowDataAtBottom")
        '
        'MenuItemDataSep01
        '
        Me.MenuItemDataSep01.Name = "MenuItemDataSep01"
        resources.ApplyResources(Me.MenuItemDataSep01, "MenuItemDataSep01")
        '
        'MenuItemSelectColorScheme
        '
        Me.MenuItemSelectColorScheme.Image = AltaLinCommandImage.SelectColorScheme
        Me.MenuItemSelectColorScheme.Name = "MenuItemSelectColorScheme"
        resources.ApplyResources(Me.MenuItemSelectColorScheme, "MenuItemSelectColorScheme")
        '
        'MenuItemEditDataSource
        '
        Me.MenuItemEditDataSource.Image = AltaLinCommandImage.EditDataSource
        Me.MenuItemEditDataSource.Name = "MenuItemEditDataSource"
        resources.ApplyResources(Me.MenuItemEditDataSource, "MenuItemEditDataSource")
        '
        'MenuItemHelp
        '
        Me.MenuItemHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemShowInfoAboutAltaLinVersions, Me.MenuItemShowInfoAboutProgramm})
        Me.MenuItemHelp.Name = "MenuItemHelp"
        resources.ApplyResources(Me.MenuItemHelp, "MenuItemHelp")
        '
        'MenuItemShowInfoAboutAltaLinVersions
        '
        Me.MenuItemShowInfoAboutAltaLinVersions.Name = "MenuItemShowInfoAboutAltaLinVersions"
        resources.ApplyResources(Me.MenuItemShowInfoAboutAltaLinVersions, "MenuItemShowInfoAboutAltaLinVersions")
        '
        'MenuItemShowInfoAboutProgramm
        '
        Me.MenuItemShowInfoAboutProgramm.Image = AltaLinCommandImage.ShowInfoAboutProgramm
        Me.MenuItemShowInfoAboutProgramm.Name = "MenuItemShowInfoAboutProgramm"
        resources.ApplyResources(Me.MenuItemShowInfoAboutProgramm, "MenuItemShowInfoAboutProgramm")
        '
        'FormMain
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.PanelInfoZoom)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.PanelProject)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.ToolStripMain)
        Me.Controls.Add(Me.MenuStrip)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "FormMain"
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.plSQLStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInfoZoomBottom.ResumeLayout(False)
        CType(Me.IZBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelIZBottomHeader.ResumeLayout(False)
        Me.PanelIZBottomHeader.PerformLayout()
        Me.PanelInfoZoomTop.ResumeLayout(False)
        CType(Me.IZTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelIZTopHeader.ResumeLayout(False)
        Me.PanelIZTopHeader.PerformLayout()
        Me.PanelProject.ResumeLayout(False)
        Me.PanelProjectBottom.ResumeLayout(False)
        Me.ContextMenuProperty.ResumeLayout(False)
        Me.PanelProjectTop.ResumeLayout(False)
        Me.ContextMenuProject.ResumeLayout(False)
        Me.PanelInfoZoom.ResumeLayout(False)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
