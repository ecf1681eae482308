' Dialog for a new project that asks for a name and an existing folder. Each field is trimmed and
' checked when it loses focus, and both checks run again on closing unless the dialog was
' cancelled. A failed check sets an error marker and cancels the event. The folder starts as the
' configured default when that exists, else My Documents, and a browse button can replace it.
Imports System.ComponentModel
Imports System.Windows.Forms
Partial Public Class FormNewProject

    Public Sub New()
        InitializeComponent()
        Me.Icon = ResAltaLin.IconAltaLin
    End Sub

    Private Sub txbProjectName_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbProjectName.Validating
        With Me.txbProjectName
            ' Trimming happens before the empty check, so a name of only spaces counts as missing.
            .Text = .Text.Trim()
            If .Text.Length = 0 Then
                Me.ErrorProvider.SetError(Me.txbProjectName, ResAltaLin.ErrorProviderProjektNameMissing)
                e.Cancel = True
            Else
                Me.ErrorProvider.SetError(Me.txbProjectName, String.Empty)

            End If
            ' The error state is decided on the trimmed text before this call, and the name is
            ' passed through ModMain.TrimProjectName even when it is empty.
            .Text = ModMain.TrimProjectName(.Text)
        End With
    End Sub

    Private Sub txbProjectFolder_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbProjectFolder.Validating
        With Me.txbProjectFolder
            .Text = .Text.Trim()
            ' The folder must be non-empty and must exist on disk; otherwise the error is shown
            ' and leaving the field is cancelled.
            If .Text.Length = 0 Then
                Me.ErrorProvider.SetError(Me.txbProjectFolder, ResAltaLin.ErrorProviderMissingProjectFolder)
                e.Cancel = True
            ElseIf Not IO.Directory.Exists(.Text) Then
                Me.ErrorProvider.SetError(Me.txbProjectFolder, ResAltaLin.ErrorProviderProjectFolderDoesNotExist)
                e.Cancel = True
            Else
                Me.ErrorProvider.SetError(Me.txbProjectFolder, String.Empty)
            End If
        End With
    End Sub

    Private Sub FormNewProject_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If Me.DialogResult = DialogResult.Cancel Then Exit Sub ' wird nicht validated wenn dialogresultat Cancel ist
        ' Both validators share the closing event args and only ever set Cancel to True, so a
        ' failure in either keeps the dialog open.
        txbProjectName_Validating(Me, e)
        txbProjectFolder_Validating(Me, e)
    End Sub

    Private Sub cmdSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectFolder.Click
        With Me.FolderBrowserDialog
            ' Browsing starts at the typed folder when it exists, else at My Documents.
            If IO.Directory.Exists(Me.txbProjectFolder.Text) Then
                .SelectedPath = Me.txbProjectFolder.Text
            Else
                .SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End If
            .RootFolder = System.Environment.SpecialFolder.Desktop
            ' A cancelled browse leaves the folder text unchanged.
            If .ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            End If
            Me.txbProjectFolder.Text = .SelectedPath
        End With
    End Sub

    Private Sub FormNewProject_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' A configured default folder is used only if it still exists.
        If System.IO.Directory.Exists(ModMain.g_Configuration.optDefaultFolderProject) Then
            Me.txbProjectFolder.Text = ModMain.g_Configuration.optDefaultFolderProject
        Else
            Me.txbProjectFolder.Text = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End If
    End Sub
End Class
