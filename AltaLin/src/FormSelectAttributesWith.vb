Imports System.Windows.Forms

Public Class FormSelectAttributesWith

    ''' <summary>
    ''' Set the form icon and checkbox state
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormSelectAttributesWith_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = ResAltaLin.IconAltaLin
        ' The designer checks optWithAllValuesAreEmpty, which has no handler here, so the checkbox
        ' state must be set now or it starts enabled.
        ValidateCheckBoxes()
    End Sub

    ''' <summary>
    ''' Close form with DialogResult.OK
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Close form with DialogResult.Cancel
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validate the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optWithMultiValues_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWithMultiValues.CheckedChanged
        ' This fires on both check and uncheck, so choosing either other option disables the
        ' checkbox again.
        ValidateCheckBoxes()
    End Sub

    ''' <summary>
    ''' Validate form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValidateCheckBoxes()
        ' Disabling leaves the Checked value as it was.
        Me.ckConvertToSingleValueAttribute.Enabled = optWithMultiValues.Checked
    End Sub

End Class
