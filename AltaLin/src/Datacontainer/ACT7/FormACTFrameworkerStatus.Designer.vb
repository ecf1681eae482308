Namespace Datacontainer.ACT7
Partial Class FormACTFrameworkerStatus
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpProtocol As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents plStatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents txbProtocol As System.Windows.Forms.RichTextBox
    Friend WithEvents ContextMenuProtocol As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormACTFrameworkerStatus))
        Me.grpProtocol = New System.Windows.Forms.GroupBox
        Me.txbProtocol = New System.Windows.Forms.RichTextBox
        Me.ContextMenuProtocol = New System.Windows.Forms.ContextMenu
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuCopy = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuSelectAll = New System.Windows.Forms.MenuItem
        Me.cmdOK = New System.Windows.Forms.Button
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.plStatus = New System.Windows.Forms.StatusBarPanel
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.grpProtocol.SuspendLayout()
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpProtocol
        '
        resources.ApplyResources(Me.grpProtocol, "grpProtocol")
        Me.grpProtocol.Controls.Add(Me.txbProtocol)
        Me.grpProtocol.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProtocol.Name = "grpProtocol"
        Me.grpProtocol.TabStop = False
        '
        'txbProtocol
        '
        resources.ApplyResources(Me.txbProtocol, "txbProtocol")
        Me.txbProtocol.BackColor = System.Drawing.SystemColors.Control
        Me.txbProtocol.ContextMenu = Me.ContextMenuProtocol
        Me.txbProtocol.Name = "txbProtocol"
        Me.txbProtocol.ReadOnly = True
        '
        'ContextMenuProtocol
        '
        Me.ContextMenuProtocol.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSave, Me.MenuItem2, Me.mnuCopy, Me.MenuItem4, Me.mnuSelectAll})
        '
        'mnuSave
        '
        Me.mnuSave.Index = 0
        resources.ApplyResources(Me.mnuSave, "mnuSave")
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        resources.ApplyResources(Me.MenuItem2, "MenuItem2")
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 2
        resources.ApplyResources(Me.mnuCopy, "mnuCopy")
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        resources.ApplyResources(Me.MenuItem4, "MenuItem4")
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Index = 4
        resources.ApplyResources(Me.mnuSelectAll, "mnuSelectAll")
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
        'SaveFileDialog
        '
        resources.ApplyResources(Me.SaveFileDialog, "SaveFileDialog")
        '
        'FormACTFrameworkerStatus
        '
        Me.AcceptButton = Me.cmdOK
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.grpProtocol)
        Me.Controls.Add(Me.cmdOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormACTFrameworkerStatus"
        Me.grpProtocol.ResumeLayout(False)
        CType(Me.plStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
