Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectDateAttributes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSelectDateAttributes))
        Me.picBanner = New System.Windows.Forms.PictureBox
        Me.lbBanner = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ckbAgeInDays = New System.Windows.Forms.CheckBox
        Me.ckbDayOfYear = New System.Windows.Forms.CheckBox
        Me.ckbCalendarWeekISO = New System.Windows.Forms.CheckBox
        Me.ckbWeekDay = New System.Windows.Forms.CheckBox
        Me.ckbCalendarWeek = New System.Windows.Forms.CheckBox
        Me.ckbQuarter = New System.Windows.Forms.CheckBox
        Me.ckbDay = New System.Windows.Forms.CheckBox
        Me.ckbMonth = New System.Windows.Forms.CheckBox
        Me.ckbYear = New System.Windows.Forms.CheckBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdCreate = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txbAttributeNamePrefix = New System.Windows.Forms.TextBox
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'picBanner
        '
        Me.picBanner.Image = AltaLinCommandImage.CreateDateAttributes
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
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.ckbAgeInDays)
        Me.GroupBox1.Controls.Add(Me.ckbDayOfYear)
        Me.GroupBox1.Controls.Add(Me.ckbCalendarWeekISO)
        Me.GroupBox1.Controls.Add(Me.ckbWeekDay)
        Me.GroupBox1.Controls.Add(Me.ckbCalendarWeek)
        Me.GroupBox1.Controls.Add(Me.ckbQuarter)
        Me.GroupBox1.Controls.Add(Me.ckbDay)
        Me.GroupBox1.Controls.Add(Me.ckbMonth)
        Me.GroupBox1.Controls.Add(Me.ckbYear)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'ckbAgeInDays
        '
        resources.ApplyResources(Me.ckbAgeInDays, "ckbAgeInDays")
        Me.ckbAgeInDays.Name = "ckbAgeInDays"
        Me.ckbAgeInDays.UseVisualStyleBackColor = True
        '
        'ckbDayOfYear
        '
        resources.ApplyResources(Me.ckbDayOfYear, "ckbDayOfYear")
        Me.ckbDayOfYear.Name = "ckbDayOfYear"
        Me.ckbDayOfYear.UseVisualStyleBackColor = True
        '
        'ckbCalendarWeekISO
        '
        resources.ApplyResources(Me.ckbCalendarWeekISO, "ckbCalendarWeekISO")
        Me.ckbCalendarWeekISO.Name = "ckbCalendarWeekISO"
        Me.ckbCalendarWeekISO.UseVisualStyleBackColor = True
        '
        'ckbWeekDay
        '
        resources.ApplyResources(Me.ckbWeekDay, "ckbWeekDay")
        Me.ckbWeekDay.Name = "ckbWeekDay"
        Me.ckbWeekDay.UseVisualStyleBackColor = True
        '
        'ckbCalendarWeek
        '
        resources.ApplyResources(Me.ckbCalendarWeek, "ckbCalendarWeek")
        Me.ckbCalendarWeek.Name = "ckbCalendarWeek"
        Me.ckbCalendarWeek.UseVisualStyleBackColor = True
        '
        'ckbQuarter
        '
        resources.ApplyResources(Me.ckbQuarter, "ckbQuarter")
        Me.ckbQuarter.Name = "ckbQuarter"
        Me.ckbQuarter.UseVisualStyleBackColor = True
        '
        'ckbDay
        '
        resources.ApplyResources(Me.ckbDay, "ckbDay")
        Me.ckbDay.Checked = True
        Me.ckbDay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbDay.Name = "ckbDay"
        Me.ckbDay.UseVisualStyleBackColor = True
        '
        'ckbMonth
        '
        resources.ApplyResources(Me.ckbMonth, "ckbMonth")
        Me.ckbMonth.Checked = True
        Me.ckbMonth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbMonth.Name = "ckbMonth"
        Me.ckbMonth.UseVisualStyleBackColor = True
        '
        'ckbYear
        '
        resources.ApplyResources(Me.ckbYear, "ckbYear")
        Me.ckbYear.Checked = True
        Me.ckbYear.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbYear.Name = "ckbYear"
        Me.ckbYear.UseVisualStyleBackColor = True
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
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.txbAttributeNamePrefix)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'txbAttributeNamePrefix
        '
        resources.ApplyResources(Me.txbAttributeNamePrefix, "txbAttributeNamePrefix")
        Me.txbAttributeNamePrefix.Name = "txbAttributeNamePrefix"
        '
        'FormSelectDateAttributes
        '
        Me.AcceptButton = Me.cmdCreate
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdCreate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectDateAttributes"
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdCreate As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ckbQuarter As System.Windows.Forms.CheckBox
    Friend WithEvents ckbDay As System.Windows.Forms.CheckBox
    Friend WithEvents ckbMonth As System.Windows.Forms.CheckBox
    Friend WithEvents ckbYear As System.Windows.Forms.CheckBox
    Friend WithEvents txbAttributeNamePrefix As System.Windows.Forms.TextBox
    Friend WithEvents ckbCalendarWeek As System.Windows.Forms.CheckBox
    Friend WithEvents ckbWeekDay As System.Windows.Forms.CheckBox
    Friend WithEvents ckbCalendarWeekISO As System.Windows.Forms.CheckBox
    Friend WithEvents ckbDayOfYear As System.Windows.Forms.CheckBox
    Friend WithEvents ckbAgeInDays As System.Windows.Forms.CheckBox
End Class
