Option Strict Off
Option Explicit On
Namespace Datacontainer.OLEDB
Partial Class FormDataSource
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
	Friend WithEvents picBanner As System.Windows.Forms.PictureBox
	Friend WithEvents lbBanner As System.Windows.Forms.Label
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents grpSQLQuery As System.Windows.Forms.GroupBox
    Friend WithEvents txbSQLQuery As System.Windows.Forms.TextBox
    Friend WithEvents cmdTestQuery As System.Windows.Forms.Button
    Friend WithEvents grpConnectionString As System.Windows.Forms.GroupBox
    Friend WithEvents txbConnectionString As System.Windows.Forms.TextBox
    Friend WithEvents cmdChangeConnectionString As System.Windows.Forms.Button
    Friend WithEvents cmdNewConnectionString As System.Windows.Forms.Button
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents plStatus As System.Windows.Forms.StatusBarPanel
	Friend WithEvents grpDataName As System.Windows.Forms.GroupBox
	Friend WithEvents txbDataName As System.Windows.Forms.TextBox
	Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
	Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
	Friend WithEvents TabControl As System.Windows.Forms.TabControl
	Friend WithEvents tabResult As System.Windows.Forms.TabPage
	Friend WithEvents lvData As System.Windows.Forms.ListView
	Friend WithEvents tabElements As System.Windows.Forms.TabPage
	Friend WithEvents ToolBar As System.Windows.Forms.ToolBar
	Friend WithEvents btnReadDataSourceScheme As System.Windows.Forms.ToolBarButton
    Friend WithEvents txbDataSourceElement As System.Windows.Forms.TextBox
    Friend WithEvents tvDataSource As System.Windows.Forms.TreeView
	Friend WithEvents btnInsertAtCursor As System.Windows.Forms.ToolBarButton
	Friend WithEvents btnInsertTable As System.Windows.Forms.ToolBarButton
	Friend WithEvents btnInsertField As System.Windows.Forms.ToolBarButton
	Friend WithEvents btnSeparator01 As System.Windows.Forms.ToolBarButton
	Friend WithEvents ilButtons As System.Windows.Forms.ImageList
    Friend WithEvents ilTreeNodes As System.Windows.Forms.ImageList
    Friend WithEvents cmdEditQuery As System.Windows.Forms.Button
    Friend WithEvents cmdNewSQLQuery As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDataSource))
		Me.picBanner = New System.Windows.Forms.PictureBox
		Me.lbBanner = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.grpConnectionString = New System.Windows.Forms.GroupBox
		Me.cmdNewConnectionString = New System.Windows.Forms.Button
		Me.cmdChangeConnectionString = New System.Windows.Forms.Button
		Me.txbConnectionString = New System.Windows.Forms.TextBox
		Me.grpSQLQuery = New System.Windows.Forms.GroupBox
		Me.cmdNewSQLQuery = New System.Windows.Forms.Button
		Me.cmdEditQuery = New System.Windows.Forms.Button
		Me.TabControl = New System.Windows.Forms.TabControl
		Me.tabResult = New System.Windows.Forms.TabPage
		Me.lvData = New System.Windows.Forms.ListView
		Me.tabElements = New System.Windows.Forms.TabPage
		Me.tvDataSource = New System.Windows.Forms.TreeView
		Me.ilTreeNodes = New System.Windows.Forms.ImageList(Me.components)
		Me.txbDataSourceElement = New System.Windows.Forms.TextBox
		Me.ToolBar = New System.Windows.Forms.ToolBar
		Me.btnReadDataSourceScheme = New System.Windows.Forms.ToolBarButton
		Me.btnSeparator01 = New System.Windows.Forms.ToolBarButton
		Me.btnInsertAtCursor = New System.Windows.Forms.ToolBarButton
		Me.btnInsertTable = New System.Windows.Forms.ToolBarButton
		Me.btnInsertField = New System.Windows.Forms.ToolBarButton
		Me.ilButtons = New System.Windows.Forms.ImageList(Me.components)
		Me.cmdTestQuery = New System.Windows.Forms.Button
		Me.txbSQLQuery = New System.Windows.Forms.TextBox
		Me.StatusBar = New System.Windows.Forms.StatusBar
		Me.plStatus = New System.Windows.Forms.StatusBarPanel
		Me.grpDataName = New System.Windows.Forms.GroupBox
		Me.txbDataName = New System.Windows.Forms.TextBox
		Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
		Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
		CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpConnectionString.SuspendLayout()
		Me.grpSQLQuery.SuspendLayout()
		Me.TabControl.SuspendLayout()
		Me.tabResult.SuspendLayout()
		Me.tabElements.SuspendLayout()
		CType(Me.plStatus, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpDataName.SuspendLayout()
		CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'picBanner
		'
		resources.ApplyResources(Me.picBanner, "picBanner")
		Me.picBanner.Name = "picBanner"
		Me.picBanner.TabStop = False
		'
		'lbBanner
		'
		resources.ApplyResources(Me.lbBanner, "lbBanner")
		Me.lbBanner.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.lbBanner.Name = "lbBanner"
		'
		'cmdCancel
		'
		resources.ApplyResources(Me.cmdCancel, "cmdCancel")
		Me.cmdCancel.CausesValidation = False
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Name = "cmdCancel"
		'
		'cmdOK
		'
		resources.ApplyResources(Me.cmdOK, "cmdOK")
		Me.cmdOK.CausesValidation = False
		Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.cmdOK.Name = "cmdOK"
		'
		'grpConnectionString
		'
		resources.ApplyResources(Me.grpConnectionString, "grpConnectionString")
		Me.grpConnectionString.Controls.Add(Me.cmdNewConnectionString)
		Me.grpConnectionString.Controls.Add(Me.cmdChangeConnectionString)
		Me.grpConnectionString.Controls.Add(Me.txbConnectionString)
		Me.grpConnectionString.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.grpConnectionString.Name = "grpConnectionString"
		Me.grpConnectionString.TabStop = False
		'
		'cmdNewConnectionString
		'
		resources.ApplyResources(Me.cmdNewConnectionString, "cmdNewConnectionString")
		Me.cmdNewConnectionString.CausesValidation = False
		Me.cmdNewConnectionString.Name = "cmdNewConnectionString"
		Me.ToolTip.SetToolTip(Me.cmdNewConnectionString, resources.GetString("cmdNewConnectionString.ToolTip"))
		'
		'cmdChangeConnectionString
		'
		resources.ApplyResources(Me.cmdChangeConnectionString, "cmdChangeConnectionString")
		Me.cmdChangeConnectionString.CausesValidation = False
		Me.cmdChangeConnectionString.Name = "cmdChangeConnectionString"
		Me.ToolTip.SetToolTip(Me.cmdChangeConnectionString, resources.GetString("cmdChangeConnectionString.ToolTip"))
		'
		'txbConnectionString
		'
		resources.ApplyResources(Me.txbConnectionString, "txbConnectionString")
		Me.txbConnectionString.CausesValidation = False
		Me.txbConnectionString.Name = "txbConnectionString"
		Me.txbConnectionString.ReadOnly = True
		'
		'grpSQLQuery
		'
        resources.ApplyResources(Me.grpSQLQuery, "grpSQLQuery")
        Me.grpSQLQuery.Controls.Add(Me.cmdNewSQLQuery)
        Me.grpSQLQuery.Controls.Add(Me.cmdEditQuery)
		Me.grpSQLQuery.Controls.Add(Me.TabControl)
		Me.grpSQLQuery.Controls.Add(Me.cmdTestQuery)
		Me.grpSQLQuery.Controls.Add(Me.txbSQLQuery)
		Me.grpSQLQuery.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.grpSQLQuery.Name = "grpSQLQuery"
		Me.grpSQLQuery.TabStop = False
        '
        'cmdNewSQLQuery
        '
        resources.ApplyResources(Me.cmdNewSQLQuery, "cmdNewSQLQuery")
        Me.cmdNewSQLQuery.Name = "cmdNewSQLQuery"
        '
        'cmdEditQuery
        '
        resources.ApplyResources(Me.cmdEditQuery, "cmdEditQuery")
        Me.cmdEditQuery.CausesValidation = False
        Me.cmdEditQuery.Name = "cmdEditQuery"
        Me.ToolTip.SetToolTip(Me.cmdEditQuery, resources.GetString("cmdEditQuery.ToolTip"))
        '
        'TabControl
        '
        resources.ApplyResources(Me.TabControl, "TabControl")
		Me.TabControl.Controls.Add(Me.tabResult)
		Me.TabControl.Controls.Add(Me.tabElements)
		Me.TabControl.Name = "TabControl"
		Me.TabControl.SelectedIndex = 0
		'
		'tabResult
		'
		Me.tabResult.Controls.Add(Me.lvData)
		resources.ApplyResources(Me.tabResult, "tabResult")
		Me.tabResult.Name = "tabResult"
		'
		'lvData
		'
		Me.lvData.CausesValidation = False
		resources.ApplyResources(Me.lvData, "lvData")
		Me.lvData.FullRowSelect = True
		Me.lvData.Name = "lvData"
		Me.lvData.UseCompatibleStateImageBehavior = False
		Me.lvData.View = System.Windows.Forms.View.Details
		'
		'tabElements
		'
		Me.tabElements.Controls.Add(Me.tvDataSource)
		Me.tabElements.Controls.Add(Me.txbDataSourceElement)
		Me.tabElements.Controls.Add(Me.ToolBar)
		resources.ApplyResources(Me.tabElements, "tabElements")
		Me.tabElements.Name = "tabElements"
		'
		'tvDataSource
		'
		resources.ApplyResources(Me.tvDataSource, "tvDataSource")
		Me.tvDataSource.ImageList = Me.ilTreeNodes
		Me.tvDataSource.ItemHeight = 16
		Me.tvDataSource.Name = "tvDataSource"
		'
		'ilTreeNodes
		'
		Me.ilTreeNodes.ImageStream = CType(resources.GetObject("ilTreeNodes.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ilTreeNodes.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.ilTreeNodes.Images.SetKeyName(0, "")
		Me.ilTreeNodes.Images.SetKeyName(1, "")
		Me.ilTreeNodes.Images.SetKeyName(2, "")
		Me.ilTreeNodes.Images.SetKeyName(3, "")
		'
		'txbDataSourceElement
		'
		resources.ApplyResources(Me.txbDataSourceElement, "txbDataSourceElement")
		Me.txbDataSourceElement.Name = "txbDataSourceElement"
		'
		'ToolBar
		'
		Me.ToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btnReadDataSourceScheme, Me.btnSeparator01, Me.btnInsertAtCursor, Me.btnInsertTable, Me.btnInsertField})
		resources.ApplyResources(Me.ToolBar, "ToolBar")
		Me.ToolBar.ImageList = Me.ilButtons
		Me.ToolBar.Name = "ToolBar"
		'
		'btnReadDataSourceScheme
		'
		resources.ApplyResources(Me.btnReadDataSourceScheme, "btnReadDataSourceScheme")
		Me.btnReadDataSourceScheme.Name = "btnReadDataSourceScheme"
		'
		'btnSeparator01
		'
		Me.btnSeparator01.Name = "btnSeparator01"
		Me.btnSeparator01.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		'
		'btnInsertAtCursor
		'
		resources.ApplyResources(Me.btnInsertAtCursor, "btnInsertAtCursor")
		Me.btnInsertAtCursor.Name = "btnInsertAtCursor"
		'
		'btnInsertTable
		'
		resources.ApplyResources(Me.btnInsertTable, "btnInsertTable")
		Me.btnInsertTable.Name = "btnInsertTable"
		'
		'btnInsertField
		'
		resources.ApplyResources(Me.btnInsertField, "btnInsertField")
		Me.btnInsertField.Name = "btnInsertField"
		'
		'ilButtons
		'
		Me.ilButtons.ImageStream = CType(resources.GetObject("ilButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ilButtons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(208, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.ilButtons.Images.SetKeyName(0, "")
		Me.ilButtons.Images.SetKeyName(1, "")
		Me.ilButtons.Images.SetKeyName(2, "")
		Me.ilButtons.Images.SetKeyName(3, "")
		'
		'cmdTestQuery
		'
		resources.ApplyResources(Me.cmdTestQuery, "cmdTestQuery")
		Me.cmdTestQuery.CausesValidation = False
		Me.cmdTestQuery.Name = "cmdTestQuery"
		Me.ToolTip.SetToolTip(Me.cmdTestQuery, resources.GetString("cmdTestQuery.ToolTip"))
		'
		'txbSQLQuery
		'
		resources.ApplyResources(Me.txbSQLQuery, "txbSQLQuery")
		Me.txbSQLQuery.CausesValidation = False
		Me.txbSQLQuery.Name = "txbSQLQuery"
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
		'grpDataName
		'
		resources.ApplyResources(Me.grpDataName, "grpDataName")
		Me.grpDataName.Controls.Add(Me.txbDataName)
		Me.grpDataName.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.grpDataName.Name = "grpDataName"
		Me.grpDataName.TabStop = False
		'
		'txbDataName
		'
		resources.ApplyResources(Me.txbDataName, "txbDataName")
		Me.txbDataName.Name = "txbDataName"
		'
		'ErrorProvider
		'
		Me.ErrorProvider.ContainerControl = Me
		resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
		'
		'FormDataSource
		'
		Me.AcceptButton = Me.cmdOK
		resources.ApplyResources(Me, "$this")
		Me.CancelButton = Me.cmdCancel
		Me.ControlBox = False
		Me.Controls.Add(Me.grpDataName)
		Me.Controls.Add(Me.StatusBar)
		Me.Controls.Add(Me.grpSQLQuery)
		Me.Controls.Add(Me.grpConnectionString)
		Me.Controls.Add(Me.picBanner)
		Me.Controls.Add(Me.lbBanner)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.MinimizeBox = False
		Me.Name = "FormDataSource"
		Me.ShowInTaskbar = False
		CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpConnectionString.ResumeLayout(False)
		Me.grpConnectionString.PerformLayout()
		Me.grpSQLQuery.ResumeLayout(False)
		Me.grpSQLQuery.PerformLayout()
		Me.TabControl.ResumeLayout(False)
		Me.tabResult.ResumeLayout(False)
		Me.tabElements.ResumeLayout(False)
		Me.tabElements.PerformLayout()
		CType(Me.plStatus, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpDataName.ResumeLayout(False)
		Me.grpDataName.PerformLayout()
		CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
End Namespace
