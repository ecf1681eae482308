' Describes one AdressPLUS table type of a data source. The constructor maps the type to its table
' name and reads the table's display name and field definitions from the AP_TABLES and
' AP_FIELDINFOS catalog tables. For the keyword list it also adds a synthetic SuperId join field.
' An empty DisplayName marks a table the database does not have, which DomainList uses to drop the
' domain. QueryFields turns chosen fields into one SELECT with one inner join per distinct
' reference and returns the open reader.
Namespace Datacontainer.AdressPLUS

  Public Class Domain

#Region "     Declarations"

    ''' <summary>
    ''' Both templates get MainTableName as {0}; the field query joins each field row to its table
    ''' row and filters on the table's logical name.
    ''' </summary>
    Dim m_cSQLQuery_TableAndFieldDefs As String = "SELECT AP_FIELDINFOS.ID             AS [ID], AP_FIELDINFOS.LOGICAL_NAME   AS [Name], AP_FIELDINFOS.USERLEVEL_NAME AS [DisplayName], AP_FIELDINFOS.TYPE           AS [DataType], AP_TABLES.LOGICAL_NAME       AS [TableName], AP_TABLES.USERLEVEL_NAME     AS [TableDisplayName] FROM AP_TABLES INNER JOIN AP_FIELDINFOS ON AP_TABLES.ID = AP_FIELDINFOS.TABLE_ID WHERE AP_TABLES.LOGICAL_NAME='{0}'"
    Dim m_cSQLQuery_TableDisplayName As String = "SELECT AP_TABLES.USERLEVEL_NAME     AS [TableDisplayName] FROM AP_TABLES WHERE AP_TABLES.LOGICAL_NAME='{0}'"

    Dim m_DataSource As DataSource
    Dim m_Type As DomainTypes
    Dim m_Fields As FieldList
    Dim m_sDisplayName As String
#End Region

#Region "     New"
    Sub New(ByVal CurrentDataSource As DataSource, ByVal DomainType As DomainTypes)
      m_DataSource = CurrentDataSource
      m_Type = DomainType
      m_sDisplayName = ""

      Dim dr As System.Data.OleDb.OleDbDataReader
      Dim sQuery As String

      ' Displayname der Tabelle ermitteln
      m_DataSource.Connect()
      sQuery = String.Format(m_cSQLQuery_TableDisplayName, MainTableName)
      dr = m_DataSource.ExecuteSQLQuery(sQuery)
      ' A failed query or a table missing from AP_TABLES leaves the display name empty; only the
      ' first row is read.
      If dr IsNot Nothing Then
        If dr.HasRows Then
          dr.Read()
          m_sDisplayName = dr.GetString(0)
        End If
      End If
      m_DataSource.Disconnect()

      ' An empty name means the table is not registered, so the domain gets an empty field list
      ' and no second query runs.
      If m_sDisplayName.Length = 0 Then
        m_Fields = New FieldList
      Else
        ' Tabeellenfelder der aktuellen Tabelle ermitteln
        m_DataSource.Connect()
        sQuery = String.Format(m_cSQLQuery_TableAndFieldDefs, MainTableName)
        dr = m_DataSource.ExecuteSQLQuery(sQuery)
        ' The reader is handed to FieldList before Disconnect below closes the connection
        ' underneath it.
        m_Fields = New FieldList(dr)
        m_DataSource.Disconnect()

        ' The keyword list gets its extra SuperId field only when real fields were found.
        If m_Fields.Count > 0 Then

          Select Case m_Type
            Case DomainTypes.Keyword
              AddExtraFieldsKeywords()
          End Select
        End If
      End If
    End Sub
#End Region

#Region "     Type"
    Public ReadOnly Property Type() As DomainTypes
      Get
        Return m_Type
      End Get
    End Property
#End Region

#Region "     DisplayName"
    Public ReadOnly Property DisplayName() As String
      Get
        Return m_sDisplayName
      End Get
    End Property
#End Region

#Region "     MainTableName"
    Public ReadOnly Property MainTableName() As String
      Get
        ' An unmapped type gives an empty name.
        Select Case m_Type
          Case DomainTypes.Address
            Return "ADDRESSES"
          Case DomainTypes.Contact
            Return "CONTACTS"
          Case DomainTypes.Keyword
            Return "KEYWORDLIST"
          Case DomainTypes.Additional
            Return "ADDITIONAL"
          Case DomainTypes.Additional01
            Return "ADDITIONAL01"
          Case DomainTypes.Additional02
            Return "ADDITIONAL02"
          Case DomainTypes.Additional03
            Return "ADDITIONAL03"
          Case DomainTypes.Additional04
            Return "ADDITIONAL04"
          Case DomainTypes.Additional05
            Return "ADDITIONAL05"
          Case DomainTypes.Additional06
            Return "ADDITIONAL06"
          Case DomainTypes.Additional07
            Return "ADDITIONAL07"
          Case DomainTypes.Additional08
            Return "ADDITIONAL08"
          Case DomainTypes.Additional09
            Return "ADDITIONAL09"
          Case DomainTypes.Additional10
            Return "ADDITIONAL10"
          Case DomainTypes.Additional11
            Return "ADDITIONAL11"
          Case DomainTypes.Additional12
            Return "ADDITIONAL12"
          Case DomainTypes.Additional13
            Return "ADDITIONAL13"
          Case DomainTypes.Additional14
            Return "ADDITIONAL14"
          Case DomainTypes.Additional15
            Return "ADDITIONAL15"
          Case DomainTypes.Additional16
            Return "ADDITIONAL16"
          Case Else
            Return String.Empty
        End Select
      End Get
    End Property
#End Region

#Region "     MainTableKey"
    Public ReadOnly Property MainTableKey() As String
      Get
        ' Every branch returns ID, so all table types share the same key column name.
        Select Case m_Type
          Case DomainTypes.Address
            Return "ID"
          Case DomainTypes.Contact
            Return "ID"
          Case DomainTypes.Keyword
            Return "ID"
          Case DomainTypes.Additional, DomainTypes.Additional01, DomainTypes.Additional02, DomainTypes.Additional03, DomainTypes.Additional04, DomainTypes.Additional05, DomainTypes.Additional06, DomainTypes.Additional07, DomainTypes.Additional08, DomainTypes.Additional09, DomainTypes.Additional10, DomainTypes.Additional11, DomainTypes.Additional12, DomainTypes.Additional13, DomainTypes.Additional14, DomainTypes.Additional15, DomainTypes.Additional16
            Return "ID"
          Case Else
            Return "ID"
        End Select
      End Get
    End Property
#End Region

#Region "     Fields"
    Public ReadOnly Property Fields() As FieldList
      Get
        Return m_Fields
      End Get
    End Property
#End Region

#Region "     QueryFields"
    ''' <summary>
    ''' Returns Nothing for a missing or empty selection; otherwise builds SELECT &lt;fields&gt;
    ''' FROM &lt;main table&gt; &lt;joins&gt; and runs it through the data source, which connects on
    ''' demand, and the caller must close the reader.
    ''' </summary>
    Function QueryFields(ByVal SelectedFields As FieldList) As System.Data.OleDb.OleDbDataReader
      Const m_cSelectWithJoin As String = "SELECT {0} FROM {1} "
      Const m_cfieldWithTableName As String = "{0}.{1} AS [{2}]"
      Const m_cFieldWithAlias As String = "{0}.{1}"
      Const m_cTableAlias As String = "{0}"

      Const m_cJoinName As String = "TBL_LINK{0}"
      Const m_cFieldWithJoinName As String = "{0}.{1} AS [{2}]"

      Const m_cLeftOuterJoinLink As String = "LEFT OUTER JOIN {0} {1} ON {2} = {3} AND {4} = {5}"
      Const m_cLeftOuterJoin As String = "LEFT OUTER JOIN {0} {1} ON {2} = {3}"
      Const m_cInnerJoin As String = "INNER JOIN {0} {1} ON {2} = {3}"
      Const m_cInnerJoinLink As String = "INNER JOIN {0} {1} ON {2} = {3} AND {4} ={5}"

      Dim sSelect As String
      Dim sFrom As String
      Dim sJoin As String
      Dim sJoinName As String
      Dim sField As String
      Dim sRealTable As String
      Dim sCurrent As String
      Dim iLink As Integer
      Dim bAdd As Boolean

      If SelectedFields Is Nothing Then
        ' Hier kein Schließen, weil es Absicht ist, wenn die Liste nicht gefüllt ist.

      ElseIf SelectedFields.Count <> 0 Then
        sSelect = ""
        sFrom = ""
        sRealTable = MainTableName

        ' Link numbers live on the Reference objects and are cleared first so numbers from an
        ' earlier call do not make GetLinkTableNumber reuse a join name this query never declares.
        iLink = 0
        For Each ResetField As Field In SelectedFields
          If ResetField.Reference IsNot Nothing Then ResetField.Reference.LinkNumber = 0
        Next
        For Each CurrentField As Field In SelectedFields
          ' Select-Teil zusammenbauen
          Select Case CurrentField.RefType
            Case FieldRefType.DirectTable
              ' Select-Eintrag
              If sSelect.Length > 0 Then sSelect &= ","
              ' A field NAME of ADDRESSES with display name Name gives ADDRESSES.NAME AS [Name].
              sField = String.Format(m_cfieldWithTableName, CurrentField.TableName, CurrentField.Name, CurrentField.DisplayName)
              sSelect &= sField

            Case FieldRefType.RefWithJoin
              ' Join ermitteln anlegen
              CurrentField.Reference.LinkNumber = GetLinkTableNumber(SelectedFields, CurrentField)
              If CurrentField.Reference.LinkNumber = 0 Then
                iLink += 1
                CurrentField.Reference.LinkNumber = iLink   ' Für zukünftige Querys einen Dummy anlegen
                bAdd = True
              Else
                bAdd = False
              End If
              sJoinName = String.Format(m_cJoinName, CurrentField.Reference.LinkNumber)

              ' Join-Tabelle in Select einfügen
              If sSelect.Length > 0 Then sSelect &= ","
              sField = String.Format(m_cfieldWithTableName, sJoinName, CurrentField.Name, CurrentField.DisplayName)
              sSelect &= sField

              If bAdd Then
                ' Join-Anweisung zusammenbauen und in die Join-Tabelle einsetzen
                If sRealTable.Length > 0 Then sRealTable &= " "
                sCurrent = String.Format(m_cInnerJoin, CurrentField.Reference.RefTable, sJoinName, CurrentField.Reference.MainTable & "." & CurrentField.Reference.MainRefField, sJoinName & "." & CurrentField.Reference.RefField)
                sRealTable &= sCurrent
              End If

            Case FieldRefType.RefWithLeftOuterJoin
              MsgBox("FieldRefType.RefWithLeftOuterJoin noch nicht implementiert.", MsgBoxStyle.Information)

          End Select
        Next
        ' sRealTable starts as MainTableName and each new join follows after a space, giving for
        ' example SELECT a,b FROM ADDRESSES INNER JOIN ...
        sJoin = String.Format(m_cSelectWithJoin, sSelect, sRealTable)

        ' Abfrage ausführen
        Return m_DataSource.ExecuteSQLQuery(sJoin)
      End If
      Return Nothing
    End Function
#End Region

#Region "     GetLinkTableNumber"
    ''' <summary>
    ''' Returns the link number of another selected field (different ID) whose reference matches on
    ''' all four table and field names, with both fields joined. The search runs in the caller's
    ''' loop order, so an earlier match already has its number; if the first match lies later it
    ''' still holds 0 from the reset and the caller assigns a new one.
    ''' </summary>
    Function GetLinkTableNumber(ByRef SelectedFields As FieldList, ByRef CurrentField As Field) As Integer
      If CurrentField.Reference Is Nothing Then Return 0

      For Each TestField As Field In SelectedFields
        If TestField.Reference IsNot Nothing Then
          If TestField.ID <> CurrentField.ID _
            And TestField.Reference.RefTable = CurrentField.Reference.RefTable _
            And TestField.Reference.RefField = CurrentField.Reference.RefField _
            And TestField.Reference.MainTable = CurrentField.Reference.MainTable _
            And TestField.Reference.MainRefField = CurrentField.Reference.MainRefField _
            And (TestField.RefType = FieldRefType.RefWithJoin Or TestField.RefType = FieldRefType.RefWithLeftOuterJoin) _
            And (CurrentField.RefType = FieldRefType.RefWithJoin Or CurrentField.RefType = FieldRefType.RefWithLeftOuterJoin) Then
            Return TestField.Reference.LinkNumber
          End If
        End If
        ' Sonst weitermachen
      Next

      Return 0
    End Function
#End Region

#Region "     AddExtraFieldsKeywords"
    ''' <summary>
    ''' Adds a SUPERID field typed SuperID whose reference pairs the keyword table's ID with
    ''' KEYWORDS.KEYWORDID; as RefWithJoin, QueryFields emits an inner join for it when it is
    ''' selected.
    ''' </summary>
    Private Sub AddExtraFieldsKeywords()
      Dim MissingField As New Field

      With MissingField
        .Name = "SUPERID"
        .DisplayName = "SuperId"
        .RefType = FieldRefType.RefWithJoin
        .Reference = New FieldReference(MainTableName, "ID", "KEYWORDS", "KEYWORDID")
        .DataType = FieldDataType.SuperID
        .TableName = MainTableName
        .TableDisplayName = "KeywordList"

      End With
      m_Fields.Add(MissingField)
    End Sub
#End Region

  End Class

End Namespace
