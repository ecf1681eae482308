Namespace Datacontainer.OLEDB
Partial Class FormQueryBuilder
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents plStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ilButton As System.Windows.Forms.ImageList
    Friend WithEvents btnOK As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnCancel As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnObjectTree As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnTable As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnSQLSyntax As System.Windows.Forms.ToolBarButton
    Friend WithEvents sep01 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuSQLSyntax As System.Windows.Forms.ContextMenu
    Friend WithEvents dsData As System.Data.DataSet
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents txbSQLString As System.Windows.Forms.TextBox
    Friend WithEvents Splitter As System.Windows.Forms.Splitter
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabQueryBuilder As System.Windows.Forms.TabPage
    Friend WithEvents QueryBuilder As AxInterop.ActiveQueryBuilderXControls.AxActiveQueryBuilderX
    Friend WithEvents tabData As System.Windows.Forms.TabPage
    Friend WithEvents dgData As System.Windows.Forms.DataGrid
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormQueryBuilder))
        Me.ilButton = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar = New System.Windows.Forms.ToolBar
        Me.btnOK = New System.Windows.Forms.ToolBarButton
        Me.mnuSQLSyntax = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.btnCancel = New System.Windows.Forms.ToolBarButton
        Me.sep01 = New System.Windows.Forms.ToolBarButton
        Me.btnObjectTree = New System.Windows.Forms.ToolBarButton
        Me.btnTable = New System.Windows.Forms.ToolBarButton
        Me.btnSQLSyntax = New System.Windows.Forms.ToolBarButton
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.plStatus = New System.Windows.Forms.StatusBarPanel
        Me.PanelMain = New System.Windows.Forms.Panel
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.tabQueryBuilder = New System.Windows.Forms.TabPage
        Me.QueryBuilder = New AxInterop.ActiveQueryBuilderXControls.AxActiveQueryBuilderX
        Me.tabData = New System.Windows.Forms.TabPage
        Me.dgData = New System.Windows.Forms.DataGrid
        Me.Splitter = New System.Windows.Forms.Splitter
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.txbSQLString = New System.Windows.Forms.TextBox
        Me.dsData = New System.Data.DataSet
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.tabQueryBuilder.SuspendLayout()
        CType(Me.QueryBuilder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabData.SuspendLayout()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBottom.SuspendLayout()
        CType(Me.dsData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ilButton
        '
        Me.ilButton.ImageStream = CType(resources.GetObject("ilButton.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilButton.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ilButton.Images.SetKeyName(0, "")
        Me.ilButton.Images.SetKeyName(1, "")
        Me.ilButton.Images.SetKeyName(2, "")
        Me.ilButton.Images.SetKeyName(3, "")
        Me.ilButton.Images.SetKeyName(4, "")
        '
        'ToolBar
        '
        Me.ToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btnOK, Me.btnCancel, Me.sep01, Me.btnObjectTree, Me.btnTable, Me.btnSQLSyntax})
        resources.ApplyResources(Me.ToolBar, "ToolBar")
        Me.ToolBar.ImageList = Me.ilButton
        Me.ToolBar.Name = "ToolBar"
        '
        'btnOK
        '
        Me.btnOK.DropDownMenu = Me.mnuSQLSyntax
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'mnuSQLSyntax
        '
        Me.mnuSQLSyntax.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'sep01
        '
        Me.sep01.Name = "sep01"
        Me.sep01.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnObjectTree
        '
        resources.ApplyResources(Me.btnObjectTree, "btnObjectTree")
        Me.btnObjectTree.Name = "btnObjectTree"
        Me.btnObjectTree.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'btnTable
        '
        resources.ApplyResources(Me.btnTable, "btnTable")
        Me.btnTable.Name = "btnTable"
        Me.btnTable.Pushed = True
        Me.btnTable.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'btnSQLSyntax
        '
        Me.btnSQLSyntax.DropDownMenu = Me.mnuSQLSyntax
        Me.btnSQLSyntax.Name = "btnSQLSyntax"
        Me.btnSQLSyntax.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        '
        'StatusBar
        '
        resources.ApplyResources(Me.StatusBar, "StatusBar")
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.plStatus})
        Me.StatusBar.ShowPanels = True
        '
        'plStatus
        '
        Me.plStatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        resources.ApplyResources(Me.plStatus, "plStatus")
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.PanelTop)
        Me.PanelMain.Controls.Add(Me.Splitter)
        Me.PanelMain.Controls.Add(Me.PanelBottom)
        resources.ApplyResources(Me.PanelMain, "PanelMain")
        Me.PanelMain.Name = "PanelMain"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.TabControl)
        resources.ApplyResources(Me.PanelTop, "PanelTop")
        Me.PanelTop.Name = "PanelTop"
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.tabQueryBuilder)
        Me.TabControl.Controls.Add(Me.tabData)
        resources.ApplyResources(Me.TabControl, "TabControl")
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        '
        'tabQueryBuilder
        '
        Me.tabQueryBuilder.Controls.Add(Me.QueryBuilder)
        resources.ApplyResources(Me.tabQueryBuilder, "tabQueryBuilder")
        Me.tabQueryBuilder.Name = "tabQueryBuilder"
        '
        'QueryBuilder
        '
        resources.ApplyResources(Me.QueryBuilder, "QueryBuilder")
        Me.QueryBuilder.Name = "QueryBuilder"
        Me.QueryBuilder.OcxState = CType(resources.GetObject("QueryBuilder.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'tabData
        '
        Me.tabData.Controls.Add(Me.dgData)
        resources.ApplyResources(Me.tabData, "tabData")
        Me.tabData.Name = "tabData"
        '
        'dgData
        '
        Me.dgData.DataMember = ""
        resources.ApplyResources(Me.dgData, "dgData")
        Me.dgData.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgData.Name = "dgData"
        '
        'Splitter
        '
        resources.ApplyResources(Me.Splitter, "Splitter")
        Me.Splitter.Name = "Splitter"
        Me.Splitter.TabStop = False
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.txbSQLString)
        resources.ApplyResources(Me.PanelBottom, "PanelBottom")
        Me.PanelBottom.Name = "PanelBottom"
        '
        'txbSQLString
        '
        resources.ApplyResources(Me.txbSQLString, "txbSQLString")
        Me.txbSQLString.Name = "txbSQLString"
        '
        'dsData
        '
        Me.dsData.DataSetName = "NewDataSet"
        Me.dsData.Locale = New System.Globalization.CultureInfo("de-DE")
        '
        'FormQueryBuilder
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.ToolBar)
        Me.Name = "FormQueryBuilder"
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.tabQueryBuilder.ResumeLayout(False)
        CType(Me.QueryBuilder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabData.ResumeLayout(False)
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        CType(Me.dsData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
