' Holds one named OLE DB data source: its connection string wrapper, the database name derived
' from it, at most one live connection and a lazily built list of the domains the database offers.
' Queries go through ExecuteSQLQuery, which connects on demand and returns a reader that closes
' the connection when it is closed. Every open and close of that connection updates a connection
' counter shown in the main status bar. The class also maps OLE DB and .NET field types to display
' format masks.
Option Strict On
Option Explicit On 

Imports AltaLin.DatabaseAccess.OLEDB

Namespace Datacontainer.AdressPLUS

  Public Class DataSource

#Region "     Declarations"
    WithEvents m_cnCurrent As System.Data.OleDb.OleDbConnection = Nothing
    Dim m_Domains As DomainList
    Dim m_sDatabaseName As String
    Dim m_sName As String
    ''' <summary>
    ''' Starts as an empty wrapper, so a DataSource made with the parameterless constructor has
    ''' Count 0 and Connect and the database-name lookup return early.
    ''' </summary>
    Dim m_oConnectionString As OLEDBConnectionString = New OLEDBConnectionString("", False)
#End Region

#Region "     DataSource"
    Public Sub New()
    End Sub

    Public Sub New(ByVal sName As String, ByVal sConnectionString As String, Optional ByVal IsCryptedString As Boolean = True)
      Me.New()
      m_oConnectionString = New OLEDBConnectionString(sConnectionString, IsCryptedString)
      m_sName = sName
      m_sDatabaseName = GetDatabaseNameFromConnectionString()
    End Sub
#End Region

#Region "     ConnectionString"
    ' Gibt den aktuellen Connectionstring zurück
    Public Property ConnectionString() As String
      Get
        Return m_oConnectionString.CompleteString
      End Get
      Set(ByVal value As String)
        m_oConnectionString.CompleteString = value
        ' Namen der Datenbank aus dem ConnectionString entnehmen
        m_sDatabaseName = GetDatabaseNameFromConnectionString()
      End Set
    End Property
#End Region

#Region "     CrytedConnectionString"
    ' Gibt den verschlüsselten ConnectionString zurück
    Public Property CryptedConnectionString() As String
      Get
        Return m_oConnectionString.CompleteCryptedString
      End Get
      Set(ByVal value As String)
        m_oConnectionString.CompleteCryptedString = value
      End Set
    End Property
#End Region

#Region "     Name"
    ' Gibt den Name der Datenquelle zurück
    Public Property Name() As String
      Get
        Return m_sName
      End Get
      Set(ByVal Value As String)
        m_sName = Value
      End Set
    End Property
#End Region

#Region "     DatabaseName"
    ' Gibt den Namen der Datenbank zurück
    Public ReadOnly Property DatabaseName() As String
      Get
        Return m_sDatabaseName
      End Get
    End Property
#End Region

#Region "     Connection"
    ' Stellt die aktive Verbindung zur Verfügung
    Public ReadOnly Property Connection() As System.Data.OleDb.OleDbConnection
      Get
        Return m_cnCurrent
      End Get
    End Property
#End Region

#Region "     Connect"
    Public Sub Connect()
      ' Nur verbinden, wi eine Verbindungszeichenfolge vorliegt
      If m_oConnectionString.Count = 0 Then Exit Sub

      ' Verbindung nur erstellen, wenn noch keine aktiv ist
      If m_cnCurrent IsNot Nothing Then
        ' Close comes before releasing the field: reassigning a WithEvents field unhooks
        ' StateChange from the old object, so a later close would not lower the shared counter.
        If m_cnCurrent.State = ConnectionState.Open Then m_cnCurrent.Close()
        m_cnCurrent = Nothing
      End If

      ' Neues Verbindungsobekt erstellen
      m_cnCurrent = New System.Data.OleDb.OleDbConnection(m_oConnectionString.CompleteString)
      Try
        ' On failure the error is shown and the unopened connection is kept, so IsConnected
        ' reports False and ExecuteSQLQuery returns Nothing.
        m_cnCurrent.Open()
      Catch Ex As Exception
        MsgBox(ResAdressPLUS.MessageCantConnectDataSource & vbNewLine & Ex.Message, MsgBoxStyle.Exclamation)
      End Try

    End Sub
#End Region

#Region "     Disconnect"
    Public Sub Disconnect()
      ' Bestehende Verbinung wieder trennen
      If m_cnCurrent Is Nothing Then Exit Sub
      If m_cnCurrent.State = ConnectionState.Open Then m_cnCurrent.Close()
      m_cnCurrent = Nothing
    End Sub
#End Region

#Region "     IsConnected"
    Function IsConnected() As Boolean
      If m_cnCurrent Is Nothing Then Return False
      If m_cnCurrent.State = ConnectionState.Open Then Return True
      Return False
    End Function
#End Region

#Region "     ExecuteSQLQuery"
    ' Gibt das Ergebnis aber auch die Fehler zurück
    ' Stellt automatisch eine aktive Verbindung her
    Public Function ExecuteSQLQuery(ByVal SQLQuery As String) As System.Data.OleDb.OleDbDataReader
      ' Connects when there is no open connection. An existing but closed one is replaced by a new
      ' one.
      If IsConnected() = False Then
        Connect()
        If IsConnected() = False Then Return Nothing
      End If

      Dim cm As System.Data.OleDb.OleDbCommand
      Dim dr As System.Data.OleDb.OleDbDataReader
      Try
        cm = New System.Data.OleDb.OleDbCommand(SQLQuery, m_cnCurrent)
        cm.CommandType = System.Data.CommandType.Text
        ' CloseConnection ties the connection to the reader: closing the reader closes
        ' m_cnCurrent, which raises StateChange and lowers the counter.
        dr = cm.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
      Catch Ex As Exception
        MsgBox(ResAdressPLUS.StatusErrorCantQueryData & vbNewLine & Ex.Message, MsgBoxStyle.Exclamation)
        Return Nothing
      End Try
      ' The caller owns the reader and must close it; Nothing means connecting or executing failed
      ' and a message was already shown.
      Return dr
    End Function
#End Region

#Region "     Domains"
    Public ReadOnly Property Domains() As DomainList
      Get
        ' Built on first access, which runs all table probes of DomainList against the current
        ' connection string; the same list is returned for the rest of this object's life.
        If m_Domains Is Nothing Then m_Domains = New DomainList(Me)
        Return m_Domains
      End Get
    End Property
#End Region

#Region "     GetInfoZoomFormatFromFieldType2"
    ''' <summary>
    ''' Maps an OLE DB column type to a mask: text-like and unlisted types get an empty mask, dates
    ''' a date mask, timestamps date and time, currency and fractional numbers a grouped two-decimal
    ''' mask, integer and binary types a digit mask.
    ''' </summary>
    Public Function GetInfoZoomFormatFromFieldType2(ByVal CurrentFieldType As System.Data.OleDb.OleDbType) As String
      Select Case CurrentFieldType
        Case System.Data.OleDb.OleDbType.BSTR, System.Data.OleDb.OleDbType.Char, System.Data.OleDb.OleDbType.Guid, System.Data.OleDb.OleDbType.LongVarChar, System.Data.OleDb.OleDbType.LongVarWChar, System.Data.OleDb.OleDbType.VarChar, System.Data.OleDb.OleDbType.VarWChar, System.Data.OleDb.OleDbType.WChar
          Return String.Empty

        Case System.Data.OleDb.OleDbType.Date, System.Data.OleDb.OleDbType.DBDate
          Return "tt.mm.jjjj"

        Case System.Data.OleDb.OleDbType.DBTimeStamp
          Return "tt.mm.jjjj ss:mm:ss"

        Case System.Data.OleDb.OleDbType.Currency
          Return "#.###,00"

        Case System.Data.OleDb.OleDbType.BigInt, System.Data.OleDb.OleDbType.Binary, System.Data.OleDb.OleDbType.Integer, System.Data.OleDb.OleDbType.LongVarBinary, System.Data.OleDb.OleDbType.SmallInt, System.Data.OleDb.OleDbType.TinyInt, System.Data.OleDb.OleDbType.UnsignedBigInt, System.Data.OleDb.OleDbType.UnsignedInt, System.Data.OleDb.OleDbType.UnsignedSmallInt, System.Data.OleDb.OleDbType.UnsignedTinyInt, System.Data.OleDb.OleDbType.VarBinary
          Return "####"

        Case System.Data.OleDb.OleDbType.Decimal, System.Data.OleDb.OleDbType.Double, System.Data.OleDb.OleDbType.Numeric, System.Data.OleDb.OleDbType.Single, System.Data.OleDb.OleDbType.VarNumeric
          Return "#.###,00"

        Case Else
          Return String.Empty

      End Select
    End Function
#End Region

#Region "     GetInfoZoomFormatFromFieldType"
    ''' <summary>
    ''' Same mapping keyed on the .NET type's full name; DateTime always gets the date-and-time
    ''' mask, and an unlisted type is reported in a message box and then treated as text.
    ''' </summary>
    Public Function GetInfoZoomFormatFromFieldType(ByVal CurrentFieldType As System.Type) As String
      Select Case CurrentFieldType.FullName
        Case "System.String", "System.Guid"
          Return String.Empty

        Case "System.DateTime"
          Return "tt.mm.jjjj ss:mm:ss"

        Case "System.Double", "System.Decimal", "System.Single"
          Return "#.###,00"

        Case "System.Int32", "System.Int16", "System.Int64", "System.Byte", "System.SByte"
          Return "####"

        Case "System.Boolean"
          Return String.Empty

        Case "System.Byte[]"
          Return String.Empty

        Case Else
          MsgBox(String.Format(ResAdressPLUS.MessageFormateFieldTypeAsText, CurrentFieldType.FullName))
          Return String.Empty

      End Select
    End Function
#End Region

#Region "     m_cnCurrent_StateChange"
    Private Sub m_cnCurrent_StateChange(ByVal sender As Object, ByVal e As System.Data.StateChangeEventArgs) Handles m_cnCurrent.StateChange
      ' The counter is kept as text in a status panel shared by every DataSource instance; for
      ' example with text 2, a Closed event writes 1 and keeps the connected icon, and another
      ' Closed writes 0 and switches to the disconnected icon.
      Dim ConnectionCount As Integer = CInt(ModMain.g_SQLStatus.Text)
      ' Other states leave the count unchanged but still refresh icon and text.
      Select Case e.CurrentState
        Case ConnectionState.Closed
          ConnectionCount = ConnectionCount - 1
        Case ConnectionState.Open
          ConnectionCount = ConnectionCount + 1
      End Select

      If ConnectionCount = 0 Then
        ModMain.g_SQLStatus.Icon = ResAltaLin.IconSQLStateDisconnect
      Else
        ModMain.g_SQLStatus.Icon = ResAltaLin.IconSQLStateConnect
      End If
      ModMain.g_SQLStatus.Text = CStr(ConnectionCount)
    End Sub
#End Region

#Region "     ExtractDatabaseNameFromConnectionString"
    ''' <summary>
    ''' Only two providers are recognized, matched as lowercase substrings of Provider: for Jet the
    ''' Data Source file name without folder and extension is returned, so adr.mdb gives adr; for
    ''' sqloledb the Initial Catalog value is returned as is; anything else gives an empty string.
    ''' </summary>
    Private Function GetDatabaseNameFromConnectionString() As String
      ' Namen der Datenbank aus dem ConnectionString entnehmen
      If m_oConnectionString.Count = 0 Then Return ""

      Dim sProvider As String = m_oConnectionString.Item("Provider").Value.ToLower
      If sProvider.Length = 0 Then Return ""

      Dim sDBName As String
      If sProvider.IndexOf("microsoft.jet.oledb.4.0") >= 0 Then
        sDBName = m_oConnectionString.Item("Data Source").Value
        If sDBName.Length = 0 Then Return ""
        Return System.IO.Path.GetFileNameWithoutExtension(sDBName)
      ElseIf sProvider.IndexOf("sqloledb") >= 0 Then
        sDBName = m_oConnectionString.Item("Initial Catalog").Value
        Return sDBName
      Else
        Return ""
      End If

    End Function
#End Region

  End Class

End Namespace
