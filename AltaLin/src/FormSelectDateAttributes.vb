Imports System.Windows.Forms

Public Class FormSelectDateAttributes

    ''' <summary>
    ''' Set the form icon
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormSelectDateAttributes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = ResAltaLin.IconAltaLin
    End Sub

    ''' <summary>
    ''' Validate form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreate.Click
        ' This also runs on Enter through AcceptButton, before the OK result closes the form. A
        ' blank or whitespace-only prefix becomes ResAltaLin.WordDate; other text is kept
        ' untrimmed.
        If Me.txbAttributeNamePrefix.Text.Trim = String.Empty Then Me.txbAttributeNamePrefix.Text = ResAltaLin.WordDate

    End Sub

End Class
