' Hosts an ActiveQueryBuilder control in a dialog where a query is edited visually or as text,
' switched between SQL dialects and run against the data source to preview rows. The caller
' supplies the connection with SetConnectionString and the query with SetSQLString, and restores
' the layout with LoadWindowsSettings. The control's OnSQLChanged event copies the query into the
' text box, and leaving the text box writes edits back. Layout is stored in
' g_Configuration.FormQueryBuilder on closing. Selecting the data tab opens a separate ADO.NET
' connection built from the same parsed connection string and fills dsData.
Imports Interop.ActiveQueryBuilderXControls

Namespace Datacontainer.OLEDB
Public Class FormQueryBuilder
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Icon = ResAltaLin.IconAltaLin
        ' The menu must exist before SetSQLSyntax runs from LoadWindowsSettings, because that
        ' method only checks existing items.
        InitSQLSyntaxDropDownMenu()
    End Sub

    ''' <summary>
    ''' Becomes True only when the user confirms the OK prompt; loading, Cancel and a declined
    ''' prompt all leave it False.
    ''' </summary>
    Public ChangeSQLQuery As Boolean

    Private m_oConnectionString As OLEDBConnectionString
    ''' <summary>
    ''' Holds the text box contents from focus gain, so focus loss can detect an edit and Escape can
    ''' restore it; a dialect switch overwrites it with the builder's SQL.
    ''' </summary>
    Private m_LastSQLCommand As String

    Public Sub SaveWindowSettings()
        With g_Configuration.FormQueryBuilder

            .Top = MyBase.Top
            .Left = MyBase.Left
            .Width = MyBase.Width
            .Height = MyBase.Height
            ' The splitter position is stored as the tab control's height.
            .SplitterSQLString = TabControl.Height
            .ColumnWidthExpression = QueryBuilder.ColumnWidthExpression
            .ObjectsTreeWidth = QueryBuilder.ObjectsTreeWidth
            .SQLSyntax = QueryBuilder.SQLSyntax
            .State = WindowState
            .ColumnsPaneHeight = QueryBuilder.ColumnsPaneHeight
        End With
    End Sub
    Public Sub LoadWindowsSettings()
        With g_Configuration.FormQueryBuilder

            WindowState = .State
            ' A minimized state is not restored; the form is set to Normal and DoEvents lets that
            ' take effect before the bounds below are applied.
            If WindowState = FormWindowState.Minimized Then
                WindowState = FormWindowState.Normal
                Application.DoEvents()
            End If
            ' Bounds are clamped to the primary screen: on a 1920-pixel-wide screen a stored Width
            ' of 200 becomes 400 and 3000 becomes 1920.
            Top = CheckValueRange(.Top, 0, Screen.PrimaryScreen.Bounds.Height)
            Left = CheckValueRange(.Left, 0, Screen.PrimaryScreen.Bounds.Width)
            Width = CheckValueRange(.Width, 400, Screen.PrimaryScreen.Bounds.Width)
            Height = CheckValueRange(.Height, 400, Screen.PrimaryScreen.Bounds.Height)
            Application.DoEvents()
            ' This follows the DoEvents above because its upper bound is the form's new height.
            TabControl.Height = CheckValueRange(.SplitterSQLString, 80, Me.Height)
            QueryBuilder.ColumnWidthExpression = CheckValueRange(.ColumnWidthExpression, 20, QueryBuilder.Width)
            ' Tree width and pane height are applied without clamping.
            QueryBuilder.ObjectsTreeWidth = .ObjectsTreeWidth
            QueryBuilder.ColumnsPaneHeight = .ColumnsPaneHeight
            SetSQLSyntax(.SQLSyntax)
        End With
        ChangeSQLQuery = False
    End Sub
    ''' <summary>
    ''' Finds the enum name whose value equals SQLSyntax. It then checks each menu item whose text
    ''' occurs in that name, and for each match reapplies the syntax and re-parses the query.
    ''' </summary>
    Public Sub SetSQLSyntax(ByVal SQLSyntax As Integer)
        Dim arrNames() As String = [Enum].GetNames(GetType(TaqbxSyntax))
        arrNames = [Enum].GetNames(GetType(TaqbxSyntax))
        Dim arrValues As Array = [Enum].GetValues(GetType(TaqbxSyntax))
        Dim i As Integer
        Dim NewMenu As MenuItem
        Dim SQLString As String

        Cursor = Cursors.WaitCursor
        PrintStatus(ResOLEDB.StatusSettingSQLSyntax)
        ' alle MenuItems im Kontextmenü sind nicht gecheckt...
        For Each NewMenu In mnuSQLSyntax.MenuItems
            NewMenu.Checked = False
        Next
        '... dann ´vergleichen wir und checken sie, falls 
        For i = 0 To arrNames.Length - 1
            ' GetNames and GetValues both list the enum in value order, so index i refers to the
            ' same member in both arrays.
            If CType(arrValues.GetValue(i), Integer) = SQLSyntax Then
                For Each NewMenu In mnuSQLSyntax.MenuItems
                    ' nur den Anfang vergleichen: "xsMicrosoftAccessNew" und "xsMicrosoftAccess" 
                    If arrNames(i).ToLower.IndexOf(NewMenu.Text.ToLower) >= 0 Then
                        NewMenu.Checked = True
                        btnSQLSyntax.Text = NewMenu.Text
                        ' The query is read before the syntax changes and parsed again afterwards,
                        ' so it survives the dialect switch; DoEvents lets the control process the
                        ' change first.
                        SQLString = QueryBuilder.SQL
                        QueryBuilder.SQLSyntax = SQLSyntax
                        Application.DoEvents()
                        SetSQLString(SQLString)
                    End If
                Next
            End If
        Next
        Cursor = Cursors.Default
        PrintStatus(String.Empty)
    End Sub
    Public Sub SetConnectionString(ByVal ConnectionString As String)
        ' The parsed object is kept because the query run reads the provider and the ODBC or
        ' complete string from it.
        m_oConnectionString = New OLEDBConnectionString(ConnectionString, False)
        QueryBuilder.ConnectionString = m_oConnectionString.CompleteString
    End Sub
    Public Sub SetSQLString(ByVal SQLQuery As String)
        Try
            ' Only qpActiveStatement writes to ActiveQueryPartSQL; every other mode replaces the
            ' whole query. Parse errors from the control are shown as a message rather than
            ' thrown.
            Select Case QueryBuilder.FilterSQLByActiveQueryPart()
                Case TaqbxQueryPart.qpAll
                    QueryBuilder.SQL = SQLQuery
                Case TaqbxQueryPart.qpActiveStatement
                    QueryBuilder.ActiveQueryPartSQL = SQLQuery
                Case TaqbxQueryPart.qpActiveSubquery
                    QueryBuilder.SQL = SQLQuery
                Case Else
                    QueryBuilder.SQL = SQLQuery
            End Select
        Catch ex As Exception
            MsgBox(ResOLEDB.MessageErrorWhileAnalyzingSQLQuery & vbNewLine & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' The minimum is tested first, so it wins when lMin exceeds lMax. For example, a form 60
    ''' pixels high still gives the tab control 80.
    ''' </summary>
    Private Function CheckValueRange(ByVal lValue As Integer, ByVal lMin As Integer, ByVal lMax As Integer) As Integer
        If lValue < lMin Then Return lMin
        If lValue > lMax Then Return lMax
        Return lValue
    End Function
    Private Sub PrintStatus(ByVal Text As String)
        plStatus.Text = Text
        ' DoEvents repaints the status bar before the UI thread goes on with long work such as
        ' filling the grid.
        Application.DoEvents()
    End Sub
    Private Sub InitSQLSyntaxDropDownMenu()
        ChangeSQLQuery = False
        With mnuSQLSyntax
            .MenuItems.Clear()
            Dim arrNames() As String = [Enum].GetNames(GetType(TaqbxSyntax))
            Dim cItems As Integer = arrNames.Length
            Dim index As Integer
            Dim sValue As String
            Dim NewMenu As MenuItem
            For index = 0 To cItems - 1
                sValue = arrNames(index)
                ' The "xs" prefix is removed only when the name starts with it.
                If sValue.IndexOf("xs") = 0 Then sValue = sValue.Substring(2)
                ' Add menu to menu collection.
                NewMenu = New MenuItem(sValue, _
                    New System.EventHandler(AddressOf mnuSQLSyntaxItem_Click))
                NewMenu.RadioCheck = True
                ' Items are added in enum value order. mnuSQLSyntaxItem_Click passes an item's
                ' Index as the syntax value, so item i stands for the i-th member in value order.
                .MenuItems.Add(NewMenu)
            Next index
        End With
    End Sub
    Private Sub FormQueryBuilder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If g_CommandLineOption.Language = CommandArgsManager.UILanguage.German Then
            ' Localizer language 1 is selected only for the German UI option; otherwise the
            ' control keeps its default.
            QueryBuilder.Localizer.CurrentLanguage = 1
        End If
        ' In this mode the text box shows and edits only the active subquery, which selects the
        ' branches taken in OnSQLChanged and LostFocus.
        QueryBuilder.FilterSQLByActiveQueryPart = TaqbxQueryPart.qpActiveSubquery
        ChangeSQLQuery = False
    End Sub
    Private Sub QueryBuilder_OnSQLChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles QueryBuilder.OnSQLChanged
        ' The Select below overwrites this line's result in every mode. For the two active-part
        ' modes, the box shows ActiveSubQuerySQL rather than the formatted full query.
        If QueryBuilder.FormattedSQL <> String.Empty Then txbSQLString.Text = QueryBuilder.FormattedSQL
        Select Case QueryBuilder.FilterSQLByActiveQueryPart()
            Case TaqbxQueryPart.qpAll
                txbSQLString.Text = QueryBuilder.FormattedSQL
            Case TaqbxQueryPart.qpActiveStatement
                txbSQLString.Text = QueryBuilder.ActiveSubQuerySQL
            Case TaqbxQueryPart.qpActiveSubquery
                txbSQLString.Text = QueryBuilder.ActiveSubQuerySQL
            Case Else
                txbSQLString.Text = QueryBuilder.FormattedSQL
        End Select
        PrintStatus(String.Empty)
    End Sub
    Private Sub txbSQLString_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txbSQLString.GotFocus
        txbSQLString.BackColor = SystemColors.Window
        m_LastSQLCommand = txbSQLString.Text
    End Sub
    Private Sub txbSQLString_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txbSQLString.LostFocus
        txbSQLString.BackColor = SystemColors.Control
        ' The comparison is case-sensitive, so a change in letter case alone counts as an edit and
        ' is pushed back to the builder.
        If String.Compare(m_LastSQLCommand, txbSQLString.Text, False) <> 0 Then
            If QueryBuilder.FilterSQLByActiveQueryPart() = TaqbxQueryPart.qpActiveSubquery Then
                Try
                    ' In subquery mode the text goes straight to the active part, matching what
                    ' OnSQLChanged showed there.
                    QueryBuilder.ActiveQueryPartSQL = txbSQLString.Text.Trim
                Catch ex As Exception
                    MsgBox(ResOLEDB.MessageErrorWhileAnalyzingSQLQuery & vbNewLine & ex.Message, MsgBoxStyle.Information)
                End Try
            Else
                SetSQLString(txbSQLString.Text.Trim)
            End If
        End If
    End Sub
    Private Sub txbSQLString_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txbSQLString.KeyUp
        ' While Shift is held, Enter and Escape are left to the text box.
        If e.Shift Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Enter
                ' Moving focus to the builder raises LostFocus, which applies the edited text.
                QueryBuilder.Focus()
            Case Keys.Escape
                ' The text is restored before focus moves, so LostFocus finds no difference and
                ' applies nothing.
                txbSQLString.Text = m_LastSQLCommand
                QueryBuilder.Focus()
        End Select
    End Sub
    Private Sub ToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar.ButtonClick
        ' OK and Cancel close the dialog, so Closing saves the window settings. A closed modal
        ' form is not disposed, so the caller still reads ChangeSQLQuery and the SQL afterwards.
        If e.Button Is btnOK Then
            If MsgBox(ResOLEDB.MessageShouldCopySQLQueryToOLEDBConfiguration, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ChangeSQLQuery = True
            Else
                ChangeSQLQuery = False
            End If
            Close()
        End If
        If e.Button Is btnCancel Then
            ChangeSQLQuery = False
            Close()
        End If
        If e.Button Is btnObjectTree Then
            ' The toggle button's Pushed state drives the visibility directly.
            QueryBuilder.TreeVisible = e.Button.Pushed
        End If
        If e.Button Is btnTable Then
            QueryBuilder.ObjectsTreeVisible = e.Button.Pushed
        End If
    End Sub
    Private Sub mnuSQLSyntaxItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim NewMenu As MenuItem
        For Each NewMenu In mnuSQLSyntax.MenuItems
            NewMenu.Checked = False
        Next
        NewMenu = CType(sender, MenuItem)
        btnSQLSyntax.Text = NewMenu.Text
        NewMenu.Checked = True
        ' The builder's SQL is captured before the syntax changes and re-parsed afterwards; this
        ' also replaces the text box snapshot.
        m_LastSQLCommand = QueryBuilder.SQL
        ' The item's position in the menu is used as the syntax value.
        QueryBuilder.SQLSyntax = NewMenu.Index
        Application.DoEvents()
        SetSQLString(m_LastSQLCommand)
    End Sub
    Private Sub FormQueryBuilder_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        SaveWindowSettings()
    End Sub
#Region "Exec Query"
    Private Sub TabControl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.SelectedIndexChanged
        Dim oCmd As IDbCommand
        Dim oConn As IDbConnection = Nothing
        oCmd = Nothing
        Dim oDataAdapter As IDbDataAdapter = Nothing
        Dim SQLString As String
        ' Wichtiger Hinweis: Es kann nur ein Statement dieses Query getestet werden.

        If QueryBuilder.Created = False Then Exit Sub
        ' Earlier results are cleared on every tab change, even when leaving the data tab, so
        ' stale rows are never redisplayed.
        If dsData.Tables.Count > 0 Then
            dsData.Clear()
            dsData.Tables.Clear()
        End If

        ' Or evaluates both operands; either condition skips straight to cleanup.
        If tabData.Visible = False Or TabControl.SelectedTab IsNot tabData Then
            GoTo CloseConnection
        End If
        If QueryBuilder.Connected = False Then
            MsgBox(ResOLEDB.MessageMissingDataConnection, MsgBoxStyle.Information)
            GoTo CloseConnection
        End If
        SQLString = txbSQLString.Text
        ' The provider comes from m_oConnectionString, so SetConnectionString must have run before
        ' a connected builder reaches this point.
        Select Case m_oConnectionString.DotNetProvider
            Case DotNETProvider.ODBC
                oConn = New Odbc.OdbcConnection(m_oConnectionString.ODBCString)
                oCmd = New Odbc.OdbcCommand(SQLString, oConn)
                oDataAdapter = New Odbc.OdbcDataAdapter
            ' SQLClient strings are also run through OleDb with the complete string.
            Case DotNETProvider.SQLClient, DotNETProvider.OLEDB
                oConn = New System.Data.OleDb.OleDbConnection(m_oConnectionString.CompleteString)
                oCmd = New System.Data.OleDb.OleDbCommand(SQLString, oConn)
                ' Die Funktion wird in dieser Form, Abfrage des µControl Configs nur verwendet
                ' wenn der Connectionstring im Designer ausgefüllt wurde. In dieser Zeile können dann keine
                ' Unterschiede im Connectungstimeout gemacht werden (abhängig von der Zeile)
                oDataAdapter = New System.Data.OleDb.OleDbDataAdapter
            ' The message shows the encrypted form of the connection string.
            Case DotNETProvider.Unkown
                MsgBox(String.Format(ResOLEDB.MessageCantIdentifyNETProviderFromConnectionString, m_oConnectionString.CompleteCryptedString))
                GoTo CloseConnection
        End Select
        oCmd.CommandTimeout = g_Configuration.optSQLQueryTimeOut
        oDataAdapter.SelectCommand = oCmd

        ' Parameterized queries are rejected before any connection is opened.
        If QueryBuilder.ParametersCount > 0 Then
            MsgBox(ResOLEDB.MessageDontUseParametersInSQLQuery, MsgBoxStyle.Information)
            GoTo CloseConnection
        End If
        Cursor = Cursors.WaitCursor
        PrintStatus(ResOLEDB.StatusExecutingQuery)

        Try
            oConn.Open()
        Catch ex As Exception
            MsgBox(ResOLEDB.ErrorProviderCantConnectDataSource & vbNewLine & ex.Message, MsgBoxStyle.Information)
            GoTo CloseConnection
        End Try


        ' SQL Query ausführen
        Try
            ' The connection is already open, so Fill leaves it open; it is closed at the label
            ' below.
            oDataAdapter.Fill(dsData)
            If dsData.Tables.Count >= 1 Then
                dgData.DataSource = dsData.Tables.Item(0)
                PrintStatus(String.Format(ResOLEDB.StatusCountOfRecords, dsData.Tables.Item(0).Rows.Count))
            Else
                PrintStatus(String.Format(ResOLEDB.StatusCountOfRecords, 0))
            End If
        Catch ex As Exception
            MsgBox(ResOLEDB.MessageErrorWhileExecutingSQLQuery & vbNewLine & ex.Message, MsgBoxStyle.Information)
        End Try
' Every exit path after the early Created check ends here: the connection is closed only if it was
' opened, and the cursor is reset.
CloseConnection:
        Try
            If Not oConn Is Nothing Then
                If oConn.State = ConnectionState.Open Then
                    oConn.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
        Cursor = Cursors.Default
    End Sub
#End Region

    Private Sub StatusBar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBar.DoubleClick
        Dim SQLQuery As String
        ' Weiß nicht warum, aber der OCX zerstört das Query...
        SQLQuery = txbSQLString.Text
        QueryBuilder.AboutBox()
        QueryBuilder.EditProperties()
        txbSQLString.Text = SQLQuery
    End Sub
End Class
End Namespace
