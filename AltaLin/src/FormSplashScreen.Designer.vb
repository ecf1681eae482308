Partial Public Class FormSplashScreen
    Inherits System.Windows.Forms.Form

    'Diese Methode überschreibt den Löschvorgang (Dispose), um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbCopyright As System.Windows.Forms.Label
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents lbCulture As System.Windows.Forms.Label
    Friend WithEvents lbLicense As System.Windows.Forms.Label

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbCopyright = New System.Windows.Forms.Label
        Me.lbStatus = New System.Windows.Forms.Label
        Me.lbLicense = New System.Windows.Forms.Label
        Me.lbCulture = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lbCopyright
        '
        Me.lbCopyright.Location = New System.Drawing.Point(7, 279)
        Me.lbCopyright.Name = "lbCopyright"
        Me.lbCopyright.Size = New System.Drawing.Size(384, 16)
        Me.lbCopyright.TabIndex = 1
        '
        'lbStatus
        '
        Me.lbStatus.Location = New System.Drawing.Point(150, 248)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(242, 28)
        Me.lbStatus.TabIndex = 2
        Me.lbStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbLicense
        '
        Me.lbLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lbLicense.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbLicense.Location = New System.Drawing.Point(8, 220)
        Me.lbLicense.Name = "lbLicense"
        Me.lbLicense.Size = New System.Drawing.Size(384, 16)
        Me.lbLicense.TabIndex = 3
        Me.lbLicense.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbCulture
        '
        Me.lbCulture.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lbCulture.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbCulture.Location = New System.Drawing.Point(312, 220)
        Me.lbCulture.Name = "lbCulture"
        Me.lbCulture.Size = New System.Drawing.Size(80, 16)
        Me.lbCulture.TabIndex = 4
        Me.lbCulture.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FormSplashScreen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = BackgroundImages.SplashScreen
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(400, 300)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbCulture)
        Me.Controls.Add(Me.lbLicense)
        Me.Controls.Add(Me.lbStatus)
        Me.Controls.Add(Me.lbCopyright)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSplashScreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AltaLin"
        Me.ResumeLayout(False)

    End Sub

End Class
