' Lets the user pick an ACT database file, shows the SQL server and database name read through
' ACTDatabase, and checks that a connection opens and that the entered user name and password are
' accepted. The browse button and each Validating handler build a fresh m_ACT from the path text.
' On the successful paths the handler connects, reads what it needs and disconnects before it
' returns. When the form closes with any result other than Cancel, the path, user name and
' credential checks run in that order on the closing event's own argument, so the first one that
' sets Cancel keeps the form open.
Imports System.IO
Imports AltaLin.Tracing
Imports AltaLin.Datacontainer.ACT7.Import

Namespace Datacontainer.ACT7
Public Class FormDataSource

    ''' <summary>
    ''' Replaced on every pick or check rather than reused, so its server and database always match
    ''' the path text at the time of that event.
    ''' </summary>
    Dim m_ACT As ACTDatabase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = ResAltaLin.IconAltaLin

    End Sub

    Private Sub cmdPADFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPADFile.Click

        With Me.OpenFileDialog
            .CheckFileExists = True
            .CheckPathExists = True
            .Multiselect = False

            .Filter = ResACTDatabase.FileDialogFilterACTDatabase
            .Title = ResACTDatabase.FileDialogTitleACTDatabase

            ' Falls back to the user's Documents folder when the remembered folder no longer
            ' exists.
            If System.IO.Directory.Exists(g_Configuration.ACT.DefaultDatabaseFolder) Then
                .InitialDirectory = g_Configuration.ACT.DefaultDatabaseFolder
            Else
                .InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            End If

            If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' The folder is remembered even when the same file is chosen again, so the next dialog
            ' opens there.
            g_Configuration.ACT.DefaultDatabaseFolder = System.IO.Path.GetDirectoryName(.FileName)

            ' Only a changed path rebuilds m_ACT and overwrites the host and database fields;
            ' re-picking the same file leaves them as they are.
            If Me.txbACTPadFile.Text <> .FileName Then
                Me.txbACTPadFile.Text = .FileName
                m_ACT = New ACTDatabase(Me.txbACTPadFile.Text)
                Me.txbHostName.Text = m_ACT.SQLServer
                Me.txbDatabaseName.Text = m_ACT.Database
            End If
        End With

    End Sub

    Private Sub txbACTPadFile_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbACTPadFile.Validating

        With Me.txbACTPadFile
            ' The trimmed text is written back, so the later File.Exists call and the checks run
            ' on closing both see the trimmed path.
            .Text = .Text.Trim()
            If .Text.Length = 0 Then
                Me.ErrorProvider.SetError(Me.txbACTPadFile, ResACTDatabase.ErrorProviderPADFileMissing)
                e.Cancel = True
                Exit Sub
            Else
                Me.ErrorProvider.SetError(Me.txbACTPadFile, String.Empty)
            End If
        End With

        ' Covers the connection attempt below, which can take a while; the early exit above never
        ' sets it.
        Me.Cursor = Cursors.WaitCursor

        If System.IO.File.Exists(Me.txbACTPadFile.Text) Then
            m_ACT = New ACTDatabase(Me.txbACTPadFile.Text)
            Me.txbHostName.Text = m_ACT.SQLServer
            Me.txbDatabaseName.Text = m_ACT.Database

            m_ACT.Connect()
            ' A failed connection sets Cancel, which keeps focus in the field or, when called from
            ' Closing, keeps the form open; the version field then keeps its previous text.
            If Not m_ACT.IsConnected() Then
                Me.ErrorProvider.SetError(Me.txbACTPadFile, String.Format(ResACTDatabase.ErrorProviderCantVerifyServerAndDatabase, m_ACT.SQLServer, m_ACT.Database))
                e.Cancel = True
            Else
                Me.txbDatabaseVersion.Text = m_ACT.GetDBVersion()
                m_ACT.Disconnect()
                Me.ErrorProvider.SetError(Me.txbACTPadFile, String.Empty)
            End If
        Else
            Me.ErrorProvider.SetError(Me.txbACTPadFile, ResACTDatabase.ErrorProviderPADFileMissing)
            e.Cancel = True
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub txbUserName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbUserName.Validating

        With Me.txbUserName
            .Text = .Text.Trim()
            If (.Text.Length = 0) Then
                Me.ErrorProvider.SetError(Me.txbUserName, ResACTDatabase.ErrorProviderPleaseEnterAValidUserName)
                e.Cancel = True
            Else
                Me.ErrorProvider.SetError(Me.txbUserName, "")
            End If
        End With

    End Sub

    ''' <summary>
    ''' Has no Handles clause and runs only from Closing, after the path and user-name checks have
    ''' passed, so the name it checks is already trimmed; the password is used exactly as typed.
    ''' </summary>
    Private Sub ACTUser_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Me.Cursor = Cursors.WaitCursor

        If System.IO.File.Exists(Me.txbACTPadFile.Text) Then
            m_ACT = New ACTDatabase(Me.txbACTPadFile.Text)
            Me.txbHostName.Text = m_ACT.SQLServer
            Me.txbDatabaseName.Text = m_ACT.Database

            m_ACT.Connect()
            If Not m_ACT.IsConnected() Then
                Me.ErrorProvider.SetError(Me.txbACTPadFile, String.Format(ResACTDatabase.ErrorProviderCantVerifyServerAndDatabase, m_ACT.SQLServer, m_ACT.Database))
                e.Cancel = True
            Else
                Me.txbDatabaseVersion.Text = m_ACT.GetDBVersion()

                ' Disconnects on both outcomes before the error provider is updated, so a rejected
                ' login leaves no open connection.
                If m_ACT.IsValdUser(Me.txbUserName.Text, Me.txbUserPassword.Text) = True Then
                    m_ACT.Disconnect()
                    Me.ErrorProvider.SetError(Me.txbUserName, String.Empty)
                Else
                    m_ACT.Disconnect()
                    Me.ErrorProvider.SetError(Me.txbUserName, ResACTDatabase.ErrorProviderPleaseEnterAValidUserName)
                    e.Cancel = True
                End If
            End If
        Else
            Me.ErrorProvider.SetError(Me.txbACTPadFile, ResACTDatabase.ErrorProviderPADFileMissing)
            e.Cancel = True
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub FormDataSource_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Cancel closes without any checks; every other result must pass all three checks.
        If Me.DialogResult = DialogResult.Cancel Then Exit Sub

        txbACTPadFile_Validating(Me, e)
        If e.Cancel = True Then Exit Sub

        txbUserName_Validating(Me, e)
        If e.Cancel = True Then Exit Sub

        ' Opens a second connection, because the path check above has already disconnected its
        ' own.
        ACTUser_Validating(Me, e)
        If e.Cancel = True Then Exit Sub

    End Sub


    Private Sub txbDatabaseVersion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txbDatabaseVersion.TextChanged

    End Sub
End Class
End Namespace
