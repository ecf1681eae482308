Namespace ExcelExport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEdit
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grExcelFile As System.Windows.Forms.GroupBox
    Friend WithEvents txbExcelFile As System.Windows.Forms.TextBox
    Friend WithEvents cmdSelectFile As System.Windows.Forms.Button
    Friend WithEvents grWorksheet As System.Windows.Forms.GroupBox
    Friend WithEvents grStartCell As System.Windows.Forms.GroupBox
    Friend WithEvents txbStartCell As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents cmdCurrentCell As System.Windows.Forms.Button
    Friend WithEvents plStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cbxWorksheets As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCurrentWorksheet As System.Windows.Forms.Button
    Friend WithEvents lbStartCellDescription As System.Windows.Forms.Label
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents ckClearDataRange As System.Windows.Forms.CheckBox
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEdit))
        Me.grExcelFile = New System.Windows.Forms.GroupBox
        Me.txbExcelFile = New System.Windows.Forms.TextBox
        Me.cmdSelectFile = New System.Windows.Forms.Button
        Me.grWorksheet = New System.Windows.Forms.GroupBox
        Me.cmdCurrentWorksheet = New System.Windows.Forms.Button
        Me.cbxWorksheets = New System.Windows.Forms.ComboBox
        Me.grStartCell = New System.Windows.Forms.GroupBox
        Me.ckClearDataRange = New System.Windows.Forms.CheckBox
        Me.lbStartCellDescription = New System.Windows.Forms.Label
        Me.cmdCurrentCell = New System.Windows.Forms.Button
        Me.txbStartCell = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.plStatus = New System.Windows.Forms.StatusBarPanel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lbBanner = New System.Windows.Forms.Label
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.grExcelFile.SuspendLayout()
        Me.grWorksheet.SuspendLayout()
        Me.grStartCell.SuspendLayout()
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grExcelFile
        '
        resources.ApplyResources(Me.grExcelFile, "grExcelFile")
        Me.grExcelFile.Controls.Add(Me.txbExcelFile)
        Me.grExcelFile.Controls.Add(Me.cmdSelectFile)
        Me.grExcelFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grExcelFile.Name = "grExcelFile"
        Me.grExcelFile.TabStop = False
        '
        'txbExcelFile
        '
        resources.ApplyResources(Me.txbExcelFile, "txbExcelFile")
        Me.txbExcelFile.Name = "txbExcelFile"
        '
        'cmdSelectFile
        '
        resources.ApplyResources(Me.cmdSelectFile, "cmdSelectFile")
        Me.cmdSelectFile.Name = "cmdSelectFile"
        '
        'grWorksheet
        '
        resources.ApplyResources(Me.grWorksheet, "grWorksheet")
        Me.grWorksheet.Controls.Add(Me.cmdCurrentWorksheet)
        Me.grWorksheet.Controls.Add(Me.cbxWorksheets)
        Me.grWorksheet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grWorksheet.Name = "grWorksheet"
        Me.grWorksheet.TabStop = False
        '
        'cmdCurrentWorksheet
        '
        resources.ApplyResources(Me.cmdCurrentWorksheet, "cmdCurrentWorksheet")
        Me.cmdCurrentWorksheet.Name = "cmdCurrentWorksheet"
        '
        'cbxWorksheets
        '
        resources.ApplyResources(Me.cbxWorksheets, "cbxWorksheets")
        Me.cbxWorksheets.Name = "cbxWorksheets"
        '
        'grStartCell
        '
        resources.ApplyResources(Me.grStartCell, "grStartCell")
        Me.grStartCell.Controls.Add(Me.ckClearDataRange)
        Me.grStartCell.Controls.Add(Me.lbStartCellDescription)
        Me.grStartCell.Controls.Add(Me.cmdCurrentCell)
        Me.grStartCell.Controls.Add(Me.txbStartCell)
        Me.grStartCell.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grStartCell.Name = "grStartCell"
        Me.grStartCell.TabStop = False
        '
        'ckClearDataRange
        '
        resources.ApplyResources(Me.ckClearDataRange, "ckClearDataRange")
        Me.ckClearDataRange.Name = "ckClearDataRange"
        Me.ckClearDataRange.UseVisualStyleBackColor = True
        '
        'lbStartCellDescription
        '
        resources.ApplyResources(Me.lbStartCellDescription, "lbStartCellDescription")
        Me.lbStartCellDescription.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lbStartCellDescription.Name = "lbStartCellDescription"
        '
        'cmdCurrentCell
        '
        resources.ApplyResources(Me.cmdCurrentCell, "cmdCurrentCell")
        Me.cmdCurrentCell.Name = "cmdCurrentCell"
        '
        'txbStartCell
        '
        resources.ApplyResources(Me.txbStartCell, "txbStartCell")
        Me.txbStartCell.Name = "txbStartCell"
        '
        'cmdOK
        '
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Name = "cmdOK"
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
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Name = "cmdCancel"
        '
        'lbBanner
        '
        resources.ApplyResources(Me.lbBanner, "lbBanner")
        Me.lbBanner.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbBanner.Name = "lbBanner"
        '
        'picBanner
        '
        resources.ApplyResources(Me.picBanner, "picBanner")
        Me.picBanner.Name = "picBanner"
        Me.picBanner.TabStop = False
        '
        'FormEdit
        '
        Me.AcceptButton = Me.cmdOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.grStartCell)
        Me.Controls.Add(Me.grWorksheet)
        Me.Controls.Add(Me.grExcelFile)
        Me.Name = "FormEdit"
        Me.ShowInTaskbar = False
        Me.grExcelFile.ResumeLayout(False)
        Me.grExcelFile.PerformLayout()
        Me.grWorksheet.ResumeLayout(False)
        Me.grStartCell.ResumeLayout(False)
        Me.grStartCell.PerformLayout()
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
