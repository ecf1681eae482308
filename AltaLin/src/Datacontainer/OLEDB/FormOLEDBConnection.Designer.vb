Namespace Datacontainer.OLEDB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOLEDBConnection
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOLEDBConnection))
        Me.GroupBoxOLEDBDataConnection = New System.Windows.Forms.GroupBox
        Me.ButtonSelectExcel2007File = New System.Windows.Forms.Button
        Me.TextBoxExcel2007File = New System.Windows.Forms.TextBox
        Me.RadioButtonExcel2007 = New System.Windows.Forms.RadioButton
        Me.ComboBoxTextCoding = New System.Windows.Forms.ComboBox
        Me.LabelTextCoding = New System.Windows.Forms.Label
        Me.ComboBoxTextFormat = New System.Windows.Forms.ComboBox
        Me.ComboBoxExcelFomat = New System.Windows.Forms.ComboBox
        Me.LabelExcelFormat = New System.Windows.Forms.Label
        Me.LabelTextFormat = New System.Windows.Forms.Label
        Me.CheckBoxTextFileHDRYes = New System.Windows.Forms.CheckBox
        Me.ButtonSelectTextFileFolder = New System.Windows.Forms.Button
        Me.TextBoxTextFile = New System.Windows.Forms.TextBox
        Me.ButtonSelectExcelFile = New System.Windows.Forms.Button
        Me.TextBoxExcelFile = New System.Windows.Forms.TextBox
        Me.RadioButtonTextFile = New System.Windows.Forms.RadioButton
        Me.RadioButtonExcel = New System.Windows.Forms.RadioButton
        Me.RadioButtonOLEDBCommon = New System.Windows.Forms.RadioButton
        Me.ButtonContinue = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxOLEDBDataConnection.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxOLEDBDataConnection
        '
        resources.ApplyResources(Me.GroupBoxOLEDBDataConnection, "GroupBoxOLEDBDataConnection")
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.ButtonSelectExcel2007File)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.TextBoxExcel2007File)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.RadioButtonExcel2007)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.ComboBoxTextCoding)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.LabelTextCoding)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.ComboBoxTextFormat)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.ComboBoxExcelFomat)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.LabelExcelFormat)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.LabelTextFormat)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.CheckBoxTextFileHDRYes)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.ButtonSelectTextFileFolder)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.TextBoxTextFile)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.ButtonSelectExcelFile)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.TextBoxExcelFile)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.RadioButtonTextFile)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.RadioButtonExcel)
        Me.GroupBoxOLEDBDataConnection.Controls.Add(Me.RadioButtonOLEDBCommon)
        Me.GroupBoxOLEDBDataConnection.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxOLEDBDataConnection.Name = "GroupBoxOLEDBDataConnection"
        Me.GroupBoxOLEDBDataConnection.TabStop = False
        '
        'ButtonSelectExcel2007File
        '
        resources.ApplyResources(Me.ButtonSelectExcel2007File, "ButtonSelectExcel2007File")
        Me.ButtonSelectExcel2007File.Name = "ButtonSelectExcel2007File"
        '
        'TextBoxExcel2007File
        '
        resources.ApplyResources(Me.TextBoxExcel2007File, "TextBoxExcel2007File")
        Me.TextBoxExcel2007File.Name = "TextBoxExcel2007File"
        '
        'RadioButtonExcel2007
        '
        resources.ApplyResources(Me.RadioButtonExcel2007, "RadioButtonExcel2007")
        Me.RadioButtonExcel2007.Name = "RadioButtonExcel2007"
        '
        'ComboBoxTextCoding
        '
        Me.ComboBoxTextCoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBoxTextCoding, "ComboBoxTextCoding")
        Me.ComboBoxTextCoding.Items.AddRange(New Object() {resources.GetString("ComboBoxTextCoding.Items"), resources.GetString("ComboBoxTextCoding.Items1"), resources.GetString("ComboBoxTextCoding.Items2"), resources.GetString("ComboBoxTextCoding.Items3")})
        Me.ComboBoxTextCoding.Name = "ComboBoxTextCoding"
        '
        'LabelTextCoding
        '
        Me.LabelTextCoding.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.LabelTextCoding, "LabelTextCoding")
        Me.LabelTextCoding.Name = "LabelTextCoding"
        '
        'ComboBoxTextFormat
        '
        Me.ComboBoxTextFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBoxTextFormat, "ComboBoxTextFormat")
        Me.ComboBoxTextFormat.Items.AddRange(New Object() {resources.GetString("ComboBoxTextFormat.Items"), resources.GetString("ComboBoxTextFormat.Items1"), resources.GetString("ComboBoxTextFormat.Items2"), resources.GetString("ComboBoxTextFormat.Items3")})
        Me.ComboBoxTextFormat.Name = "ComboBoxTextFormat"
        '
        'ComboBoxExcelFomat
        '
        Me.ComboBoxExcelFomat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBoxExcelFomat, "ComboBoxExcelFomat")
        Me.ComboBoxExcelFomat.Items.AddRange(New Object() {resources.GetString("ComboBoxExcelFomat.Items"), resources.GetString("ComboBoxExcelFomat.Items1")})
        Me.ComboBoxExcelFomat.Name = "ComboBoxExcelFomat"
        '
        'LabelExcelFormat
        '
        Me.LabelExcelFormat.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.LabelExcelFormat, "LabelExcelFormat")
        Me.LabelExcelFormat.Name = "LabelExcelFormat"
        '
        'LabelTextFormat
        '
        Me.LabelTextFormat.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.LabelTextFormat, "LabelTextFormat")
        Me.LabelTextFormat.Name = "LabelTextFormat"
        '
        'CheckBoxTextFileHDRYes
        '
        Me.CheckBoxTextFileHDRYes.Checked = True
        Me.CheckBoxTextFileHDRYes.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.CheckBoxTextFileHDRYes, "CheckBoxTextFileHDRYes")
        Me.CheckBoxTextFileHDRYes.Name = "CheckBoxTextFileHDRYes"
        '
        'ButtonSelectTextFileFolder
        '
        resources.ApplyResources(Me.ButtonSelectTextFileFolder, "ButtonSelectTextFileFolder")
        Me.ButtonSelectTextFileFolder.Name = "ButtonSelectTextFileFolder"
        '
        'TextBoxTextFile
        '
        resources.ApplyResources(Me.TextBoxTextFile, "TextBoxTextFile")
        Me.TextBoxTextFile.Name = "TextBoxTextFile"
        '
        'ButtonSelectExcelFile
        '
        resources.ApplyResources(Me.ButtonSelectExcelFile, "ButtonSelectExcelFile")
        Me.ButtonSelectExcelFile.Name = "ButtonSelectExcelFile"
        '
        'TextBoxExcelFile
        '
        resources.ApplyResources(Me.TextBoxExcelFile, "TextBoxExcelFile")
        Me.TextBoxExcelFile.Name = "TextBoxExcelFile"
        '
        'RadioButtonTextFile
        '
        resources.ApplyResources(Me.RadioButtonTextFile, "RadioButtonTextFile")
        Me.RadioButtonTextFile.Name = "RadioButtonTextFile"
        '
        'RadioButtonExcel
        '
        resources.ApplyResources(Me.RadioButtonExcel, "RadioButtonExcel")
        Me.RadioButtonExcel.Name = "RadioButtonExcel"
        '
        'RadioButtonOLEDBCommon
        '
        resources.ApplyResources(Me.RadioButtonOLEDBCommon, "RadioButtonOLEDBCommon")
        Me.RadioButtonOLEDBCommon.Name = "RadioButtonOLEDBCommon"
        '
        'ButtonContinue
        '
        resources.ApplyResources(Me.ButtonContinue, "ButtonContinue")
        Me.ButtonContinue.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonContinue.Name = "ButtonContinue"
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.CausesValidation = False
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        '
        'FormOLEDBConnection
        '
        Me.AcceptButton = Me.ButtonContinue
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.ButtonCancel
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonContinue)
        Me.Controls.Add(Me.GroupBoxOLEDBDataConnection)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOLEDBConnection"
        Me.ShowInTaskbar = False
        Me.GroupBoxOLEDBDataConnection.ResumeLayout(False)
        Me.GroupBoxOLEDBDataConnection.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBoxOLEDBDataConnection As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonOLEDBCommon As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonContinue As System.Windows.Forms.Button
    Friend WithEvents RadioButtonExcel As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonTextFile As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents TextBoxExcelFile As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSelectExcelFile As System.Windows.Forms.Button
    Friend WithEvents ButtonSelectTextFileFolder As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CheckBoxTextFileHDRYes As System.Windows.Forms.CheckBox
    Friend WithEvents LabelTextFormat As System.Windows.Forms.Label
    Friend WithEvents LabelExcelFormat As System.Windows.Forms.Label
    Friend WithEvents ComboBoxExcelFomat As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxTextFormat As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxTextFile As System.Windows.Forms.TextBox
    Friend WithEvents LabelTextCoding As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTextCoding As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonExcel2007 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxExcel2007File As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonSelectExcel2007File As System.Windows.Forms.Button
End Class
End Namespace
