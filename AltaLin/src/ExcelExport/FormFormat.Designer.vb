Namespace ExcelExport
Partial Class FormFormat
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

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents grDataFormate As System.Windows.Forms.GroupBox
    Friend WithEvents grpPivot As System.Windows.Forms.GroupBox
    Friend WithEvents cbxPivotValue As System.Windows.Forms.ComboBox
    Friend WithEvents lbPivotValues As System.Windows.Forms.Label
    Friend WithEvents cbxPivotRow As System.Windows.Forms.ComboBox
    Friend WithEvents lbPivotRows As System.Windows.Forms.Label
    Friend WithEvents cbxPivotColumn As System.Windows.Forms.ComboBox
    Friend WithEvents lbPivotColumns As System.Windows.Forms.Label
    Friend WithEvents optPivotTable As System.Windows.Forms.RadioButton
    Friend WithEvents optCompData As System.Windows.Forms.RadioButton
    Friend WithEvents optRawData As System.Windows.Forms.RadioButton
    Friend WithEvents optHistogramm As System.Windows.Forms.RadioButton
    Friend WithEvents lbBanner As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFormat))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.lbBanner = New System.Windows.Forms.Label
        Me.grDataFormate = New System.Windows.Forms.GroupBox
        Me.grpPivot = New System.Windows.Forms.GroupBox
        Me.cbxPivotValue = New System.Windows.Forms.ComboBox
        Me.lbPivotValues = New System.Windows.Forms.Label
        Me.cbxPivotRow = New System.Windows.Forms.ComboBox
        Me.lbPivotRows = New System.Windows.Forms.Label
        Me.cbxPivotColumn = New System.Windows.Forms.ComboBox
        Me.lbPivotColumns = New System.Windows.Forms.Label
        Me.optPivotTable = New System.Windows.Forms.RadioButton
        Me.optCompData = New System.Windows.Forms.RadioButton
        Me.optRawData = New System.Windows.Forms.RadioButton
        Me.optHistogramm = New System.Windows.Forms.RadioButton
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grDataFormate.SuspendLayout()
        Me.grpPivot.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Name = "cmdOK"
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Name = "cmdCancel"
        '
        'picBanner
        '
        resources.ApplyResources(Me.picBanner, "picBanner")
        Me.picBanner.Name = "picBanner"
        Me.picBanner.TabStop = False
        '
        'lbBanner
        '
        Me.lbBanner.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.lbBanner, "lbBanner")
        Me.lbBanner.Name = "lbBanner"
        '
        'grDataFormate
        '
        resources.ApplyResources(Me.grDataFormate, "grDataFormate")
        Me.grDataFormate.Controls.Add(Me.grpPivot)
        Me.grDataFormate.Controls.Add(Me.optPivotTable)
        Me.grDataFormate.Controls.Add(Me.optCompData)
        Me.grDataFormate.Controls.Add(Me.optRawData)
        Me.grDataFormate.Controls.Add(Me.optHistogramm)
        Me.grDataFormate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grDataFormate.Name = "grDataFormate"
        Me.grDataFormate.TabStop = False
        '
        'grpPivot
        '
        resources.ApplyResources(Me.grpPivot, "grpPivot")
        Me.grpPivot.Controls.Add(Me.cbxPivotValue)
        Me.grpPivot.Controls.Add(Me.lbPivotValues)
        Me.grpPivot.Controls.Add(Me.cbxPivotRow)
        Me.grpPivot.Controls.Add(Me.lbPivotRows)
        Me.grpPivot.Controls.Add(Me.cbxPivotColumn)
        Me.grpPivot.Controls.Add(Me.lbPivotColumns)
        Me.grpPivot.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpPivot.Name = "grpPivot"
        Me.grpPivot.TabStop = False
        '
        'cbxPivotValue
        '
        resources.ApplyResources(Me.cbxPivotValue, "cbxPivotValue")
        Me.cbxPivotValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPivotValue.Name = "cbxPivotValue"
        '
        'lbPivotValues
        '
        Me.lbPivotValues.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lbPivotValues, "lbPivotValues")
        Me.lbPivotValues.Name = "lbPivotValues"
        '
        'cbxPivotRow
        '
        resources.ApplyResources(Me.cbxPivotRow, "cbxPivotRow")
        Me.cbxPivotRow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPivotRow.Name = "cbxPivotRow"
        '
        'lbPivotRows
        '
        Me.lbPivotRows.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lbPivotRows, "lbPivotRows")
        Me.lbPivotRows.Name = "lbPivotRows"
        '
        'cbxPivotColumn
        '
        resources.ApplyResources(Me.cbxPivotColumn, "cbxPivotColumn")
        Me.cbxPivotColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPivotColumn.Name = "cbxPivotColumn"
        '
        'lbPivotColumns
        '
        Me.lbPivotColumns.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lbPivotColumns, "lbPivotColumns")
        Me.lbPivotColumns.Name = "lbPivotColumns"
        '
        'optPivotTable
        '
        resources.ApplyResources(Me.optPivotTable, "optPivotTable")
        Me.optPivotTable.Name = "optPivotTable"
        '
        'optCompData
        '
        resources.ApplyResources(Me.optCompData, "optCompData")
        Me.optCompData.Name = "optCompData"
        '
        'optRawData
        '
        resources.ApplyResources(Me.optRawData, "optRawData")
        Me.optRawData.Checked = True
        Me.optRawData.Name = "optRawData"
        Me.optRawData.TabStop = True
        '
        'optHistogramm
        '
        resources.ApplyResources(Me.optHistogramm, "optHistogramm")
        Me.optHistogramm.Name = "optHistogramm"
        '
        'FormFormat
        '
        Me.AcceptButton = Me.cmdOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.grDataFormate)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFormat"
        Me.ShowInTaskbar = False
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grDataFormate.ResumeLayout(False)
        Me.grpPivot.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
