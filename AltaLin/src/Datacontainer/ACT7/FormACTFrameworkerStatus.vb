' Shows the progress of an ACTFrameworker job with a protocol text box. Its one button cancels
' while Running is true and otherwise hides the window. Setting Running also swaps the button
' caption. Cancelling asks for confirmation first, clears Running, then calls Cancel on the
' attached ACTFrameworker if one was set. Menu items save, select or copy the protocol text.
Namespace Datacontainer.ACT7
Public Class FormACTFrameworkerStatus
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Icon = ResAltaLin.IconAltaLin
        ' Assigns the field directly, so the button caption stays as InitializeComponent left it.
        m_bRunning = False
    End Sub
#End Region

    Private m_bRunning As Boolean
    Private m_oACTFrameworker As ACTFrameworker

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        If m_bRunning Then
            If MsgBox(ResACTFrameworker.MessageShouldJobBeCanceled, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                ' Cleared before Cancel, so the button reads OK and a later click hides the form,
                ' even when no ACTFrameworker is attached.
                Me.Running = False
                If m_oACTFrameworker IsNot Nothing Then
                    m_oACTFrameworker.Cancel()
                End If
            End If
        Else
            ' Hides rather than closes, so the instance and its protocol text can be shown again.
            Me.Hide()
        End If

    End Sub

    Public Property Running() As Boolean
        Get
            Return m_bRunning
        End Get
        Set(ByVal Value As Boolean)
            m_bRunning = Value
            If Value Then
                cmdOK.Text = ResACTFrameworker.CmdTextCancel
            Else
                cmdOK.Text = ResACTFrameworker.CmdTextOK
            End If
        End Set
    End Property

    Public Property ACTFrameworker() As ACTFrameworker
        Get
            Return m_oACTFrameworker
        End Get
        Set(ByVal Value As ACTFrameworker)
            m_oACTFrameworker = Value
        End Set
    End Property

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click

        With Me.SaveFileDialog

            ' Cancelling the dialog writes no file.
            If .ShowDialog = DialogResult.Cancel Then
                Exit Sub
            End If
            Try
                ' PlainText writes the text without its rich formatting.
                Me.txbProtocol.SaveFile(.FileName, RichTextBoxStreamType.PlainText)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End With

    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        Me.txbProtocol.SelectAll()
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Try
            ' Any copy failure is shown in a message box instead of propagating.
            Me.txbProtocol.Copy()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
End Namespace
