' Dialog that lets the user choose and name an address database: either a database file picked
' with a file dialog, or a server database described by a connection string edited in a data link
' dialog. Everything chosen ends up in a single DataSource object, which callers read through the
' read-only property after the form closes. The connection string box holds the crypted form, and
' it is converted through the DataSource's CryptedConnectionString and ConnectionString
' properties. The fields can also be filled from the database currently used by an
' AdressPLUSApplication. When the form closes with any result other than Cancel, the fields are
' validated, the DataSource is filled from the active tab, and a trial connection decides whether
' the form may close.
#Region "usings"
Imports System.IO
Imports APDatabaseManagerModuleLib
Imports APDatabaseLib
#End Region

Namespace Datacontainer.AdressPLUS
Public Class FormDataSource

#Region "Members"
    ''' <summary>
    ''' Filled by the connection string editor and by the Closing handler, and read by
    ''' TestDataSource and by callers through the DataSource property.
    ''' </summary>
    Private m_DataSource As DataSource
#End Region

#Region "ctor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Icon = ResAltaLin.IconAltaLin
        ' Created in the constructor, so the property never returns Nothing, even before the user
        ' has chosen anything.
        m_DataSource = New DataSource()
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property DataSource() As DataSource
        Get
            Return m_DataSource
        End Get
    End Property
#End Region

#Region "Event receiver"
    Private Sub cmdNewConnectionString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewConnectionString.Click
        ' Puts the empty template into the box and then opens it in the editor through the change
        ' button's handler.
        txbConnectionString.Text = ResAdressPLUS.DefaultADLConnectionStringEmpty
        cmdChangeConnectionString.PerformClick()
    End Sub

    Private Sub cmdChangeConnectionString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeConnectionString.Click
        Dim oDataLinkDialog As DataLinkDialog
        Dim sConnectionString As String
        oDataLinkDialog = New DataLinkDialog
        ' A blank box is sent to the New handler, which writes the template and then comes back
        ' into this handler with it.
        If txbConnectionString.Text.Trim.Length = 0 Then cmdNewConnectionString.PerformClick() : Exit Sub
        ' The box text is assigned as the crypted form and read back as ConnectionString, so the
        ' editor gets the plain form.
        m_DataSource.CryptedConnectionString = txbConnectionString.Text
        sConnectionString = m_DataSource.ConnectionString
        sConnectionString = oDataLinkDialog.EditConnectionString(sConnectionString)
        ' An empty result from the editor leaves the box as it was, although the DataSource
        ' already holds the value assigned above.
        If sConnectionString.Length <= 0 Then Exit Sub
        m_DataSource.ConnectionString = sConnectionString
        ' The box always shows the crypted form of the edited string.
        txbConnectionString.Text = m_DataSource.CryptedConnectionString
    End Sub

    Private Sub cmdSelectDatabaseFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectDatabaseFileName.Click
        With OpenFileDialog
            .CheckFileExists = True
            .CheckPathExists = True
            .Multiselect = False
            .Filter = ResAdressPLUS.FileDialogFilterAPADRDatabase
            .Title = ResAdressPLUS.FileDialogTitleAPADRDatabase
            ' The remembered folder is used only if it still exists; otherwise the dialog starts
            ' in the user's Personal folder.
            If Directory.Exists(g_Configuration.AdressPlus.DefaultDatabaseFolder) Then
                .InitialDirectory = g_Configuration.AdressPlus.DefaultDatabaseFolder
            Else
                .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            End If
            If .ShowDialog = DialogResult.Cancel Then Exit Sub
            ' The folder of the chosen file is remembered in the shared configuration for the next
            ' time the dialog opens.
            g_Configuration.AdressPlus.DefaultDatabaseFolder = Path.GetDirectoryName(.FileName)
            If txbADRFile.Text <> .FileName Then txbADRFile.Text = .FileName
        End With 'OpenFileDialog
    End Sub

    Private Sub cmdUseCurrentDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUseCurrentDatabase.Click
        Dim oAdressPLUS As AdressPLUSApplication

        oAdressPLUS = New AdressPLUSApplication()
        Me.Cursor = Cursors.WaitCursor
        plStatus.Text = ResAdressPLUS.StatusConnecting
        ' Lets the wait cursor and status text appear before the calls below, which may block.
        Application.DoEvents()
        Try
            ' Each failed check leaves the fields unchanged without any message, and the Finally
            ' block still restores the cursor and the status text.
            If oAdressPLUS Is Nothing Then Exit Sub
            If oAdressPLUS.IsInstalled() = False Then Exit Sub
            If oAdressPLUS.IsRunning() = False Then Exit Sub
            oAdressPLUS.Connect()
            If oAdressPLUS.IsConnected = False Then Exit Sub
            ' Only Access and SQL databases fill fields; any other type changes nothing before the
            ' disconnect.
            Select Case oAdressPLUS.DatabaseType
                Case APDatabaseTypes.Access
                    TabControl.SelectedTab = tpADRDatabase
                    ' The extension is swapped in any case, e.g. C:\Data\Kunden.ADI becomes
                    ' C:\Data\Kunden.adr.
                    txbADRFile.Text = System.Text.RegularExpressions.Regex.Replace(oAdressPLUS.DatabaseFileName, "\.adi$", ".adr", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    txbSourceName.Text = oAdressPLUS.DatabaseName
                Case APDatabaseTypes.SQL
                    TabControl.SelectedTab = tpADLDatabase
                    ' The template gets the server, the database name and the SQL login in that
                    ' order, and the result is shown as plain text.
                    txbConnectionString.Text = String.Format(ResAdressPLUS.DefaultADLConnectionString, oAdressPLUS.DatabaseServer, oAdressPLUS.DatabaseName, oAdressPLUS.DatabaseSQLLogin)
                    txbSourceName.Text = oAdressPLUS.DatabaseName
            End Select
            oAdressPLUS.Disconnect()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
            plStatus.Text = String.Empty
        End Try
    End Sub

    Private Sub FormDataSource_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancel closes the form without validation; any other result must pass every check below.
        If DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub 'User pressed the Cancel button
        'Validate DataName
        txbSourceName_Validating(Me, e)
        If e.Cancel Then Exit Sub

        If TabControl.SelectedTab Is tpADRDatabase Then
            'Validate DatabaseFilename
            txbADRFile_Validating(Me, e)
            If e.Cancel Then Exit Sub
            'Save SourceName, DatabaseFilename and DatabasePassword
            m_DataSource.ConnectionString = GetADRConnectionString()
            If TestDataSource() = False Then
                e.Cancel = True
                ErrorProvider.SetError(txbADRFile, ResAdressPLUS.MessageCantConnectDataSource)
            End If
        Else
            'Validate ConnectionString
            txbConnectionString_Validating(Me, e)
            If e.Cancel Then Exit Sub
            'Save SourceName and ConnectionString
            m_DataSource.CryptedConnectionString = txbConnectionString.Text
            If TestDataSource() = False Then
                e.Cancel = True
                ErrorProvider.SetError(txbConnectionString, ResAdressPLUS.MessageCantConnectDataSource)
            End If
        End If
    End Sub

    Private Sub txbSourceName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbSourceName.Validating
        With txbSourceName
            .Text = .Text.Trim
            If .Text.Length = 0 Then
                ErrorProvider.SetError(txbSourceName, ResAdressPLUS.ErrorProviderDataNameMissing)
                e.Cancel = True
            Else
                ErrorProvider.SetError(txbSourceName, String.Empty)
            End If

            ' TrimProjectName runs even when the empty-name error has been set, and the field is
            ' then focused so the user can correct it.
            .Text = TrimProjectName(.Text)
            If e.Cancel Then .Focus()
        End With 'txbSourceName
    End Sub

    Private Sub txbADRFile_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbADRFile.Validating
        With txbADRFile
            ' A hidden field on the other tab must not block leaving the control or closing the
            ' form.
            If TabControl.SelectedTab IsNot tpADRDatabase Then Exit Sub
            With txbADRFile
                .Text = .Text.Trim
                If .Text.Length = 0 Then
                    ErrorProvider.SetError(txbADRFile, ResAdressPLUS.ErrorProviderDatabaseFileNameMissing)
                    e.Cancel = True
                Else
                    Me.Cursor = Cursors.WaitCursor
                    ' A missing file cancels the closing, just as an empty name does, and the
                    ' error stays on the field until a later check passes.
                    If File.Exists(.Text) = False Then
                        ErrorProvider.SetError(txbADRFile, ResAdressPLUS.ErrorProviderDatabaseFileDoesNotExist)
                        e.Cancel = True
                    End If
                    Me.Cursor = Cursors.Default
                End If
                If e.Cancel = True Then
                    .Focus()
                Else
                    ErrorProvider.SetError(txbADRFile, String.Empty)
                End If
            End With 'txbADRFile
        End With 'txbADRFile
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only when the Closing handler calls it.
    ''' </summary>
    Private Sub txbConnectionString_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        With txbConnectionString
            If TabControl.SelectedTab IsNot tpADLDatabase Then Exit Sub
            With txbConnectionString
                .Text = .Text.Trim
                If .Text.Length = 0 Then
                    ErrorProvider.SetError(txbConnectionString, ResAdressPLUS.ErrorProviderConnectionStringMissing)
                    e.Cancel = True
                End If
            End With 'txbConnectionString
        End With 'txbConnectionString
    End Sub
#End Region

#Region "Implementation"
    ''' <summary>
    ''' Uses the DataSource as it is set at the time of the call, copies the name into it, and
    ''' decides the result only by IsConnected after Connect.
    ''' </summary>
    Private Function TestDataSource() As Boolean
        Dim bSuccess As Boolean = False
        Me.Cursor = Cursors.WaitCursor
        plStatus.Text = ResAdressPLUS.StatusConnecting
        Application.DoEvents()

        'Try to connect to the database
        m_DataSource.Name = txbSourceName.Text
        m_DataSource.Connect()

        If m_DataSource.IsConnected() = False Then
            'Connection is not OK
        Else
            bSuccess = True
        End If
        Me.Cursor = Cursors.Default
        plStatus.Text = String.Empty
        ' The trial connection is closed again on both outcomes, so the caller gets back a
        ' disconnected DataSource.
        m_DataSource.Disconnect()
        Return bSuccess
    End Function

    Private Function GetADRConnectionString() As String
        ' Double quotes in the password are doubled, so ab"c becomes ab""c, which is the escaping
        ' quoted values in connection strings use.
        Return String.Format(ResAdressPLUS.DefaultADRConnectionString, txbADRFile.Text, txbADRFilePassword.Text.Replace("""", """"""))
    End Function
#End Region

End Class
End Namespace
