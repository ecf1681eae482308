Namespace Datacontainer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectFieldForAttribute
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSelectFieldForAttribute))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.lbBanner = New System.Windows.Forms.Label
        Me.grpAttribute = New System.Windows.Forms.GroupBox
        Me.txbAttribute = New System.Windows.Forms.TextBox
        Me.grpFieldList = New System.Windows.Forms.GroupBox
        Me.lstFields = New System.Windows.Forms.ListBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAttribute.SuspendLayout()
        Me.grpFieldList.SuspendLayout()
        Me.SuspendLayout()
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
        'grpAttribute
        '
        resources.ApplyResources(Me.grpAttribute, "grpAttribute")
        Me.grpAttribute.Controls.Add(Me.txbAttribute)
        Me.grpAttribute.Name = "grpAttribute"
        Me.grpAttribute.TabStop = False
        Me.ToolTip.SetToolTip(Me.grpAttribute, resources.GetString("grpAttribute.ToolTip"))
        '
        'txbAttribute
        '
        resources.ApplyResources(Me.txbAttribute, "txbAttribute")
        Me.txbAttribute.Name = "txbAttribute"
        '
        'grpFieldList
        '
        resources.ApplyResources(Me.grpFieldList, "grpFieldList")
        Me.grpFieldList.Controls.Add(Me.lstFields)
        Me.grpFieldList.Name = "grpFieldList"
        Me.grpFieldList.TabStop = False
        Me.ToolTip.SetToolTip(Me.grpFieldList, resources.GetString("grpFieldList.ToolTip"))
        '
        'lstFields
        '
        resources.ApplyResources(Me.lstFields, "lstFields")
        Me.lstFields.FormattingEnabled = True
        Me.lstFields.Name = "lstFields"
        '
        'FormSelectFieldForAttribute
        '
        Me.AcceptButton = Me.cmdOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.grpFieldList)
        Me.Controls.Add(Me.grpAttribute)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectFieldForAttribute"
        Me.ShowInTaskbar = False
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAttribute.ResumeLayout(False)
        Me.grpAttribute.PerformLayout()
        Me.grpFieldList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents grpAttribute As System.Windows.Forms.GroupBox
    Friend WithEvents txbAttribute As System.Windows.Forms.TextBox
    Friend WithEvents grpFieldList As System.Windows.Forms.GroupBox
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
End Namespace
