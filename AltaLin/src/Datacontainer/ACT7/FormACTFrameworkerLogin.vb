' Login dialog that requires a user name with non-space characters: the text box checks this when
' it loses focus, and closing the dialog repeats the check unless it was cancelled.
Namespace Datacontainer.ACT7

Public Class FormACTFrameworkerLogin

    Public Sub New(ByVal oACTFrameworker As ACTFrameworker)
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Hinzufügen von Initialisierungen nach dem InitializeComponent()-Aufruf

        Me.Icon = ResAltaLin.IconAltaLin

    End Sub


    Private Sub txbUserName_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbUserName.Validating

        If txbUserName.Text.Trim.Length = 0 Then
            Me.ErrorProvider.SetError(sender, ResACTFrameworker.ErrorProviderPleaseEnterAValidUserName)
            ' Cancelling keeps focus in the text box until a non-blank name is entered.
            e.Cancel = True
        Else
            Me.ErrorProvider.SetError(sender, String.Empty)
        End If

    End Sub


    Private Sub FormACTFrameworkerLogin_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If Me.DialogResult = DialogResult.Cancel Then Exit Sub

        ' Passing the closing event's arguments lets a blank name cancel the close itself.
        Me.txbUserName_Validating(Me.txbUserName, e)
        If e.Cancel Then Exit Sub

    End Sub

End Class

End Namespace
