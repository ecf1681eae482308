Partial Class frmInfo
  Inherits System.Windows.Forms.Form

#Region " Windows-Code "
  'Die Objektklasse überschreibt den Löschvorgang des Formulars zur Bereinigung der Komponentenliste.
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  Friend WithEvents cmdOK As System.Windows.Forms.Button
  Friend WithEvents lbProdukt As System.Windows.Forms.Label
  Friend WithEvents lbCopyright As System.Windows.Forms.Label
  Friend WithEvents grpProgrammdetails As System.Windows.Forms.GroupBox
  Friend WithEvents txbProgrammdetails As System.Windows.Forms.TextBox
  Friend WithEvents ilBanner As System.Windows.Forms.ImageList
  Friend WithEvents picBanner As System.Windows.Forms.PictureBox
  Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
  Friend WithEvents txbVersion As System.Windows.Forms.TextBox
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents cmdReset As System.Windows.Forms.Button
  Friend WithEvents txbRemotingHost As System.Windows.Forms.TextBox
  Friend WithEvents cmdTest As System.Windows.Forms.Button
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfo))
    Me.cmdOK = New System.Windows.Forms.Button
    Me.lbProdukt = New System.Windows.Forms.Label
    Me.picBanner = New System.Windows.Forms.PictureBox
    Me.lbCopyright = New System.Windows.Forms.Label
    Me.grpProgrammdetails = New System.Windows.Forms.GroupBox
    Me.txbProgrammdetails = New System.Windows.Forms.TextBox
    Me.ilBanner = New System.Windows.Forms.ImageList(Me.components)
    Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
    Me.txbVersion = New System.Windows.Forms.TextBox
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.cmdTest = New System.Windows.Forms.Button
    Me.txbRemotingHost = New System.Windows.Forms.TextBox
    Me.cmdReset = New System.Windows.Forms.Button
    CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpProgrammdetails.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'cmdOK
    '
    resources.ApplyResources(Me.cmdOK, "cmdOK")
    Me.cmdOK.Name = "cmdOK"
    '
    'lbProdukt
    '
    resources.ApplyResources(Me.lbProdukt, "lbProdukt")
    Me.lbProdukt.Name = "lbProdukt"
    '
    'picBanner
    '
    resources.ApplyResources(Me.picBanner, "picBanner")
    Me.picBanner.Name = "picBanner"
    Me.picBanner.TabStop = False
    Me.ToolTip.SetToolTip(Me.picBanner, resources.GetString("picBanner.ToolTip"))
    '
    'lbCopyright
    '
    resources.ApplyResources(Me.lbCopyright, "lbCopyright")
    Me.lbCopyright.Name = "lbCopyright"
    '
    'grpProgrammdetails
    '
    resources.ApplyResources(Me.grpProgrammdetails, "grpProgrammdetails")
    Me.grpProgrammdetails.Controls.Add(Me.txbProgrammdetails)
    Me.grpProgrammdetails.Name = "grpProgrammdetails"
    Me.grpProgrammdetails.TabStop = False
    '
    'txbProgrammdetails
    '
    resources.ApplyResources(Me.txbProgrammdetails, "txbProgrammdetails")
    Me.txbProgrammdetails.Name = "txbProgrammdetails"
    Me.txbProgrammdetails.ReadOnly = True
    '
    'ilBanner
    '
    Me.ilBanner.ImageStream = CType(resources.GetObject("ilBanner.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ilBanner.TransparentColor = System.Drawing.Color.Transparent
    Me.ilBanner.Images.SetKeyName(0, "")
    Me.ilBanner.Images.SetKeyName(1, "")
    Me.ilBanner.Images.SetKeyName(2, "")
    '
    'txbVersion
    '
    Me.txbVersion.BorderStyle = System.Windows.Forms.BorderStyle.None
    resources.ApplyResources(Me.txbVersion, "txbVersion")
    Me.txbVersion.Name = "txbVersion"
    Me.txbVersion.ReadOnly = True
    '
    'GroupBox1
    '
    resources.ApplyResources(Me.GroupBox1, "GroupBox1")
    Me.GroupBox1.Controls.Add(Me.cmdTest)
    Me.GroupBox1.Controls.Add(Me.txbRemotingHost)
    Me.GroupBox1.Controls.Add(Me.cmdReset)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.TabStop = False
    '
    'cmdTest
    '
    resources.ApplyResources(Me.cmdTest, "cmdTest")
    Me.cmdTest.DialogResult = System.Windows.Forms.DialogResult.Ignore
    Me.cmdTest.Name = "cmdTest"
    '
    'txbRemotingHost
    '
    resources.ApplyResources(Me.txbRemotingHost, "txbRemotingHost")
    Me.txbRemotingHost.Name = "txbRemotingHost"
    Me.txbRemotingHost.ReadOnly = True
    '
    'cmdReset
    '
    resources.ApplyResources(Me.cmdReset, "cmdReset")
    Me.cmdReset.DialogResult = System.Windows.Forms.DialogResult.Retry
    Me.cmdReset.Name = "cmdReset"
    '
    'frmInfo
    '
    Me.AcceptButton = Me.cmdOK
    resources.ApplyResources(Me, "$this")
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.txbVersion)
    Me.Controls.Add(Me.grpProgrammdetails)
    Me.Controls.Add(Me.lbCopyright)
    Me.Controls.Add(Me.picBanner)
    Me.Controls.Add(Me.lbProdukt)
    Me.Controls.Add(Me.cmdOK)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmInfo"
    CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpProgrammdetails.ResumeLayout(False)
    Me.grpProgrammdetails.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

#End Region

End Class
