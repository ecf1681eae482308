' Wraps one database connection described by an OLEDBConnectionString and opens it through ODBC or
' OLE DB, depending on the provider the string reports. Connect picks the connection class and
' stores it in m_cnCurrent. It also copies it into the matching typed WithEvents field, so that
' open and close events update a shared status counter; Disconnect clears both. Queries and schema
' lookups run against that connection, so Connect must succeed before ExecuteSQLQuery, GetTables
' or GetColumnsFromTable is called. Two helpers map OLE DB or .NET field types to display format
' patterns, and most failures are shown in a message box and turned into Nothing.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc

Namespace Datacontainer.OLEDB
	Public Class DataSource

        ''' <summary>
        ''' The typed fields exist so that Handles can bind StateChange. After Connect, at most one
        ''' of them is set, and it refers to the same object as m_cnCurrent.
        ''' </summary>
        Private WithEvents m_cnOLE As OleDbConnection
        Private WithEvents m_cnSQL As SqlConnection
        Private WithEvents m_cnODBC As OdbcConnection

        Private m_oConnectionString As OLEDBConnectionString


        ''' <summary>
        ''' Provider-neutral handle used for opening, closing, commands and state checks. It is
        ''' Nothing until Connect creates a connection and again after Disconnect.
        ''' </summary>
        Private m_cnCurrent As IDbConnection = Nothing

        Private m_sName As String

        Public Sub New()
            MyBase.New()
            ' Starts with an empty, non-crypted connection string so the property accessors always
            ' have an object to work on.
            m_oConnectionString = New OLEDBConnectionString(String.Empty, False)
            m_sName = String.Empty
        End Sub

        ''' <summary>
        ''' IsCryptedString defaults to True, so a plain connection string must be passed with
        ''' False.
        ''' </summary>
        Public Sub New(ByVal sName As String, ByVal sConnectionString As String, Optional ByVal IsCryptedString As Boolean = True)
            Me.New()
            m_oConnectionString = New OLEDBConnectionString(sConnectionString, IsCryptedString)
            m_sName = sName
        End Sub

        Public Property ConnectionString() As String
            Get
                Return m_oConnectionString.CompleteString
            End Get
            Set(ByVal Value As String)
                m_oConnectionString.CompleteString = Value
            End Set
        End Property
        ''' <summary>
        ''' Reads and writes the same connection string object as ConnectionString, but in its
        ''' crypted form.
        ''' </summary>
        Public Property CryptedConnectionString() As String
            Get
                Return m_oConnectionString.CompleteCryptedString
            End Get
            Set(ByVal Value As String)
                m_oConnectionString.CompleteCryptedString = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return m_sName
            End Get
            Set(ByVal Value As String)
                m_sName = Value
            End Set
        End Property
        ReadOnly Property Connection() As IDbConnection
            Get
                Return m_cnCurrent
            End Get
        End Property
        Public Sub Connect()
            ' A connection string with no parts (Count 0) leaves any existing connection
            ' untouched.
            If m_oConnectionString.Count = 0 Then Exit Sub

            ' The old connection is closed while its typed field still points at it, so its Closed
            ' event decrements the counter before the field is reassigned below and the handler
            ' detaches.
            If m_cnCurrent IsNot Nothing Then
                If m_cnCurrent.State = ConnectionState.Open Then m_cnCurrent.Close()
                m_cnCurrent = Nothing
            End If

            'Create ConnectionType
            Select Case m_oConnectionString.DotNetProvider
                ' Assigning the WithEvents field attaches Connection_StateChange to the new
                ' object, so the Open below is counted. SQLClient is opened through
                ' OleDbConnection with the complete string, which leaves m_cnSQL as Nothing.
                Case DotNETProvider.ODBC
                    m_cnCurrent = New OdbcConnection(m_oConnectionString.ODBCString)
                    m_cnOLE = Nothing
                    m_cnODBC = m_cnCurrent
                    m_cnSQL = Nothing
                Case DotNETProvider.SQLClient, DotNETProvider.OLEDB
                    m_cnCurrent = New OleDbConnection(m_oConnectionString.CompleteString)
                    m_cnOLE = m_cnCurrent
                    m_cnODBC = Nothing
                    m_cnSQL = Nothing
                ' With no provider there is no connection, so IsConnected reports False.
                Case DotNETProvider.Unkown
                    m_cnCurrent = Nothing
                    m_cnOLE = Nothing
                    m_cnODBC = Nothing
                    m_cnSQL = Nothing
                    Exit Sub
            End Select

            ' An Open failure is only shown to the user. The closed object stays in m_cnCurrent,
            ' so IsConnected returns False.
            Try
                m_cnCurrent.Open()
            Catch Excep As Exception
                MsgBox(ResOLEDB.ErrorProviderCantConnectDataSource & vbNewLine & Excep.Message, MsgBoxStyle.Exclamation)
            End Try
        End Sub

        ''' <summary>
        ''' Close fires StateChange while the typed fields still refer to the connection, so the
        ''' counter drops before the fields are cleared and the handlers detach.
        ''' </summary>
        Public Sub Disconnect()
            If m_cnCurrent Is Nothing Then Exit Sub
            If m_cnCurrent.State = ConnectionState.Open Then m_cnCurrent.Close()
            m_cnCurrent = Nothing
            m_cnOLE = Nothing
            m_cnODBC = Nothing
            m_cnSQL = Nothing
        End Sub
        ''' <summary>
        ''' Returns True only for the Open state; Connecting, Broken and any other state count as
        ''' not connected.
        ''' </summary>
        Function IsConnected() As Boolean
            If m_cnCurrent Is Nothing Then
                Return False
            Else
                If m_cnCurrent.State = ConnectionState.Open Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function
        ''' <summary>
        ''' CloseConnection means that closing the returned reader also closes m_cnCurrent, so
        ''' Connect is needed again before the next query. Any failure, including a call with no
        ''' connection, shows the query text and returns Nothing.
        ''' </summary>
        Function ExecuteSQLQuery(ByVal SQLQuery As String) As IDataReader
            Try
                Dim currentCommand As IDbCommand = m_cnCurrent.CreateCommand()

                currentCommand.CommandText = SQLQuery
                currentCommand.CommandType = CommandType.Text
                currentCommand.CommandTimeout = ModMain.g_Configuration.optSQLQueryTimeOut

                Return currentCommand.ExecuteReader(CommandBehavior.CloseConnection)

            Catch oException As Exception
                Dim sErrorMessage As String = ResOLEDB.StatusErrorCantQueryData & vbNewLine & _
                    "SQL-Query: " & SQLQuery & vbNewLine & oException.Message
                MsgBox(sErrorMessage, MsgBoxStyle.Exclamation)
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' ODBC sources are not listed here; the user is told, and Nothing is returned.
        ''' </summary>
        Function GetTables() As DataTable

            Select Case m_oConnectionString.DotNetProvider
                Case DotNETProvider.ODBC
                    MsgBox(ResOLEDB.MessageCantGetDatabaseStructureFromODBCSource, MsgBoxStyle.Information)
                    Return Nothing
                Case DotNETProvider.SQLClient, DotNETProvider.OLEDB
                    ' Relies on m_cnOLE from Connect. Errors from the schema call are not caught
                    ' here and reach the caller.
                    ' Restrictions are catalog, schema, table name and table type. "TABLE"
                    ' excludes views and system tables.
                    Return m_cnOLE.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, _
                                                      New Object() {Nothing, Nothing, Nothing, "TABLE"})
                Case DotNETProvider.Unkown
                    Return Nothing
                Case Else
                    Return Nothing
            End Select
        End Function
        ''' <summary>
        ''' Filters the columns schema by table name only. Unlike GetTables, ODBC returns Nothing
        ''' without a message.
        ''' </summary>
        Function GetColumnsFromTable(ByVal TableName As String) As DataTable
            Select Case m_oConnectionString.DotNetProvider
                Case DotNETProvider.ODBC
                    Return Nothing
                Case DotNETProvider.SQLClient, DotNETProvider.OLEDB
                    Return m_cnOLE.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, _
                                                      New Object() {Nothing, Nothing, TableName, Nothing})
                Case DotNETProvider.Unkown
                    Return Nothing
                Case Else
                    Return Nothing
            End Select
        End Function


        ''' <summary>
        ''' Text and unlisted types get an empty pattern, and binary types share "####" with
        ''' integers. Date and DBDate get a date-only pattern, while DBTimeStamp adds the time; for
        ''' example, OleDbType.Currency yields "#.###,00".
        ''' </summary>
        Function GetInfoZoomFormatFromFieldType2(ByVal CurrentFieldType As OleDbType) As String
            Select Case CurrentFieldType
                Case OleDbType.BSTR, OleDbType.Char, OleDbType.Guid, OleDbType.LongVarChar, _
                    OleDbType.LongVarWChar, OleDbType.VarChar, OleDbType.VarWChar, OleDbType.WChar
                    Return ""
                Case OleDbType.Date, OleDbType.DBDate
                    Return "tt.mm.jjjj"
                Case OleDbType.DBTimeStamp
                    Return "tt.mm.jjjj ss:mm:ss"
                Case OleDbType.Currency
                    Return "#.###,00"
                Case OleDbType.BigInt, OleDbType.Binary, OleDbType.Integer, OleDbType.LongVarBinary, _
                    OleDbType.SmallInt, OleDbType.TinyInt, OleDbType.UnsignedBigInt, OleDbType.UnsignedInt, _
                    OleDbType.UnsignedSmallInt, OleDbType.UnsignedTinyInt, OleDbType.VarBinary
                    Return "####"
                Case OleDbType.Decimal, OleDbType.Double, OleDbType.Numeric, OleDbType.Single, _
                    OleDbType.VarNumeric
                    Return "#.###,00"
                Case Else
                    Return ""
            End Select
        End Function
        ''' <summary>
        ''' Matching is on Type.FullName, so only these exact names are recognised, and
        ''' System.DateTime always gets the date-and-time pattern. For example, GetType(Integer) has
        ''' FullName "System.Int32" and yields "####". An unlisted type such as System.TimeSpan
        ''' shows a message naming it and then returns an empty string.
        ''' </summary>
        Function GetInfoZoomFormatFromFieldType(ByVal CurrentFieldType As Type) As String
            Select Case CurrentFieldType.FullName
                Case "System.String", "System.GUID", "System.Guid"
                    Return String.Empty
                Case "System.DateTime"
                    Return "tt.mm.jjjj ss:mm:ss"
                Case "System.Double", "System.Decimal", "System.Single"
                    Return "#.###,00"
                Case "System.Int32", "System.Int16", "System.Int8", "System.Int64", "System.Byte"
                    Return "####"
                Case "System.Boolean"
                    Return String.Empty
                Case "System.Byte[]"
                    Return String.Empty
                Case Else
                    MsgBox(String.Format(ResOLEDB.MessageFormateFieldTypeAsText, CurrentFieldType.FullName), MsgBoxStyle.OkOnly)
                    Return String.Empty
            End Select
        End Function

#Region " typed connection intercept "

        ''' <summary>
        ''' Keeps a count of open connections in the text of a shared status element, which must
        ''' hold an integer because CInt converts it. Open adds one, Closed subtracts one, and other
        ''' states leave the count as is; the disconnect icon shows only at zero. For example, text
        ''' "2" followed by a Closed event becomes "1", and the icon stays on connected.
        ''' </summary>
        Private Sub Connection_StateChange(ByVal sender As Object, ByVal e As StateChangeEventArgs) Handles m_cnOLE.StateChange, m_cnSQL.StateChange, m_cnODBC.StateChange
            Dim iSQLConnectCount As Integer = CInt(ModMain.g_SQLStatus.Text)

            Select Case e.CurrentState

                Case ConnectionState.Closed
                    iSQLConnectCount -= 1
                    ' Keeps the count from going negative: text "0" followed by Closed gives -1,
                    ' which is reset to 0.
                    If iSQLConnectCount = -1 Then iSQLConnectCount = 0
                Case ConnectionState.Open
                    iSQLConnectCount += 1

            End Select

            If iSQLConnectCount = 0 Then
                ModMain.g_SQLStatus.Icon = ResAltaLin.IconSQLStateDisconnect
            Else
                ModMain.g_SQLStatus.Icon = ResAltaLin.IconSQLStateConnect
            End If

            ModMain.g_SQLStatus.Text = CStr(iSQLConnectCount)
        End Sub


#End Region
    End Class
End Namespace
