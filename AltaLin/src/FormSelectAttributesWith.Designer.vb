<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectAttributesWith
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSelectAttributesWith))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdCreate = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ckConvertToSingleValueAttribute = New System.Windows.Forms.CheckBox
        Me.optWithMultiValues = New System.Windows.Forms.RadioButton
        Me.optAtLeastOneValueIsEmpty = New System.Windows.Forms.RadioButton
        Me.optWithAllValuesAreEmpty = New System.Windows.Forms.RadioButton
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.lbBanner = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdCreate
        '
        resources.ApplyResources(Me.cmdCreate, "cmdCreate")
        Me.cmdCreate.CausesValidation = False
        Me.cmdCreate.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdCreate.Name = "cmdCreate"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.ckConvertToSingleValueAttribute)
        Me.GroupBox1.Controls.Add(Me.optWithMultiValues)
        Me.GroupBox1.Controls.Add(Me.optAtLeastOneValueIsEmpty)
        Me.GroupBox1.Controls.Add(Me.optWithAllValuesAreEmpty)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'ckConvertToSingleValueAttribute
        '
        resources.ApplyResources(Me.ckConvertToSingleValueAttribute, "ckConvertToSingleValueAttribute")
        Me.ckConvertToSingleValueAttribute.Name = "ckConvertToSingleValueAttribute"
        Me.ckConvertToSingleValueAttribute.UseVisualStyleBackColor = True
        '
        'optWithMultiValues
        '
        resources.ApplyResources(Me.optWithMultiValues, "optWithMultiValues")
        Me.optWithMultiValues.Name = "optWithMultiValues"
        Me.optWithMultiValues.UseVisualStyleBackColor = True
        '
        'optAtLeastOneValueIsEmpty
        '
        resources.ApplyResources(Me.optAtLeastOneValueIsEmpty, "optAtLeastOneValueIsEmpty")
        Me.optAtLeastOneValueIsEmpty.Name = "optAtLeastOneValueIsEmpty"
        Me.optAtLeastOneValueIsEmpty.UseVisualStyleBackColor = True
        '
        'optWithAllValuesAreEmpty
        '
        resources.ApplyResources(Me.optWithAllValuesAreEmpty, "optWithAllValuesAreEmpty")
        Me.optWithAllValuesAreEmpty.Checked = True
        Me.optWithAllValuesAreEmpty.Name = "optWithAllValuesAreEmpty"
        Me.optWithAllValuesAreEmpty.TabStop = True
        Me.optWithAllValuesAreEmpty.UseVisualStyleBackColor = True
        '
        'picBanner
        '
        Me.picBanner.Image = AltaLinCommandImage.SelectAttributesWith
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
        'FormSelectAttributesWith
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdCreate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectAttributesWith"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdCreate As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents optAtLeastOneValueIsEmpty As System.Windows.Forms.RadioButton
    Friend WithEvents optWithAllValuesAreEmpty As System.Windows.Forms.RadioButton
    Friend WithEvents optWithMultiValues As System.Windows.Forms.RadioButton
    Friend WithEvents ckConvertToSingleValueAttribute As System.Windows.Forms.CheckBox
End Class
