' Defines an OLE DB data source through a dialog: the user builds or edits a connection string,
' composes a SQL query in a query-builder dialog, browses tables and columns in a tree, and
' previews query results. Connection strings pass through the owned DataSource object, which holds
' the plain string while the text box shows its CryptedConnectionString form; before an edit, the
' box text is written back into the DataSource. Each test, preview or schema read connects, does
' its work and disconnects, so no connection stays open between actions. Closing with any result
' other than Cancel runs the three Validating handlers in order and stops at the first failure,
' which keeps the form open.
Imports Interop.ActiveQueryBuilderXControls

Namespace Datacontainer.OLEDB
Public Class FormDataSource
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigned once in the constructor and never replaced, so every handler and the public
    ''' property work on this one instance.
    ''' </summary>
    Private m_DataSource As DataSource

#Region " Windows-Formularcode "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows-Formular-Designer erforderlich.
        InitializeComponent()

        Me.Icon = ResAltaLin.IconAltaLin

        'Hinzufügungen nach dem Aufruf von InitializeComponent()
        m_DataSource = New DataSource()

    End Sub

    'Die Componentes-Variable ist für den Windows-Formular-Designer erforderlich
    ' and must not be modified nor deleted using the code editor.
    Private components As System.ComponentModel.IContainer

#End Region

#Region "Public Properties"

    Public ReadOnly Property DataSource() As DataSource
        Get
            Return m_DataSource
        End Get
    End Property

#End Region

#Region " Events "

    ''' <summary>
    ''' Asks FormOLEDBConnection first. If that dialog returns an empty ConnectionString, the
    ''' generic data link dialog is opened instead; otherwise its string is used directly. Cancel
    ''' leaves the connection, box and tree unchanged.
    ''' </summary>
    Private Sub cmdNewConnectionString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewConnectionString.Click
        Dim dlgNewConnection As FormOLEDBConnection

        dlgNewConnection = New FormOLEDBConnection

        If dlgNewConnection.ShowDialog() = DialogResult.Cancel Then
            Return
        Else
            Dim DataLinkDialog As DataLinkDialog
            Dim sConnectionString As String

            If dlgNewConnection.ConnectionString.Equals(String.Empty) Then
                DataLinkDialog = New DataLinkDialog
                sConnectionString = DataLinkDialog.GetNewConnectionString(Me.Handle.ToInt32())
            Else
                sConnectionString = dlgNewConnection.ConnectionString
            End If

            ' A blank or whitespace-only result keeps the previous connection. An accepted one
            ' clears the tree, because the nodes there describe the previous source.
            If sConnectionString.Trim.Length > 0 Then
                m_DataSource.ConnectionString = sConnectionString
                ' The box always receives the crypted form, never the plain string; the change
                ' handler relies on this when it writes the box text back through
                ' CryptedConnectionString.
                txbConnectionString.Text = m_DataSource.CryptedConnectionString
                tvDataSource.Nodes.Clear()
            End If
        End If
    End Sub

    Private Sub cmdChangeConnectionString_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeConnectionString.Click
        Dim DataLinkDialog As New DataLinkDialog
        Dim sConnectionString As String

        ' An empty box leaves nothing to edit, so the new-connection path runs instead through a
        ' simulated click.
        If (txbConnectionString.Text.Trim.Length = 0) Then
            cmdNewConnectionString.PerformClick()
        Else
            ' Restores the DataSource from the box first, so whatever crypted text the box now
            ' holds is what gets decoded and edited.
            m_DataSource.CryptedConnectionString = txbConnectionString.Text
            sConnectionString = m_DataSource.ConnectionString

            sConnectionString = DataLinkDialog.EditConnectionString(sConnectionString, Me.Handle.ToInt32())

            ' An empty result from the edit dialog leaves the stored connection and the tree as
            ' they were.
            If (sConnectionString.Length > 0) Then
                m_DataSource.ConnectionString = sConnectionString
                txbConnectionString.Text = m_DataSource.CryptedConnectionString
                tvDataSource.Nodes.Clear()
            End If
        End If

    End Sub

    Private Sub cmdEditQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditQuery.Click
        ' EditSQLQuery hands back its input when the builder cannot connect or the query is not
        ' changed, so in those cases the box keeps its text.
        txbSQLQuery.Text = EditSQLQuery(txbSQLQuery.Text)
    End Sub

    Private Sub cmdTestQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestQuery.Click
        ' The query runs only after a connect/disconnect test succeeds, and the result tab is
        ' selected first so the list fills in view.
        If TestDataSource() Then
            Me.TabControl.SelectedTab = Me.tabResult
            TestDataQuery()
        End If
    End Sub

    Private Sub cmdNewSQLQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewSQLQuery.Click
        Dim sBackup As String
        Dim sReturnValue As String

        sBackup = txbSQLQuery.Text

        ' Starts the builder from a bare template. The result is accepted only when it is
        ' non-null, non-blank and differs from 'select * from' ignoring case and blanks, so an
        ' untouched template never overwrites the current query.
        sReturnValue = EditSQLQuery("Select * From")

        If (Not sReturnValue Is Nothing) AndAlso (Not (sReturnValue.Trim().ToLower = "select * from") And (sReturnValue.Trim.Length > 0)) Then
            txbSQLQuery.Text = sReturnValue
        End If
    End Sub

    ''' <summary>
    ''' Opens the query builder on the current connection and returns the edited SQL. It returns
    ''' sSQLQuery as given when the builder cannot connect, or the possibly widened sSQLQuery when
    ''' the user does not change the query. The builder is disposed on both paths.
    ''' </summary>
    Private Function EditSQLQuery(ByVal sSQLQuery As String) As String
        Dim ReturnValue As String
        Dim ResultException As Exception

        Dim FormQueryBuilder As FormQueryBuilder

        txbSQLQuery.Focus()

        If txbConnectionString.Text.Trim.Length = 0 Then
            MsgBox(ResOLEDB.MessageEnterFirstConnection, MsgBoxStyle.Information)
        End If

        FormQueryBuilder = New FormQueryBuilder
        FormQueryBuilder.LoadWindowsSettings()

        'Wir stellen anhand des ConnectionStrings den richtigen SQL-Syntax ein
        If txbConnectionString.Text.ToLower.IndexOf("sqloledb") >= 0 Then
            FormQueryBuilder.SetSQLSyntax(TaqbxSyntax.xsMicrosoftSQLServer)
        End If

        ' These checks are independent and all run, so the last matching substring wins; for
        ' example, text containing both 'sqloledb' and 'firebird' ends with the Firebird syntax.
        If txbConnectionString.Text.ToLower.IndexOf("mysql") >= 0 Then
            FormQueryBuilder.SetSQLSyntax(TaqbxSyntax.xsMySQL)
        End If

        If txbConnectionString.Text.ToLower.IndexOf("microsoft.jet.oledb.4.0") >= 0 Then
            FormQueryBuilder.SetSQLSyntax(TaqbxSyntax.xsMicrosoftAccessNew)
        End If

        If txbConnectionString.Text.ToLower.IndexOf("microsoft.jet.oledb.3.51") >= 0 Then
            FormQueryBuilder.SetSQLSyntax(TaqbxSyntax.xsMicrosoftAccess)
        End If

        If txbConnectionString.Text.ToLower.IndexOf("microsoft.ace.oledb.12.0") >= 0 Then
            FormQueryBuilder.SetSQLSyntax(TaqbxSyntax.xsMicrosoftAccessNew)
        End If

        If txbConnectionString.Text.ToLower.IndexOf("firebird") >= 0 Then
            FormQueryBuilder.SetSQLSyntax(TaqbxSyntax.xsFirebird)
        End If

        ' The trailing space is part of the match, so 'excel 8.0' turns on quoting of all
        ' identifiers but 'excel;' does not. This setting is independent of the syntax chosen
        ' above.
        If txbConnectionString.Text.ToLower.IndexOf("excel ") >= 0 Then
            FormQueryBuilder.QueryBuilder.QuoteAllIdentifiers = True
        End If

        With FormQueryBuilder
            ' The builder connects with the plain string from the DataSource, not the box text
            ' used above for syntax detection.
            .SetConnectionString(m_DataSource.ConnectionString)
            Try
                .QueryBuilder.Connect()
            Catch ResultException
                ' A failed connect reports the reason and returns the input unchanged without ever
                ' showing the builder.
                MsgBox(ResOLEDB.ErrorProviderCantConnectDataSource & vbNewLine & _
                       ResOLEDB.MessageCheckConnectionParameter & vbNewLine & _
                       ResultException.Message, _
                       MsgBoxStyle.Information)

                ReturnValue = sSQLQuery
                FormQueryBuilder.Dispose()
                Return ReturnValue
            End Try
        End With

        ' 'select from' in any case and with surrounding blanks is widened to the 'Select * From'
        ' template before it reaches the builder.
        If sSQLQuery.Trim.ToLower = "select from" Then
            sSQLQuery = "Select * From"
        End If

        FormQueryBuilder.SetSQLString(sSQLQuery)
        FormQueryBuilder.ShowDialog()

        ' When nothing was changed the widened input is returned, so even a cancelled edit of
        ' 'select from' comes back as 'Select * From'.
        If FormQueryBuilder.ChangeSQLQuery Then
            ReturnValue = FormQueryBuilder.QueryBuilder.FormattedSQL
        Else
            ReturnValue = sSQLQuery
        End If

        FormQueryBuilder.Dispose()
        FormQueryBuilder = Nothing

        Return ReturnValue
    End Function

    Private Sub FormDataSource_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ToolBar.TextAlign = ToolBarTextAlign.Right                   'Ambigous size of toolbar bug avoidance
        Me.ToolBar.TextAlign = ToolBarTextAlign.Underneath
    End Sub

#Region "Eingabevalidational"

    ''' <summary>
    ''' Cancel closes without checks. Otherwise the same CancelEventArgs goes to each validator in
    ''' turn (name, connection, query), so the first failure sets e.Cancel, keeps the form open and
    ''' skips the remaining checks.
    ''' </summary>
    Private Sub FormDataSource_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If DialogResult = DialogResult.Cancel Then Exit Sub

        txbDataName_Validating(Me, e)
        If e.Cancel Then Exit Sub

        txbConnectionString_Validating(Me, e)
        If e.Cancel Then Exit Sub

        txbSQLQuery_Validating(Me, e)
        If e.Cancel Then Exit Sub
    End Sub

    ''' <summary>
    ''' Trims and requires a name. The trimmed text is then passed through TrimProjectName even when
    ''' empty, and focus returns to the box on failure.
    ''' </summary>
    Private Sub txbDataName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbDataName.Validating
        With txbDataName
            .Text = .Text.Trim

            If .Text.Length = 0 Then
                ErrorProvider.SetError(txbDataName, ResOLEDB.ErrorProviderDataNameMissing)
                e.Cancel = True
            Else
                ErrorProvider.SetError(txbDataName, String.Empty)
            End If

            .Text = TrimProjectName(.Text)

            If e.Cancel Then .Focus()
        End With
    End Sub

    Private Sub txbConnectionString_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbConnectionString.Validating
        With txbConnectionString
            .Text = .Text.Trim

            If .Text.Length = 0 Then
                ErrorProvider.SetError(txbConnectionString, ResOLEDB.ErrorProviderConnectionStringMissing)
                e.Cancel = True
            Else
                ' The string is proven by one real connect and disconnect of m_DataSource, so
                ' leaving this box or closing the form can take as long as a connection attempt.
                If TestDataSource() = False Then
                    ErrorProvider.SetError(txbConnectionString, ResOLEDB.ErrorProviderCantConnectDataSource)
                    e.Cancel = True
                Else
                    ErrorProvider.SetError(txbConnectionString, String.Empty)
                End If
            End If
        End With
        ' Status text and cursor are reset on every path, including the empty-string path where
        ' TestDataSource never ran.
        plStatus.Text = ""
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only checks for a non-empty query; the SQL is not executed here.
    ''' </summary>
    Private Sub txbSQLQuery_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbSQLQuery.Validating
        With txbSQLQuery
            .Text = .Text.Trim

            If .Text.Length = 0 Then
                ErrorProvider.SetError(txbSQLQuery, ResOLEDB.ErrorProviderSQLQueryMissing)
                e.Cancel = True
            Else
                ErrorProvider.SetError(txbSQLQuery, String.Empty)
            End If

            If e.Cancel Then .Focus()
        End With
    End Sub

    'Wird das Relationstoolbar angeklickt, so können verschiedene Aktionen ausgeführt werden
    Private Sub ToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar.ButtonClick
        ' Buttons are told apart by ImageIndex, using the icoButton values: 0 reads the schema
        ' into the tree and 1 inserts the selected element.
        Select Case e.Button.ImageIndex
            Case CType(icoButton.ReadDataSourceScheme, Integer)
                Me.Cursor = Cursors.WaitCursor

                Try
                    DumpDataSourceToTreeView(tvDataSource)
                Catch ex As Exception
                    ' Schema errors are shown and swallowed, so the cursor reset below still
                    ' happens.
                    MsgBox(ex.Message)
                End Try

                Me.Cursor = Cursors.Default

            Case CType(icoButton.InsertElement, Integer)
                If txbDataSourceElement.Text.Length > 0 Then
                    ' Inserts at the caret of the query box, and any selected text stays in place.
                    ' For example, with the caret at 7 in 'Select  From', the element '[Orders]'
                    ' gives 'Select [Orders] From'.
                    txbSQLQuery.Text = txbSQLQuery.Text.Insert(txbSQLQuery.SelectionStart, txbDataSourceElement.Text)
                End If
        End Select
    End Sub

    Private Sub tvDataSource_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDataSource.AfterSelect
        ' The node kind comes from the ImageIndex set by DumpDataSourceToTreeView. A table gives
        ' '[Orders]', a field 'Id' under it gives '[Orders].[Id]' using its parent's text, and any
        ' other node clears the element box.
        Select Case e.Node.ImageIndex
            Case CType(icoTree.Table, Integer)
                txbDataSourceElement.Text = String.Format("[{0}]", e.Node.Text)
            Case CType(icoTree.Field, Integer)
                txbDataSourceElement.Text = String.Format("[{0}].[{1}]", e.Node.Parent.Text, e.Node.Text)
            Case Else
                txbDataSourceElement.Text = ""
        End Select
    End Sub

#End Region

#End Region

#Region " Private functions "

    ''' <summary>
    ''' Returns True only when IsConnected is set after Connect, then disconnects at once. DoEvents
    ''' lets the status text paint before a possibly slow connect.
    ''' </summary>
    Private Function TestDataSource() As Boolean
        Dim ReturnValue As Boolean = False

        Me.Cursor = Cursors.WaitCursor
        plStatus.Text = ResOLEDB.StatusConnecting
        Application.DoEvents()

        m_DataSource.Connect()

        If m_DataSource.IsConnected = False Then
            GoTo Terminate
        End If

        m_DataSource.Disconnect()

        'Wir brauchen zwar die Verbindung zum Test, aber keine Objekte, also können wir sie auch sofort wieder
        'schliessen
        ReturnValue = True

Terminate:
        Me.Cursor = Cursors.Default
        plStatus.Text = ""
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Reuses an open connection or opens one, runs the box SQL through the DataSource and shows at
    ''' most 100 rows in lvData. Every exit, including the GoTo failure paths, disconnects whenever
    ''' the source is still connected.
    ''' </summary>
    Private Function TestDataQuery() As Boolean
        Dim idrQuery As IDataReader
        Dim ReturnValue As Boolean = False

        Me.Cursor = Cursors.WaitCursor
        plStatus.Text = ResOLEDB.StatusConnecting

        If m_DataSource.IsConnected = False Then
            m_DataSource.Connect()
            If m_DataSource.IsConnected = False Then
                GoTo Terminate
            End If
        End If

        plStatus.Text = ResOLEDB.StatusExecutingQuery
        Application.DoEvents()

        idrQuery = m_DataSource.ExecuteSQLQuery(txbSQLQuery.Text)

        ' A null reader ends here, before the clearing below, so the list keeps its previous
        ' results.
        If idrQuery Is Nothing Then
            GoTo Terminate
        End If

        'Wir lassen einmal den Resultbereich ausdampfen
        With Me.lvData
            ' Columns are rebuilt from the reader's field names, so both items and columns are
            ' cleared first.
            .Items.Clear()
            .Columns.Clear()
            .View = View.Details
            .GridLines = True
        End With

        If DumpDataReaderToListView(idrQuery, Me.lvData) = False Then
            GoTo Terminate
        End If

        'Fertig, aufräumen und zurück ...
        ReturnValue = True

Terminate:
        If m_DataSource.IsConnected Then
            m_DataSource.Disconnect()
        End If
        Me.Cursor = Cursors.Default
        plStatus.Text = ""
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Adds a row-number column plus one column per field, then copies rows as strings. If a field
    ''' read fails, the reader is closed and False is returned, leaving the rows already added.
    ''' </summary>
    Private Function DumpDataReaderToListView(ByVal drCurrent As IDataReader, ByVal lvCurrent As ListView) As Boolean
        Dim ReturnValue As Boolean = False

        Dim iFieldCount As Integer
        Dim iCounter As Integer, iRowCounter As Integer
        Dim iDesiredRows As Integer
        Dim sCellValue As String

        Dim liElement As ListViewItem
        Dim siElement As ListViewItem.ListViewSubItem

        'Wir erstellen die View schonmal
        With lvCurrent
            If drCurrent Is Nothing Then
                GoTo Terminate
            End If

            iFieldCount = drCurrent.FieldCount

            .Columns.Add("Nr", 30, HorizontalAlignment.Right)

            'Als erstes müssen hier die Feldnamen gelesen werden und daraus die Spalten erstellt werden
            For iCounter = 0 To iFieldCount - 1
                .Columns.Add(drCurrent.GetName(iCounter), 50, HorizontalAlignment.Left)
            Next

            'Nun können wir endlich die Rows füllen
            iRowCounter = 1
            ' iRowCounter starts at 1 and must stay below 101, so rows 1 to 100 are shown; for
            ' example, a 250-row result lists 100.
            iDesiredRows = 101

            Do While drCurrent.Read And iRowCounter < iDesiredRows
                liElement = lvCurrent.Items.Add(iRowCounter.ToString)
                ' The number cell gets the control colour while each data cell is set to white
                ' individually.
                liElement.BackColor = Color.FromKnownColor(KnownColor.Control)
                liElement.UseItemStyleForSubItems = False                                       'Nötig, um eine einheitliche Backgroundfarbe in der Zeile zu kriegen

                For iCounter = 0 To iFieldCount - 1
                    Try
                        ' Each value is turned into text with ToString; a single failing field
                        ' stops the whole fill.
                        sCellValue = drCurrent.GetValue(iCounter).ToString
                    Catch ex As Exception
                        MsgBox(String.Format(ResOLEDB.MessageErrorWhileReadingFieldValue, drCurrent.GetName(iCounter)) & vbNewLine & _
                               ex.Message)
                        GoTo Terminate
                    End Try

                    siElement = liElement.SubItems.Add(sCellValue)
                    siElement.BackColor = Color.White
                Next

                iRowCounter += 1
            Loop

            ReturnValue = True

Terminate:
            If Not drCurrent.IsClosed Then
                drCurrent.Close()
            End If
        End With

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Rebuilds the tree as a root, a Tables node, one node per table and one child per column.
    ''' Each level is tagged with an icoTree image index, which tvDataSource_AfterSelect later uses
    ''' to build bracketed names. If the connection fails or the DataSource returns a null table
    ''' list or no tables, only the root remains.
    ''' </summary>
    Public Sub DumpDataSourceToTreeView(ByVal tvCurrent As TreeView)
        Dim dtTables As DataTable, dtColumns As DataTable
        Dim RootNode As TreeNode, TableRootNode As TreeNode, CurrentNode As TreeNode, ColumnsRootNode As TreeNode
        Dim iTableCounter As Integer, iColumnCounter As Integer

        tvCurrent.Nodes.Clear()

        RootNode = tvCurrent.Nodes.Add(ResOLEDB.NodeNameDataSource)
        RootNode.ImageIndex = CType(icoTree.Database, Integer)
        RootNode.SelectedImageIndex = RootNode.ImageIndex

        m_DataSource.Connect()
        If m_DataSource.IsConnected = False Then
            GoTo Terminate
        End If

        'Tabellen auslesen und als Knoten einfügen
        'Code kann man sich auch sparen, um CPU-Leistung zu sparen!
        dtTables = m_DataSource.GetTables

        If dtTables Is Nothing Then
            GoTo Terminate
        End If

        If dtTables.Rows.Count > 0 Then
            'Tabellennode erstellen
            TableRootNode = New TreeNode(ResOLEDB.NodeNameTables)
            RootNode.Nodes.Add(TableRootNode)

            TableRootNode.ImageIndex = CType(icoTree.Tables, Integer)
            TableRootNode.SelectedImageIndex = TableRootNode.ImageIndex

            'Tabellen als Objekte einfügen
            For iTableCounter = 0 To dtTables.Rows.Count - 1
                ' The table name is read from the TABLE_NAME column of the schema table.
                CurrentNode = New TreeNode(CType(dtTables.Rows(iTableCounter)("TABLE_NAME"), String))
                TableRootNode.Nodes.Add(CurrentNode)

                CurrentNode.ImageIndex = CType(icoTree.Table, Integer)
                CurrentNode.SelectedImageIndex = CurrentNode.ImageIndex

                ' One schema query runs per table, so large sources make this loop slow; the
                ' status line and DoEvents keep the form repainting meanwhile.
                dtColumns = m_DataSource.GetColumnsFromTable(CurrentNode.Text)

                For iColumnCounter = 0 To dtColumns.Rows.Count - 1
                    ' Column names are read by position, at index 3 of each schema row.
                    ColumnsRootNode = New TreeNode(CType(dtColumns.Rows(iColumnCounter)(3), String))
                    CurrentNode.Nodes.Add(ColumnsRootNode)

                    ColumnsRootNode.ImageIndex = CType(icoTree.Field, Integer)
                    ColumnsRootNode.SelectedImageIndex = ColumnsRootNode.ImageIndex
                Next

                ' iTableCounter is zero-based, so the status shows 0 of N for the first table and
                ' N-1 of N for the last.
                plStatus.Text = String.Format(ResOLEDB.StatusReadingTableStructure, iTableCounter.ToString, dtTables.Rows.Count.ToString)
                Application.DoEvents()
            Next

            'Wir expandieren noch den rootNode
            TableRootNode.Expand()
            RootNode.Expand()
        End If

Terminate:
        ' Reached on every exit, including after a failed Connect.
        m_DataSource.Disconnect()
        plStatus.Text = String.Empty
    End Sub

#End Region

#Region "Enumerations"

    ''' <summary>
    ''' These values equal the toolbar buttons' image indices, which is how ToolBar_ButtonClick
    ''' recognises each button.
    ''' </summary>
    Private Enum icoButton
        ReadDataSourceScheme = 0
        InsertElement = 1
    End Enum

    ''' <summary>
    ''' These image indices are shared by node creation and the selection handler; changing one
    ''' breaks table and field recognition.
    ''' </summary>
    Private Enum icoTree
        Database = 0
        Tables = 1
        Table = 2
        Field = 3
    End Enum

#End Region

End Class
End Namespace
