''' <summary>
''' Dialog where the user checks exactly one color scheme in a list view, which works like a radio
''' group. Checking an item clears the others, and the user cannot clear the last checked item.
''' Closing without Cancel runs the list view's validation, which blocks the close and shows an
''' error if nothing is checked.
''' </summary>
Public Class FormSelectColorScheme

    ''' <summary>
    ''' Set while ItemCheck clears the other items. Each uncheck re-enters ItemCheck while the old
    ''' item is still the only one counted, so without this flag that uncheck would be forced back
    ''' to checked.
    ''' </summary>
    Private m_bUncheckingOthers As Boolean

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Me.Icon = ResAltaLin.IconAltaLin

    End Sub

    Private Sub lvColorSchemes_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvColorSchemes.ItemCheck
        If e.NewValue = CheckState.Checked Then
            ' Es wird ein Eintrag selektiert
            Dim oLvItem As ListViewItem
            m_bUncheckingOthers = True
            For Each oLvItem In lvColorSchemes.Items
                If oLvItem.Checked And oLvItem.Index <> e.Index Then
                    oLvItem.Checked = False
                End If
            Next
            m_bUncheckingOthers = False
        Else
            ' Es wird versucht, einen Eintrag zu deselektieren
            If Not m_bUncheckingOthers AndAlso e.CurrentValue = CheckState.Checked AndAlso lvColorSchemes.CheckedItems.Count = 1 Then e.NewValue = CheckState.Checked
        End If
    End Sub

    Private Sub FormSelectColorScheme_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancel skips validation, so the dialog can still be dismissed with nothing checked.
        If DialogResult = DialogResult.Cancel Then Exit Sub

        ' Passing the closing event's arguments lets the validation cancel the close itself.
        Call lvColorSchemes_Validating(Me, e)
    End Sub

    Private Sub lvColorSchemes_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles lvColorSchemes.Validating
        If lvColorSchemes.CheckedItems.Count = 0 Then
            ErrorProvider.SetError(lvColorSchemes, ResAltaLin.ErrorProviderSelectOneColorScheme)
            e.Cancel = True
        End If
    End Sub

End Class
