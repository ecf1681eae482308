Namespace Datacontainer.ACT7
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormACTFrameworkerAccessSettings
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormACTFrameworkerAccessSettings))
        Me.ButtonAccept = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.grpAccess = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanelMain = New System.Windows.Forms.TableLayoutPanel()
        Me.ListViewAccessor = New System.Windows.Forms.ListView()
        Me.ImageListAccessor = New System.Windows.Forms.ImageList(Me.components)
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonAddAccess = New System.Windows.Forms.Button()
        Me.ButtonRemoveAccess = New System.Windows.Forms.Button()
        Me.TabControlSource = New System.Windows.Forms.TabControl()
        Me.TabPageSourceUser = New System.Windows.Forms.TabPage()
        Me.ListBoxUser = New System.Windows.Forms.ListBox()
        Me.TabPageSourceTeam = New System.Windows.Forms.TabPage()
        Me.ListBoxTeam = New System.Windows.Forms.ListBox()
        Me.RadioButtonSetCustomAccess = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSetPublicAccess = New System.Windows.Forms.RadioButton()
        Me.lbDatabaseInfo = New System.Windows.Forms.Label()
        Me.picBanner = New System.Windows.Forms.PictureBox()
        Me.lbBanner = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grpAccess.SuspendLayout()
        Me.TableLayoutPanelMain.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabControlSource.SuspendLayout()
        Me.TabPageSourceUser.SuspendLayout()
        Me.TabPageSourceTeam.SuspendLayout()
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonAccept
        '
        resources.ApplyResources(Me.ButtonAccept, "ButtonAccept")
        Me.ButtonAccept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonAccept.Name = "ButtonAccept"
        '
        'ButtonCancel
        '
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.CausesValidation = False
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Name = "ButtonCancel"
        '
        'grpAccess
        '
        resources.ApplyResources(Me.grpAccess, "grpAccess")
        Me.grpAccess.Controls.Add(Me.TableLayoutPanelMain)
        Me.grpAccess.Controls.Add(Me.RadioButtonSetCustomAccess)
        Me.grpAccess.Controls.Add(Me.RadioButtonSetPublicAccess)
        Me.grpAccess.Controls.Add(Me.lbDatabaseInfo)
        Me.grpAccess.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpAccess.Name = "grpAccess"
        Me.grpAccess.TabStop = False
        '
        'TableLayoutPanelMain
        '
        resources.ApplyResources(Me.TableLayoutPanelMain, "TableLayoutPanelMain")
        Me.TableLayoutPanelMain.Controls.Add(Me.ListViewAccessor, 2, 0)
        Me.TableLayoutPanelMain.Controls.Add(Me.TableLayoutPanel2, 1, 0)
        Me.TableLayoutPanelMain.Controls.Add(Me.TabControlSource, 0, 0)
        Me.TableLayoutPanelMain.Name = "TableLayoutPanelMain"
        '
        'ListViewAccessor
        '
        resources.ApplyResources(Me.ListViewAccessor, "ListViewAccessor")
        Me.ListViewAccessor.Name = "ListViewAccessor"
        Me.ListViewAccessor.SmallImageList = Me.ImageListAccessor
        Me.ListViewAccessor.UseCompatibleStateImageBehavior = False
        Me.ListViewAccessor.View = System.Windows.Forms.View.Details
        '
        'ImageListAccessor
        '
        Me.ImageListAccessor.ImageStream = CType(resources.GetObject("ImageListAccessor.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListAccessor.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListAccessor.Images.SetKeyName(0, "2115_ACT_User.png")
        Me.ImageListAccessor.Images.SetKeyName(1, "2116_ACT_Team.png")
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonAddAccess, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonRemoveAccess, 0, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'ButtonAddAccess
        '
        resources.ApplyResources(Me.ButtonAddAccess, "ButtonAddAccess")
        Me.ButtonAddAccess.Name = "ButtonAddAccess"
        Me.ButtonAddAccess.UseVisualStyleBackColor = True
        '
        'ButtonRemoveAccess
        '
        resources.ApplyResources(Me.ButtonRemoveAccess, "ButtonRemoveAccess")
        Me.ButtonRemoveAccess.Name = "ButtonRemoveAccess"
        Me.ButtonRemoveAccess.UseVisualStyleBackColor = True
        '
        'TabControlSource
        '
        resources.ApplyResources(Me.TabControlSource, "TabControlSource")
        Me.TabControlSource.Controls.Add(Me.TabPageSourceUser)
        Me.TabControlSource.Controls.Add(Me.TabPageSourceTeam)
        Me.TabControlSource.ImageList = Me.ImageListAccessor
        Me.TabControlSource.Name = "TabControlSource"
        Me.TabControlSource.SelectedIndex = 0
        '
        'TabPageSourceUser
        '
        Me.TabPageSourceUser.Controls.Add(Me.ListBoxUser)
        resources.ApplyResources(Me.TabPageSourceUser, "TabPageSourceUser")
        Me.TabPageSourceUser.Name = "TabPageSourceUser"
        Me.TabPageSourceUser.UseVisualStyleBackColor = True
        '
        'ListBoxUser
        '
        resources.ApplyResources(Me.ListBoxUser, "ListBoxUser")
        Me.ListBoxUser.FormattingEnabled = True
        Me.ListBoxUser.Name = "ListBoxUser"
        '
        'TabPageSourceTeam
        '
        Me.TabPageSourceTeam.Controls.Add(Me.ListBoxTeam)
        resources.ApplyResources(Me.TabPageSourceTeam, "TabPageSourceTeam")
        Me.TabPageSourceTeam.Name = "TabPageSourceTeam"
        Me.TabPageSourceTeam.UseVisualStyleBackColor = True
        '
        'ListBoxTeam
        '
        resources.ApplyResources(Me.ListBoxTeam, "ListBoxTeam")
        Me.ListBoxTeam.FormattingEnabled = True
        Me.ListBoxTeam.Name = "ListBoxTeam"
        '
        'RadioButtonSetCustomAccess
        '
        resources.ApplyResources(Me.RadioButtonSetCustomAccess, "RadioButtonSetCustomAccess")
        Me.RadioButtonSetCustomAccess.Name = "RadioButtonSetCustomAccess"
        Me.RadioButtonSetCustomAccess.UseVisualStyleBackColor = True
        '
        'RadioButtonSetPublicAccess
        '
        resources.ApplyResources(Me.RadioButtonSetPublicAccess, "RadioButtonSetPublicAccess")
        Me.RadioButtonSetPublicAccess.Checked = True
        Me.RadioButtonSetPublicAccess.Name = "RadioButtonSetPublicAccess"
        Me.RadioButtonSetPublicAccess.TabStop = True
        Me.RadioButtonSetPublicAccess.UseVisualStyleBackColor = True
        '
        'lbDatabaseInfo
        '
        Me.lbDatabaseInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.lbDatabaseInfo, "lbDatabaseInfo")
        Me.lbDatabaseInfo.Name = "lbDatabaseInfo"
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
        'ErrorProvider
        '
        Me.ErrorProvider.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider, "ErrorProvider")
        '
        'FormACTFrameworkerAccessSettings
        '
        Me.AcceptButton = Me.ButtonAccept
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.ButtonCancel
        Me.Controls.Add(Me.picBanner)
        Me.Controls.Add(Me.lbBanner)
        Me.Controls.Add(Me.grpAccess)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonAccept)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormACTFrameworkerAccessSettings"
        Me.ShowInTaskbar = False
        Me.grpAccess.ResumeLayout(False)
        Me.grpAccess.PerformLayout()
        Me.TableLayoutPanelMain.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TabControlSource.ResumeLayout(False)
        Me.TabPageSourceUser.ResumeLayout(False)
        Me.TabPageSourceTeam.ResumeLayout(False)
        CType(Me.picBanner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonAccept As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents grpAccess As System.Windows.Forms.GroupBox
    Friend WithEvents lbDatabaseInfo As System.Windows.Forms.Label
    Friend WithEvents picBanner As System.Windows.Forms.PictureBox
    Friend WithEvents lbBanner As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ListBoxUser As System.Windows.Forms.ListBox
    Friend WithEvents RadioButtonSetCustomAccess As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSetPublicAccess As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonRemoveAccess As System.Windows.Forms.Button
    Friend WithEvents ButtonAddAccess As System.Windows.Forms.Button
    Friend WithEvents ListBoxTeam As System.Windows.Forms.ListBox
    Friend WithEvents TabControlSource As System.Windows.Forms.TabControl
    Friend WithEvents TabPageSourceUser As System.Windows.Forms.TabPage
    Friend WithEvents TabPageSourceTeam As System.Windows.Forms.TabPage
    Friend WithEvents ListViewAccessor As System.Windows.Forms.ListView
    Friend WithEvents ImageListAccessor As System.Windows.Forms.ImageList
    Friend WithEvents TableLayoutPanelMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
End Class
End Namespace
