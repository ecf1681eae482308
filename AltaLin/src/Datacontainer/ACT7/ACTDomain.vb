' Reads the column catalogue of one domain from the system tables TBL_SYSTABLE and TBL_SYSCOLUMN,
' choosing the query template by the first two characters of the database version. It then adds
' hand-built fields and relabels some loaded ones for the domain type. QueryFields turns any
' chosen subset of the list into one SELECT, with a column per field and a join per referenced
' table. Join aliases are numbered TBL_LINK1, TBL_LINK2 and so on, and the numbers are stored on
' each field's Reference so that fields with the same join can share one alias. m_Type drives
' every table name, key and extra field, and the list is complete only once the constructor
' returns.
Namespace Datacontainer.ACT7
    ''' <summary>
    ''' An instance is bound to one database object and one domain type for its whole life. Neither
    ''' can be changed after construction, so a different domain needs a new instance, and each
    ''' instance runs its own catalogue query when it is created.
    ''' </summary>
    Public Class ACTDomain

#Region " Properties "

        ''' <summary>
        ''' Used in three ways. The constructor and AddProductServiceFields query the catalogue
        ''' through it, QueryFields sends the finished SELECT and its count through it, and
        ''' CloseConnection disconnects it.
        ''' </summary>
        Private m_ACT As ACTDatabase
        ''' <summary>
        ''' Set once from the constructor argument. It is read by TableDomain, TableDomainID,
        ''' MainTableName, MainTableKey, DomainEntityID and every AddExtra method, so it must be
        ''' assigned before any of them runs.
        ''' </summary>
        Private m_Type As ACTDomainTypes
        ''' <summary>
        ''' Holds the catalogue rows first, then the added fields in the order they were added. The
        ''' AddExtra methods both append to it and look fields up by name, so a lookup such as
        ''' m_Fields("FULLNAME") relies on that column having come back from the catalogue query.
        ''' </summary>
        Private m_Fields As ACTFieldList
        ''' <summary>
        ''' Template for versions beginning "07" or "08". {0} takes the main table name and {1} the
        ''' domain name from TableDomain. It returns the columns of the main table plus those of
        ''' tables named like 'CUST_%' in that domain, keeping only columns whose TYPENUM is 0, 2, 4
        ''' or 5. In LIKE an unbracketed underscore matches any single character, so the pattern is
        ''' looser than a literal CUST_ prefix.
        ''' </summary>
        Private m_cSQLCommandACT7 As String = "SELECT dbo.TBL_SYSTABLE.TABLEDOMAIN, dbo.TBL_SYSTABLE.TABLENAME, dbo.TBL_SYSTABLE.TYPENUM AS TABLETYPENUM, dbo.TBL_SYSCOLUMN.DISPLAYNAME, dbo.TBL_SYSCOLUMN.COLUMNNAME, dbo.TBL_SYSCOLUMN.COLUMNID, dbo.TBL_SYSCOLUMN.DATATYPEID, dbo.TBL_SYSCOLUMN.LENGTH, dbo.TBL_SYSCOLUMN.ISCUSTOM, dbo.TBL_SYSCOLUMN.TYPENUM AS COLUMNTYPENUM, dbo.TBL_SYSCOLUMN.REF_REALCOLUMN, dbo.TBL_SYSCOLUMN.REF_TYPECOLUMN, dbo.TBL_SYSCOLUMN.REF_TYPEID, dbo.TBL_SYSCOLUMN.REF_REALCOLUMNID, dbo.TBL_SYSCOLUMN.REF_JOINCOLUMN FROM dbo.TBL_SYSCOLUMN INNER JOIN dbo.TBL_SYSTABLE ON dbo.TBL_SYSCOLUMN.TABLEID = dbo.TBL_SYSTABLE.TABLEID WHERE (dbo.TBL_SYSTABLE.TABLENAME = '{0}' OR (dbo.TBL_SYSTABLE.TABLENAME LIKE 'CUST_%' AND dbo.TBL_SYSTABLE.TABLEDOMAIN = '{1}')) AND (dbo.TBL_SYSCOLUMN.TYPENUM = 0 OR dbo.TBL_SYSCOLUMN.TYPENUM = 2 OR dbo.TBL_SYSCOLUMN.TYPENUM = 4 OR dbo.TBL_SYSCOLUMN.TYPENUM = 5)"
        ''' <summary>
        ''' Template for versions beginning "09", "10" or "11". The domain name comes from
        ''' TBL_SYSTABLEDOMAIN through its own join, and {2} adds a second domain name whose CUST
        ''' tables are also read. The constructor fills {2} with "Other" for contacts and with the
        ''' literal text "Nothing" for every other type; that is a plain string inside the SQL, not
        ''' a null value.
        ''' </summary>
        Private m_cSQLCommandACT9 As String = "SELECT dbo.TBL_SYSTABLEDOMAIN.NAME, dbo.TBL_SYSTABLE.TABLENAME, dbo.TBL_SYSTABLE.TYPENUM AS TABLETYPENUM, dbo.TBL_SYSCOLUMN.DISPLAYNAME, dbo.TBL_SYSCOLUMN.COLUMNNAME, dbo.TBL_SYSCOLUMN.COLUMNID, dbo.TBL_SYSCOLUMN.DATATYPEID, dbo.TBL_SYSCOLUMN.LENGTH, dbo.TBL_SYSCOLUMN.ISCUSTOM, dbo.TBL_SYSCOLUMN.TYPENUM AS COLUMNTYPENUM, dbo.TBL_SYSCOLUMN.REF_REALCOLUMN, dbo.TBL_SYSCOLUMN.REF_TYPECOLUMN, dbo.TBL_SYSCOLUMN.REF_TYPEID, dbo.TBL_SYSCOLUMN.REF_REALCOLUMNID, dbo.TBL_SYSCOLUMN.REF_JOINCOLUMN FROM dbo.TBL_SYSCOLUMN INNER JOIN dbo.TBL_SYSTABLE ON dbo.TBL_SYSCOLUMN.TABLEID = dbo.TBL_SYSTABLE.TABLEID INNER JOIN dbo.TBL_SYSTABLEDOMAIN ON dbo.TBL_SYSTABLE.TABLEDOMAINID = dbo.TBL_SYSTABLEDOMAIN.TABLEDOMAINID WHERE (dbo.TBL_SYSTABLE.TABLENAME = '{0}' OR (dbo.TBL_SYSTABLE.TABLENAME LIKE 'CUST_%' AND dbo.TBL_SYSTABLEDOMAIN.NAME = '{1}') OR (dbo.TBL_SYSTABLE.TABLENAME LIKE 'CUST_%' AND dbo.TBL_SYSTABLEDOMAIN.NAME = '{2}')) AND (dbo.TBL_SYSCOLUMN.TYPENUM = 0 OR dbo.TBL_SYSCOLUMN.TYPENUM = 2 OR dbo.TBL_SYSCOLUMN.TYPENUM = 4 OR dbo.TBL_SYSCOLUMN.TYPENUM = 5)"
        Private m_cSQLCommandACT1003 As String = "SELECT dbo.TBL_SYSTABLEDOMAIN.NAME, dbo.TBL_SYSTABLE.TABLENAME, dbo.TBL_SYSTABLE.TYPENUM AS TABLETYPENUM, dbo.TBL_SYSCOLUMN.DISPLAYNAME, dbo.TBL_SYSCOLUMN.COLUMNNAME, dbo.TBL_SYSCOLUMN.COLUMNID, dbo.TBL_SYSCOLUMN.DATATYPEID, dbo.TBL_SYSCOLUMN.LENGTH, dbo.TBL_SYSCOLUMN.ISCUSTOM, dbo.TBL_SYSCOLUMN.TYPENUM AS COLUMNTYPENUM, dbo.TBL_SYSCOLUMN.REF_REALCOLUMN, dbo.TBL_SYSCOLUMN.REF_TYPECOLUMN, dbo.TBL_SYSCOLUMN.REF_TYPEID, dbo.TBL_SYSCOLUMN.REF_REALCOLUMNID, dbo.TBL_SYSCOLUMN.REF_JOINCOLUMN FROM dbo.TBL_SYSCOLUMN INNER JOIN dbo.TBL_SYSTABLE ON dbo.TBL_SYSCOLUMN.TABLEID = dbo.TBL_SYSTABLE.TABLEID INNER JOIN dbo.TBL_SYSTABLEDOMAIN ON dbo.TBL_SYSTABLE.TABLEDOMAINID = dbo.TBL_SYSTABLEDOMAIN.TABLEDOMAINID WHERE (dbo.TBL_SYSTABLE.TABLENAME = '{0}' OR (dbo.TBL_SYSTABLE.TABLENAME LIKE 'CUST_%' AND dbo.TBL_SYSTABLEDOMAIN.TABLEDOMAINID = '{1}')) AND (dbo.TBL_SYSCOLUMN.TYPENUM = 0 OR dbo.TBL_SYSCOLUMN.TYPENUM = 2 OR dbo.TBL_SYSCOLUMN.TYPENUM = 4 OR dbo.TBL_SYSCOLUMN.TYPENUM = 5)"
        ''' <summary>
        ''' Template for versions from "12" on, and also for the product-service query. {1} and {2}
        ''' are compared with ENTITYID as quoted text. {3} and {4} go in unquoted and are compared
        ''' with TABLEDOMAINID, so they must be integers. Here the underscore is bracketed, so
        ''' 'CUST[_]%' matches only names that start with CUST followed by a literal underscore.
        ''' </summary>
        Private m_cSQLCommandACT12 As String = "SELECT dbo.TBL_SYSTABLEDOMAIN.NAME, dbo.TBL_SYSTABLE.TABLENAME, dbo.TBL_SYSTABLE.TYPENUM AS TABLETYPENUM, dbo.TBL_SYSCOLUMN.DISPLAYNAME, dbo.TBL_SYSCOLUMN.COLUMNNAME, dbo.TBL_SYSCOLUMN.COLUMNID, dbo.TBL_SYSCOLUMN.DATATYPEID, dbo.TBL_SYSCOLUMN.LENGTH, dbo.TBL_SYSCOLUMN.ISCUSTOM, dbo.TBL_SYSCOLUMN.TYPENUM AS COLUMNTYPENUM, dbo.TBL_SYSCOLUMN.REF_REALCOLUMN, dbo.TBL_SYSCOLUMN.REF_TYPECOLUMN, dbo.TBL_SYSCOLUMN.REF_TYPEID, dbo.TBL_SYSCOLUMN.REF_REALCOLUMNID, dbo.TBL_SYSCOLUMN.REF_JOINCOLUMN FROM dbo.TBL_SYSCOLUMN INNER JOIN dbo.TBL_SYSTABLE ON dbo.TBL_SYSCOLUMN.TABLEID = dbo.TBL_SYSTABLE.TABLEID INNER JOIN dbo.TBL_SYSTABLEDOMAIN ON dbo.TBL_SYSTABLE.TABLEDOMAINID = dbo.TBL_SYSTABLEDOMAIN.TABLEDOMAINID WHERE (dbo.TBL_SYSTABLE.TABLENAME = '{0}' OR (dbo.TBL_SYSTABLE.TABLENAME LIKE 'CUST[_]%' AND dbo.TBL_SYSTABLEDOMAIN.ENTITYID = '{1}') OR (dbo.TBL_SYSTABLE.TABLENAME LIKE 'CUST[_]%' AND dbo.TBL_SYSTABLEDOMAIN.ENTITYID = '{2}') OR (dbo.TBL_SYSTABLE.TABLENAME LIKE 'CUST[_]%' AND dbo.TBL_SYSTABLEDOMAIN.TABLEDOMAINID = {3}) OR (dbo.TBL_SYSTABLE.TABLENAME LIKE 'CUST[_]%' AND dbo.TBL_SYSTABLEDOMAIN.TABLEDOMAINID = {4})) AND (dbo.TBL_SYSCOLUMN.TYPENUM = 0 OR dbo.TBL_SYSCOLUMN.TYPENUM = 2 OR dbo.TBL_SYSCOLUMN.TYPENUM = 4 OR dbo.TBL_SYSCOLUMN.TYPENUM = 5)"

        Public ReadOnly Property ACTDatabase() As ACTDatabase
            Get
                Return m_ACT
            End Get
        End Property

        Public ReadOnly Property Fields() As ACTFieldList
            Get
                Return m_Fields
            End Get
        End Property

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Construction runs three steps that must stay in order: build and run the catalogue
        ''' query, add the extra fields for the domain type, then retype the user-name fields. The
        ''' extra-field step looks up catalogue columns by name, and the last step inspects the
        ''' finished list, so neither can run before the query result is in m_Fields.
        ''' </summary>
        Public Sub New(ByVal ACTDatabase As ACTDatabase, ByVal DomainType As ACTDomainTypes)

            ' Both fields are stored before the SQL is built because MainTableName, TableDomain,
            ' TableDomainID and DomainEntityID all read m_Type. Assigning it later would build the
            ' query for the enum's default value instead of the requested type.
            m_ACT = ACTDatabase
            m_Type = DomainType

            Dim cSQLCommand As String

            ' Only the first two characters of the version text decide the template, so
            ' GetDBVersion must return at least two characters or Substring throws. Matching is by
            ' text: "11.0" gives "11" and the ACT9 template, while "12", "16" or any unlisted
            ' prefix falls into Case Else and the ACT12 template.
            Select Case ACTDatabase.GetDBVersion().Substring(0, 2)

                Case "07", "08"
                    ' Example for the contact domain: {0} becomes TBL_CONTACT and {1} Contact,
                    ' giving WHERE (TABLENAME = 'TBL_CONTACT' OR (TABLENAME LIKE 'CUST_%' AND
                    ' TABLEDOMAIN = 'Contact')), followed by the column TYPENUM filter.
                    cSQLCommand = String.Format(m_cSQLCommandACT7, MainTableName, TableDomain)

                Case "09", "10", "11"
                    Select Case m_Type
                        Case ACTDomainTypes.Contact
                            ' Contacts also pull in the CUST tables of the domain named Other, so
                            ' those custom columns arrive in the same field list as the contact
                            ' columns.
                            cSQLCommand = String.Format(m_cSQLCommandACT9, MainTableName, TableDomain, "Other")
                        Case Else
                            ' For every other type the second OR branch compares the domain NAME
                            ' with the word Nothing as text; the first branch still reads the
                            ' type's own domain.
                            cSQLCommand = String.Format(m_cSQLCommandACT9, MainTableName, TableDomain, "Nothing")
                    End Select

                Case Else
                    Select Case m_Type
                        Case ACTDomainTypes.Contact
                            ' For contacts both entity slots carry the contact entity id, {3}
                            ' receives 99 and {4} receives TableDomainID, which is 0 for Contact.
                            ' CUST tables are therefore taken when they belong to the contact
                            ' entity or to either of those two domain ids.
                            cSQLCommand = String.Format(m_cSQLCommandACT12, MainTableName, GetDomainEntityID(ACTDomainTypes.Contact), GetDomainEntityID(ACTDomainTypes.Contact), 99, TableDomainID)
                        Case ACTDomainTypes.ContactOpportunity, ACTDomainTypes.GroupOpportunity, ACTDomainTypes.CompanyOpportunity
                            ' The three per-owner opportunity types read the CUST tables of the
                            ' opportunity entity and of the activity entity, plus those of
                            ' TableDomainID 4, which fills both numeric slots.
                            cSQLCommand = String.Format(m_cSQLCommandACT12, MainTableName, GetDomainEntityID(ACTDomainTypes.ContactOpportunity), GetDomainEntityID(ACTDomainTypes.ContactActivity), TableDomainID, TableDomainID)
                        Case ACTDomainTypes.OpportunityAll
                            ' OpportunityAll pairs its own entity id with the activity entity id.
                            ' Its own id is the same string GetDomainEntityID returns for the
                            ' per-owner opportunity types, and TableDomainID 4 again fills both
                            ' numeric slots.
                            cSQLCommand = String.Format(m_cSQLCommandACT12, MainTableName, DomainEntityID, GetDomainEntityID(ACTDomainTypes.ContactActivity), TableDomainID, TableDomainID)
                        Case Else
                            ' Every other type repeats its own entity id in both ENTITYID slots
                            ' and its own TableDomainID in both numeric slots. Each pair of OR
                            ' branches therefore tests the same condition twice, and the WHERE
                            ' clause narrows to the main table plus one entity and one domain.
                            cSQLCommand = String.Format(m_cSQLCommandACT12, MainTableName, DomainEntityID, DomainEntityID, TableDomainID, TableDomainID)
                    End Select

            End Select

            ' The catalogue rows are handed to ACTFieldList as one result. Everything after this
            ' line edits that list in place, so m_Fields must not be replaced later or the added
            ' fields and labels would be lost.
            m_Fields = New ACTFieldList(m_ACT.Query(cSQLCommand))

            ' ActivityTypes and ProductService match no case here and keep only the catalogue
            ' columns. The History, Note, Activity, Opportunity and Accessor cases each serve
            ' several owner types, and those methods branch on m_Type again inside.
            Select Case m_Type
                Case ACTDomainTypes.Contact
                    AddExtraContactFields()
                Case ACTDomainTypes.ContactHistory, ACTDomainTypes.GroupHistory, ACTDomainTypes.CompanyHistory, ACTDomainTypes.OpportunityAllHistory
                    AddExtraHistoryFields()
                Case ACTDomainTypes.ContactNote, ACTDomainTypes.GroupNote, ACTDomainTypes.CompanyNote, ACTDomainTypes.OpportunityAllNote
                    AddExtraNoteFields()
                Case ACTDomainTypes.ContactActivity, ACTDomainTypes.GroupActivity, ACTDomainTypes.CompanyActivity, ACTDomainTypes.OpportunityAllActivity
                    AddExtraActivityFields()
                Case ACTDomainTypes.ContactOpportunity, ACTDomainTypes.GroupOpportunity, ACTDomainTypes.CompanyOpportunity
                    AddExtraOpportunityFields()
                Case ACTDomainTypes.Company
                    AddExtraCompanyFields()
                Case ACTDomainTypes.Group
                    AddExtraGroupFields()
                Case ACTDomainTypes.OpportunityAll
                    AddExtraOpportunityAllFields()
                Case ACTDomainTypes.ContactAccessor, ACTDomainTypes.GroupAccessor, ACTDomainTypes.CompanyAccessor, ACTDomainTypes.OpportunityAllAccessor
                    AddExtraAccessorFields()
            End Select

            ' Runs for every domain type after the extras, so the user-name columns are retyped
            ' whichever AddExtra method ran, and also when none did.
            FixCreateEditManageUserFields()

        End Sub

#End Region

#Region " Query "

        ''' <summary>
        ''' Builds one SELECT from the fields in SelectedFields in their list order, sends it to
        ''' CountOfQuery for lCount and to Query for the returned reader. Each field's DisplayName
        ''' becomes its column alias in square brackets, so reader columns are named by display
        ''' names. Two selected fields with equal display names give two columns of the same name,
        ''' and a display name containing a closing bracket breaks the SQL. The method also writes
        ''' LinkNumber and SubLinkNumber onto the selected fields' references.
        ''' </summary>
        Public Function QueryFields(ByVal SelectedFields As ACTFieldList, ByRef lCount As Integer) As SqlClient.SqlDataReader

            ' A null or empty selection returns Nothing before any SQL is built, and lCount is
            ' then left at whatever value the caller passed in.
            If SelectedFields Is Nothing Then
                Return Nothing
            ElseIf SelectedFields.Count = 0 Then
                Return Nothing
            End If

            Dim cSQLCommand As String
            Dim cBase As String
            Dim cFields As String
            Dim cJoin As String
            Dim cField As String
            Dim cLink As String
            Dim cSubLink As String
            Dim cJoinQuery As String
            Dim cPatternBaseBeginToEnd As String
            Dim cPatternBasePart As String
            Dim cPatternBaseTable As String
            Dim cPatternBaseTableFull As String
            Dim cPatternLink As String
            Dim cPatternField As String
            Dim cPatternJoinNoData As String
            Dim cPatternJoinTypeNum As String
            Dim cPatternJoinInner As String
            Dim cPatternJoinInnerTypeNum As String
            Dim bJoin As Boolean
            Dim iLinkNumber As Integer

            ' {0} receives the comma-separated column list. {1} receives the FROM clause, which
            ' starts with the main table and grows by one JOIN clause per new alias.
            cPatternBaseBeginToEnd = "SELECT {0} FROM {1} "
            'Base
            cPatternBasePart = "dbo.{0}.{1} AS [{2}]"
            cPatternBaseTableFull = "dbo.{0}.{1}"
            cPatternBaseTable = "dbo.{0}"
            'Link
            cPatternLink = "TBL_LINK{0}"
            ' Used for every column read through an alias, in the form alias.column AS [display
            ' name], for example TBL_LINK2.FULLNAME AS [Contact].
            cPatternField = "{0}.{1} AS [{2}]"
            'Join
            cPatternJoinNoData = "LEFT OUTER JOIN {0} {1} ON {2} = {3} AND {4} = {5}"
            ' A plain left outer join keeps every row already in FROM even when the joined table
            ' has no match, with NULL in the selected column. It is used for one-to-one custom
            ' tables, sub joins and the left-outer reference kinds.
            cPatternJoinTypeNum = "LEFT OUTER JOIN {0} {1} ON {2} = {3}"
            ' An inner join drops the whole result row when the joined table has no match, and
            ' repeats the row once per match when there are several. It is used for the first step
            ' of ReferenceWithJoinColumn and ReferenceWithJoinAndLeftOuterSubJoin.
            cPatternJoinInner = "INNER JOIN {0} {1} ON {2} = {3}"
            cPatternJoinInnerTypeNum = "INNER JOIN {0} {1} ON {2} = {3} AND {4} ={5}"

            ' cFields and cJoin start empty, and the comma and space checks below rely on that.
            cFields = ""
            cJoin = ""
            ' cBase begins as the bare main table name, e.g. TBL_CONTACT, and each join is
            ' appended after a single space.
            cBase = MainTableName
            ' Starting at zero means the first alias opened in this call is TBL_LINK1, whatever
            ' numbers an earlier call used.
            iLinkNumber = 0

            ' Numbers left on the references by an earlier call are cleared, so only fields
            ' handled in this call can be reused.
            For Each Field As AltaLin.Datacontainer.ACT7.ACTField In SelectedFields
                If Not Field.Reference Is Nothing Then
                    Field.Reference.LinkNumber = 0
                    Field.Reference.SubLinkNumber = 0
                End If
            Next

            ' One pass in list order. Each supported field appends exactly one column and at most
            ' two joins. Later fields look up aliases opened by earlier ones, so reordering the
            ' selection can change alias numbers and, where fields share a join, which join kind
            ' is written.
            For Each Field As AltaLin.Datacontainer.ACT7.ACTField In SelectedFields

                Select Case Field.FieldTypeNum

                    ' Both kinds read a column straight from the main table or from a one-to-one
                    ' custom table, so neither uses Reference.
                    Case ACTFieldTypeNum.StandardData, ACTFieldTypeNum.ReferenceCalculated
                        '1. Standard Data 
                        '2. Reference Calculated depends from standard data but not with table join

                        Select Case Field.TableTypeNum
                            ' The column is qualified with Field.Table and no alias, so that table
                            ' must already be in FROM. For example, Table TBL_CONTACT, Name
                            ' FULLNAME and DisplayName Name give dbo.TBL_CONTACT.FULLNAME AS
                            ' [Name].
                            Case ACTTableTypeNum.NonCustomBase, ACTTableTypeNum.EntityBaseTable

                                ' A comma is written only when a column is already present, so the
                                ' list never starts with one. The same check precedes every column
                                ' below.
                                If cFields.Length > 0 Then
                                    cFields = cFields & ","
                                End If
                                ' Name is the physical column here, unlike the reference kinds
                                ' below, which select Reference.RefColumn instead.
                                cField = String.Format(cPatternBasePart, Field.Table, Field.Name, Field.DisplayName)
                                cFields = cFields & cField

                            ' Each field of this kind opens its own alias and its own left outer
                            ' join, even when two fields come from the same table, because no
                            ' link-number lookup is done here. If this is the first alias and the
                            ' key from MainTableKey is K, the join reads LEFT OUTER JOIN
                            ' dbo.<table> TBL_LINK1 ON dbo.TBL_CONTACT.K = TBL_LINK1.K.
                            Case ACTTableTypeNum.CustomOneToOneChild

                                ' The counter is raised before use, so numbers start at 1 and are
                                ' never handed out twice within one call.
                                iLinkNumber = iLinkNumber + 1
                                cLink = String.Format(cPatternLink, iLinkNumber)

                                If cFields.Length > 0 Then
                                    cFields = cFields & ","
                                End If
                                cField = String.Format(cPatternField, cLink, Field.Name, Field.DisplayName)
                                cFields = cFields & cField

                                If cBase.Length > 0 Then
                                    cBase = cBase & " "
                                End If
                                cJoinQuery = String.Format(cPatternJoinTypeNum, "dbo." & Field.Table, cLink, "dbo." & MainTableName & "." & MainTableKey, cLink & "." & MainTableKey)
                                cBase = cBase & cJoinQuery

                            Case Else
                                ' An unsupported table type shows a message naming the field and
                                ' both type values, then skips the field. The rest of the query is
                                ' still built and run.
                                MsgBox(String.Format(My.Resources.ResACTDomain.NoSupportForTableType, Field.DisplayName & "[" & Field.Name & "]", Field.FieldTypeNum.ToString, Field.TableTypeNum.ToString), MsgBoxStyle.Information)

                        End Select

                    ' The column read is Reference.RefColumn taken through the alias, not
                    ' Field.Name, so the name under which the field is listed can differ from the
                    ' real column.
                    Case ACTFieldTypeNum.ReferenceWithJoinColumn
                        '3. Reference with join column to LinkTable

                        Field.Reference.LinkNumber = Me.GetLinkTableNumber(SelectedFields, Field)

                        ' Zero means no other selected field has opened this join yet, so a new
                        ' number is taken and bJoin records that the JOIN clause must be written.
                        ' A non-zero number reuses that alias and writes no join.
                        If Field.Reference.LinkNumber = 0 Then
                            iLinkNumber = iLinkNumber + 1
                            Field.Reference.LinkNumber = iLinkNumber
                            bJoin = True
                        Else
                            bJoin = False
                        End If
                        ' Example: with LinkNumber 3 the alias is TBL_LINK3, and the column
                        ' becomes TBL_LINK3.<RefColumn> AS [<DisplayName>].
                        cLink = String.Format(cPatternLink, Field.Reference.LinkNumber)

                        If cFields.Length > 0 Then
                            cFields = cFields & ","
                        End If
                        cField = String.Format(cPatternField, cLink, Field.Reference.RefColumn, Field.DisplayName)
                        cFields = cFields & cField

                        ' bJoin is assigned in each branch before it is read, so a value left over
                        ' from the previous field never decides this one.
                        If bJoin Then

                            If cBase.Length > 0 Then
                                cBase = cBase & " "
                            End If
                            ' Produces INNER JOIN dbo.<RefTable> TBL_LINKn ON
                            ' dbo.<RefTypeTable>.<RefTypeColumn> = TBL_LINKn.<RefJoinColumn>. The
                            ' left side names a table already in FROM, not an alias.
                            cJoinQuery = String.Format(cPatternJoinInner, "dbo." & Field.Reference.RefTable, cLink, "dbo." & Field.Reference.RefTypeTable & "." & Field.Reference.RefTypeColumn, cLink & "." & Field.Reference.RefJoinColumn)
                            ' When RefTypeTable is empty the left side reads dbo..<RefTypeColumn>.
                            ' Removing "dbo.." leaves the type column standing alone, so it can be
                            ' an expression rather than a table column. Only this branch strips
                            ' the prefix.
                            cJoinQuery = cJoinQuery.Replace("dbo..", "")
                            cBase = cBase & cJoinQuery

                        End If

                    ' Uses two aliases per field: an inner join from the outer table to a link
                    ' table, then a left outer join from that link alias to a sub table whose
                    ' column is selected. A row with no link row drops out; a link row with no sub
                    ' row stays, with NULL.
                    Case ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        '4. Reference with join column to linktable have at left outer join for Sub Record

                        Field.Reference.LinkNumber = Me.GetLinkTableNumber(SelectedFields, Field)

                        ' Follows the same reuse rule as the plain kind. The first alias can be
                        ' shared with any selected field of the four join kinds that has equal
                        ' join and type columns.
                        If Field.Reference.LinkNumber = 0 Then
                            iLinkNumber = iLinkNumber + 1
                            Field.Reference.LinkNumber = iLinkNumber
                            bJoin = True
                        Else
                            bJoin = False
                        End If
                        ' cLink is built from the stored number in both outcomes, so the sub join
                        ' below always has an alias to chain from.
                        cLink = String.Format(cPatternLink, Field.Reference.LinkNumber)

                        ' This join uses RefJoinTable, not RefTable as the plain kind does, so the
                        ' table joined here is the middle table of the path.
                        If bJoin Then

                            If cBase.Length > 0 Then
                                cBase = cBase & " "
                            End If
                            cJoinQuery = String.Format(cPatternJoinInner, "dbo." & Field.Reference.RefJoinTable, cLink, "dbo." & Field.Reference.RefTypeTable & "." & Field.Reference.RefTypeColumn, cLink & "." & Field.Reference.RefJoinColumn)
                            cBase = cBase & cJoinQuery

                        End If

                        ' The sub alias is looked up separately from the link alias.
                        ' GetSubLinkTableNumber pairs only two fields of this same kind whose sub
                        ' columns are equal. Fields built with identical sub reference strings,
                        ' such as the contact name, company name and category fields added for
                        ' contact history, can therefore read from one sub alias.
                        Field.Reference.SubLinkNumber = Me.GetSubLinkTableNumber(SelectedFields, Field)

                        If Field.Reference.SubLinkNumber = 0 Then
                            ' The sub alias takes the next number from the shared counter. For
                            ' example, a first field of this kind gets TBL_LINK1 for the link and
                            ' TBL_LINK2 for the sub table, and the next new alias is TBL_LINK3.
                            iLinkNumber = iLinkNumber + 1
                            Field.Reference.SubLinkNumber = iLinkNumber
                            bJoin = True
                        Else
                            bJoin = False
                        End If
                        ' The column below is read from this sub alias; the link alias only
                        ' provides the path to it.
                        cSubLink = String.Format(cPatternLink, Field.Reference.SubLinkNumber)

                        If cFields.Length > 0 Then
                            cFields = cFields & ","
                        End If
                        cField = String.Format(cPatternField, cSubLink, Field.Reference.RefColumn, Field.DisplayName)
                        cFields = cFields & cField

                        ' The sub join starts from cLink, the link alias chosen above, which holds
                        ' a value whether that alias was new or reused.
                        If bJoin Then

                            If cBase.Length > 0 Then
                                cBase = cBase & " "
                            End If
                            ' Produces LEFT OUTER JOIN dbo.<SubRefJoinTable> TBL_LINKs ON
                            ' TBL_LINKn.<SubRefTypeColumn> = TBL_LINKs.<SubRefJoinColumn>,
                            ' chaining the sub table onto the link alias rather than onto a named
                            ' table.
                            cJoinQuery = String.Format(cPatternJoinTypeNum, "dbo." & Field.Reference.SubRefJoinTable, cSubLink, cLink & "." & Field.Reference.SubRefTypeColumn, cSubLink & "." & Field.Reference.SubRefJoinColumn)
                            cBase = cBase & cJoinQuery

                        End If

                    ' Follows the same two-step path as the previous kind, but the first join is
                    ' also left outer, so main rows without a link row are kept.
                    ' GetSubLinkTableNumber never pairs fields of this kind, so each one opens its
                    ' own sub alias even when the sub table repeats.
                    Case ACTFieldTypeNum.ReferenceWithLeftOuterJoinAndLeftOuterSubJoin
                        '5. Reference with left outer join to linktable have at left outer join for Sub Record

                        Field.Reference.LinkNumber = Me.GetLinkTableNumber(SelectedFields, Field)

                        ' Link reuse still applies, so a field of this kind can share its link
                        ' alias with a field of another join kind. The join clause is then
                        ' whatever the first field of that group wrote.
                        If Field.Reference.LinkNumber = 0 Then
                            iLinkNumber = iLinkNumber + 1
                            Field.Reference.LinkNumber = iLinkNumber
                            bJoin = True
                        Else
                            bJoin = False
                        End If
                        cLink = String.Format(cPatternLink, Field.Reference.LinkNumber)

                        If bJoin Then

                            If cBase.Length > 0 Then
                                cBase = cBase & " "
                            End If
                            cJoinQuery = String.Format(cPatternJoinTypeNum, "dbo." & Field.Reference.RefJoinTable, cLink, "dbo." & Field.Reference.RefTypeTable & "." & Field.Reference.RefTypeColumn, cLink & "." & Field.Reference.RefJoinColumn)
                            cBase = cBase & cJoinQuery

                        End If

                        Field.Reference.SubLinkNumber = Me.GetSubLinkTableNumber(SelectedFields, Field)

                        ' GetSubLinkTableNumber returns 0 for this kind, so this branch always
                        ' takes a new number and writes a new sub join.
                        If Field.Reference.SubLinkNumber = 0 Then
                            iLinkNumber = iLinkNumber + 1
                            Field.Reference.SubLinkNumber = iLinkNumber
                            bJoin = True
                        Else
                            bJoin = False
                        End If
                        cSubLink = String.Format(cPatternLink, Field.Reference.SubLinkNumber)

                        If cFields.Length > 0 Then
                            cFields = cFields & ","
                        End If
                        ' As in the previous kind, the selected column comes from the sub alias,
                        ' and the link alias serves only as the path.
                        cField = String.Format(cPatternField, cSubLink, Field.Reference.RefColumn, Field.DisplayName)
                        cFields = cFields & cField

                        If bJoin Then

                            If cBase.Length > 0 Then
                                cBase = cBase & " "
                            End If
                            cJoinQuery = String.Format(cPatternJoinTypeNum, "dbo." & Field.Reference.SubRefJoinTable, cSubLink, cLink & "." & Field.Reference.SubRefTypeColumn, cSubLink & "." & Field.Reference.SubRefJoinColumn)
                            cBase = cBase & cJoinQuery

                        End If

                    ' Opens a fresh alias for every field, with no reuse. The join is on the main
                    ' table key, and it also requires the type column to equal RefTypeID.
                    Case ACTFieldTypeNum.ReferenceWithOneTypeID
                        '6. Reference without typecolumn to linktable

                        iLinkNumber = iLinkNumber + 1
                        cLink = String.Format(cPatternLink, iLinkNumber)
                        If cFields.Length > 0 Then
                            cFields = cFields & ","
                        End If
                        cField = String.Format(cPatternField, cLink, Field.Reference.RefColumn, Field.DisplayName)
                        cFields = cFields & cField

                        If cBase.Length > 0 Then
                            cBase = cBase & " "
                        End If
                        ' The type id is written inside quotes and braces, e.g. RefTypeID G gives
                        ' AND TBL_LINK4.<RefTypeColumn> = '{G}', with G in the Guid's default text
                        ' form.
                        cJoinQuery = String.Format(cPatternJoinNoData, "dbo." & Field.Reference.RefTable, cLink, "dbo." & MainTableName & "." & MainTableKey, cLink & "." & MainTableKey, cLink & "." & Field.Reference.RefTypeColumn, "'{" & Field.Reference.RefTypeID.ToString & "}'")
                        cBase = cBase & cJoinQuery

                    ' For a left outer reference, a subquery field joins its own SQL text, while
                    ' any other field joins a named table and can share its alias.
                    Case ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                        '7. Reference with left outer join to link Table or subquery

                        Select Case Field.TableTypeNum

                                'Query
                            Case ACTTableTypeNum.Subquery
                                ' The alias is Field.Table itself, so two selected subquery fields
                                ' must not carry the same Table. This branch stores no link
                                ' number.
                                cLink = Field.Table
                                If cFields.Length > 0 Then
                                    cFields = cFields & ","
                                End If
                                cField = String.Format(cPatternField, cLink, Field.Reference.RefColumn, Field.DisplayName)
                                cFields = cFields & cField

                                If cBase.Length > 0 Then
                                    cBase = cBase & " "
                                End If
                                ' Example for the history count field: LEFT OUTER JOIN (SELECT
                                ' CONTACTID, COUNT(CONTACTID) AS HISTORYCOUNT FROM
                                ' TBL_CONTACT_HISTORY GROUP BY CONTACTID)
                                ' QRY_CONTACT_HISTORY_COUNT ON ... . Contacts with no history get
                                ' NULL, not 0.
                                cJoinQuery = String.Format(cPatternJoinTypeNum, "(" & Field.Reference.RefQuery & ")", cLink, "dbo." & Field.Reference.RefTypeTable & "." & Field.Reference.RefTypeColumn, cLink & "." & Field.Reference.RefJoinColumn)
                                cBase = cBase & cJoinQuery

                            ' A non-subquery left outer reference opens or reuses a TBL_LINK alias
                            ' just like the inner kinds, but writes a left outer join, so
                            ' unmatched main rows keep NULL.
                            Case Else
                                'Join
                                Field.Reference.LinkNumber = Me.GetLinkTableNumber(SelectedFields, Field)


                                If Field.Reference.LinkNumber = 0 Then
                                    iLinkNumber = iLinkNumber + 1
                                    Field.Reference.LinkNumber = iLinkNumber
                                    bJoin = True
                                Else
                                    bJoin = False
                                End If
                                cLink = String.Format(cPatternLink, Field.Reference.LinkNumber)

                                If cFields.Length > 0 Then
                                    cFields = cFields & ","
                                End If
                                cField = String.Format(cPatternField, cLink, Field.Reference.RefColumn, Field.DisplayName)
                                cFields = cFields & cField

                                If bJoin Then

                                    If cBase.Length > 0 Then
                                        cBase = cBase & " "
                                    End If
                                    ' Same shape as the inner join kind with LEFT OUTER JOIN in
                                    ' front. It is written only by the first field of a sharing
                                    ' group.
                                    cJoinQuery = String.Format(cPatternJoinTypeNum, "dbo." & Field.Reference.RefTable, cLink, "dbo." & Field.Reference.RefTypeTable & "." & Field.Reference.RefTypeColumn, cLink & "." & Field.Reference.RefJoinColumn)
                                    cBase = cBase & cJoinQuery

                                End If

                        End Select

                    ' A field kind not handled above shows the same message and adds no column.
                    Case Else
                        MsgBox(String.Format(My.Resources.ResACTDomain.NoSupportForTableType, Field.DisplayName & "[" & Field.Name & "]", Field.FieldTypeNum.ToString, Field.TableTypeNum.ToString), MsgBoxStyle.Information)

                End Select

            Next
            ' Example with one standard column and one left outer reference: SELECT
            ' dbo.TBL_CONTACT.FULLNAME AS [Name],TBL_LINK1.<RefColumn> AS [<label>] FROM
            ' TBL_CONTACT LEFT OUTER JOIN dbo.<RefTable> TBL_LINK1 ON ... . Columns are separated
            ' by commas without spaces, and joins by single spaces.
            cSQLCommand = String.Format(cPatternBaseBeginToEnd, cFields, cBase)
            ' The same SQL text goes first to CountOfQuery, whose result is written to lCount, and
            ' then to Query for the reader, so the count belongs to exactly this statement.
            lCount = m_ACT.CountOfQuery(cSQLCommand)
            Return m_ACT.Query(cSQLCommand)

        End Function

        ''' <summary>
        ''' Disconnects only when a database object exists and reports being connected, so it can be
        ''' called on an instance whose connection is already closed.
        ''' </summary>
        Public Sub CloseConnection()

            If (Not m_ACT Is Nothing) Then
                If m_ACT.IsConnected Then
                    m_ACT.Disconnect()
                End If
            End If

        End Sub

        Private Function GetCountFromQuery(ByVal sSQLQuery As String) As Integer

        End Function

        ''' <summary>
        ''' Looks for another selected field that already leads to the same link table: equal
        ''' RefJoinFullColumn and RefTypeFullColumn, with both fields of one of the four join kinds.
        ''' It returns that field's LinkNumber. When nothing matches, the function ends without a
        ''' Return and gives 0.
        ''' </summary>
        Public Function GetLinkTableNumber(ByRef SelectedFields As ACTFieldList, ByRef CurrentField As ACTField) As Integer

            ' A field without a reference has no join to share and gets 0.
            If CurrentField.Reference Is Nothing Then Return 0

            For Each Field As AltaLin.Datacontainer.ACT7.ACTField In SelectedFields
                If Not Field.Reference Is Nothing Then
                    ' Fields are told apart by ID, not by Name. The stage NAME and process NAME
                    ' fields therefore count as different fields, and a field never matches
                    ' itself.
                    If Field.ID.CompareTo(CurrentField.ID) <> 0 Then 'Higher Count Because maybe more special reference on one column with same reftable
                        ' Both the join side and the type side must agree, so two fields that
                        ' reach the same table from different outer columns get separate aliases.
                        If Field.Reference.RefJoinFullColumn = CurrentField.Reference.RefJoinFullColumn And Field.Reference.RefTypeFullColumn = CurrentField.Reference.RefTypeFullColumn Then
                            If (Field.FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn Or Field.FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin Or Field.FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinAndLeftOuterSubJoin Or Field.FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn) And (CurrentField.FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn Or CurrentField.FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin Or CurrentField.FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinAndLeftOuterSubJoin Or CurrentField.FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn) Then
                                ' The first match in list order wins, even if its LinkNumber is
                                ' still 0 because it comes later in the selection; the caller then
                                ' opens a new alias. QueryFields clears all numbers first, so the
                                ' first field of a sharing group opens the join and later ones
                                ' reuse it. The join kind written is the first field's: a left
                                ' outer STATUSNUM ahead of an inner ACCESSORID makes their shared
                                ' accessor-activity alias a left outer join.
                                Return Field.Reference.LinkNumber
                            End If
                        End If
                    End If
                End If
            Next

        End Function

        ''' <summary>
        ''' Runs the same search for the sub alias, comparing SubRefJoinFullColumn and
        ''' SubRefTypeFullColumn, but only between two ReferenceWithJoinAndLeftOuterSubJoin fields.
        ''' Any other pairing ends with 0.
        ''' </summary>
        Public Function GetSubLinkTableNumber(ByRef SelectedFields As ACTFieldList, ByRef CurrentField As ACTField) As Integer

            If CurrentField.Reference Is Nothing Then Return 0

            For Each Field As AltaLin.Datacontainer.ACT7.ACTField In SelectedFields
                If Not Field.Reference Is Nothing Then
                    If Field.ID.CompareTo(CurrentField.ID) <> 0 Then 'Higher Count Because maybe more special reference on one column with same reftable
                        If Field.Reference.SubRefJoinFullColumn = CurrentField.Reference.SubRefJoinFullColumn And Field.Reference.SubRefTypeFullColumn = CurrentField.Reference.SubRefTypeFullColumn Then
                            ' ReferenceWithLeftOuterJoinAndLeftOuterSubJoin is not accepted here,
                            ' so the product-service fields added by AddProductServiceFields each
                            ' get a sub join of their own.
                            If Field.FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin And CurrentField.FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin Then
                                Return Field.Reference.SubLinkNumber
                            End If
                        End If
                    End If
                End If
            Next

        End Function

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gives the domain name text for the {1} slot of the ACT7 and ACT9 templates. All owner
        ''' variants of a record kind share one name; for example, ContactHistory and
        ''' OpportunityAllHistory both give History.
        ''' </summary>
        Public ReadOnly Property TableDomain() As String
            Get
                Select Case m_Type
                    Case ACTDomainTypes.Contact
                        Return "Contact"
                    Case ACTDomainTypes.Company
                        Return "Company"
                    Case ACTDomainTypes.Group
                        Return "Group"
                    Case ACTDomainTypes.ContactHistory, ACTDomainTypes.GroupHistory, ACTDomainTypes.CompanyHistory, ACTDomainTypes.OpportunityAllHistory
                        Return "History"
                    Case ACTDomainTypes.ContactNote, ACTDomainTypes.GroupNote, ACTDomainTypes.CompanyNote, ACTDomainTypes.OpportunityAllNote
                        Return "Notes"
                    Case ACTDomainTypes.ContactActivity, ACTDomainTypes.GroupActivity, ACTDomainTypes.CompanyActivity, ACTDomainTypes.OpportunityAllActivity
                        Return "Activity"
                    Case ACTDomainTypes.ContactOpportunity, ACTDomainTypes.GroupOpportunity, ACTDomainTypes.CompanyOpportunity
                        Return "Opportunity"
                    Case ACTDomainTypes.ActivityTypes
                        Return "Activity"
                    Case ACTDomainTypes.ProductService
                        Return "Opportunity"
                    Case ACTDomainTypes.OpportunityAll
                        Return "Opportunity"
                    Case ACTDomainTypes.ContactAccessor, ACTDomainTypes.GroupAccessor, ACTDomainTypes.CompanyAccessor, ACTDomainTypes.OpportunityAllAccessor
                        Return "Security"
                    ' An unlisted type shows a message and falls back to Contact, so the catalogue
                    ' query still runs, against the contact domain name.
                    Case Else
                        MsgBox(String.Format(My.Resources.ResACTDomain.NoTableDomainForACTDomain, m_Type.ToString), MsgBoxStyle.Exclamation)
                        Return "Contact"
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Delegates to GetMainTableName with the instance's own type. The result is the FROM table
        ''' in QueryFields and the {0} slot of every catalogue template.
        ''' </summary>
        Public ReadOnly Property MainTableName() As String
            Get
                Return GetMainTableName(m_Type)
            End Get
        End Property

        ''' <summary>
        ''' Key column name from the resources. It is used on both sides of the join for one-to-one
        ''' custom tables and for ReferenceWithOneTypeID, so the joined table must carry a column of
        ''' the same name.
        ''' </summary>
        Public ReadOnly Property MainTableKey() As String
            Get
                Return GetMainTableKey(m_Type)
            End Get
        End Property

        ''' <summary>
        ''' Entity id text for the ENTITYID slots of the ACT12 template.
        ''' </summary>
        Public ReadOnly Property DomainEntityID() As String
            Get
                Return GetDomainEntityID(m_Type)
            End Get
        End Property

        ''' <summary>
        ''' Numbers for the unquoted {3} and {4} slots of the ACT12 template, compared with
        ''' TABLEDOMAINID. ActivityTypes shares 3 with the activity domain types, and OpportunityAll
        ''' shares 4 with the per-owner opportunity types. ProductService returns 50, the same
        ''' number AddProductServiceFields passes as a literal.
        ''' </summary>
        Public ReadOnly Property TableDomainID() As Integer
            Get
                Select Case m_Type
                    Case ACTDomainTypes.Contact
                        Return 0
                    Case ACTDomainTypes.Company
                        Return 1
                    Case ACTDomainTypes.Group
                        Return 2
                    Case ACTDomainTypes.ContactHistory, ACTDomainTypes.GroupHistory, ACTDomainTypes.CompanyHistory, ACTDomainTypes.OpportunityAllHistory
                        Return 5
                    Case ACTDomainTypes.ContactNote, ACTDomainTypes.GroupNote, ACTDomainTypes.CompanyNote, ACTDomainTypes.OpportunityAllNote
                        Return 6
                    Case ACTDomainTypes.ContactActivity, ACTDomainTypes.GroupActivity, ACTDomainTypes.CompanyActivity, ACTDomainTypes.OpportunityAllActivity
                        Return 3
                    Case ACTDomainTypes.ContactOpportunity, ACTDomainTypes.GroupOpportunity, ACTDomainTypes.CompanyOpportunity, ACTDomainTypes.OpportunityAll
                        Return 4
                    Case ACTDomainTypes.ActivityTypes
                        Return 3
                    Case ACTDomainTypes.ContactAccessor, ACTDomainTypes.GroupAccessor, ACTDomainTypes.CompanyAccessor, ACTDomainTypes.OpportunityAllAccessor
                        Return 9
                    Case ACTDomainTypes.ProductService
                        Return 50
                    ' An unlisted type shows a message and returns 0, the same number Contact
                    ' uses.
                    Case Else
                        MsgBox(String.Format(My.Resources.ResACTDomain.NoTableDomainIDForACTDomain, m_Type.ToString), MsgBoxStyle.Exclamation)
                        Return 0
                End Select
            End Get
        End Property

        Public ReadOnly Property DomainType() As ACTDomainTypes
            Get
                Return m_Type
            End Get
        End Property

        ''' <summary>
        ''' Scans in list order and returns the first field flagged IsPrimeField. It returns Nothing
        ''' when the list is missing or no field is flagged. The AddExtra methods set the flag for
        ''' contacts, companies, groups and OpportunityAll only.
        ''' </summary>
        Public ReadOnly Property PrimeField() As ACTField
            Get
                If m_Fields Is Nothing Then Return Nothing
                For idx As Integer = 0 To m_Fields.Count - 1
                    If m_Fields(idx).IsPrimeField Then
                        Return m_Fields(idx)
                    End If
                Next
                Return Nothing
            End Get
        End Property

#End Region

#Region " Shared "

        ''' <summary>
        ''' Shared, so callers can get a domain's key column without building an instance and
        ''' running the catalogue query. Types that share a table share a key; for example, all four
        ''' history types return kfHistory.
        ''' </summary>
        Public Shared Function GetMainTableKey(ByVal DomainType As ACTDomainTypes) As String
            'Table Keys for expose!!!

            Select Case DomainType
                Case ACTDomainTypes.Contact
                    Return My.Resources.ResACTDomain.kfContact
                Case ACTDomainTypes.Company
                    Return My.Resources.ResACTDomain.kfCompany
                Case ACTDomainTypes.Group
                    Return My.Resources.ResACTDomain.kfGroup
                Case ACTDomainTypes.OpportunityAll
                    Return My.Resources.ResACTDomain.kfOpportunity
                Case ACTDomainTypes.ContactHistory, ACTDomainTypes.GroupHistory, ACTDomainTypes.CompanyHistory, ACTDomainTypes.OpportunityAllHistory
                    Return My.Resources.ResACTDomain.kfHistory
                Case ACTDomainTypes.ContactNote, ACTDomainTypes.GroupNote, ACTDomainTypes.CompanyNote, ACTDomainTypes.OpportunityAllNote
                    Return My.Resources.ResACTDomain.kfNote
                Case ACTDomainTypes.ContactActivity, ACTDomainTypes.GroupActivity, ACTDomainTypes.CompanyActivity, ACTDomainTypes.OpportunityAllActivity
                    Return My.Resources.ResACTDomain.kfActivity
                Case ACTDomainTypes.ContactOpportunity, ACTDomainTypes.GroupOpportunity, ACTDomainTypes.CompanyOpportunity
                    Return My.Resources.ResACTDomain.kfOpportunity
                Case ACTDomainTypes.ActivityTypes
                    Return My.Resources.ResACTDomain.kfActivityType
                Case ACTDomainTypes.ProductService
                    Return My.Resources.ResACTDomain.kfProductService
                Case ACTDomainTypes.ContactAccessor, ACTDomainTypes.GroupAccessor, ACTDomainTypes.CompanyAccessor, ACTDomainTypes.OpportunityAllAccessor
                    Return My.Resources.ResACTDomain.kfAccessor
                ' Unlisted types show a message and return an empty string.
                Case Else
                    MsgBox(String.Format(My.Resources.ResACTDomain.NoMainTableKeyForACTDomain, DomainType.ToString), MsgBoxStyle.Exclamation)
                    Return String.Empty
            End Select

        End Function

        ''' <summary>
        ''' Plural label from the resources, grouped the same way as GetMainTableKey. OpportunityAll
        ''' and the per-owner opportunity types share one label, and unlisted types show a message
        ''' and return an empty string.
        ''' </summary>
        Public Shared Function GetDataNamePlural(ByVal DomainType As ACTDomainTypes) As String

            Select Case DomainType
                Case ACTDomainTypes.Contact
                    Return My.Resources.ResACTDomain.dnContacts
                Case ACTDomainTypes.Company
                    Return My.Resources.ResACTDomain.dnCompanies
                Case ACTDomainTypes.Group
                    Return My.Resources.ResACTDomain.dnGroups
                Case ACTDomainTypes.OpportunityAll
                    Return My.Resources.ResACTDomain.dnOpportunities
                Case ACTDomainTypes.ContactHistory, ACTDomainTypes.GroupHistory, ACTDomainTypes.CompanyHistory, ACTDomainTypes.OpportunityAllHistory
                    Return My.Resources.ResACTDomain.dnHistories
                Case ACTDomainTypes.ContactNote, ACTDomainTypes.GroupNote, ACTDomainTypes.CompanyNote, ACTDomainTypes.OpportunityAllNote
                    Return My.Resources.ResACTDomain.dnNotes
                Case ACTDomainTypes.ContactActivity, ACTDomainTypes.GroupActivity, ACTDomainTypes.CompanyActivity, ACTDomainTypes.OpportunityAllActivity
                    Return My.Resources.ResACTDomain.dnActivities
                Case ACTDomainTypes.ContactOpportunity, ACTDomainTypes.GroupOpportunity, ACTDomainTypes.CompanyOpportunity
                    Return My.Resources.ResACTDomain.dnOpportunities
                Case ACTDomainTypes.ActivityTypes
                    Return My.Resources.ResACTDomain.dnActivityTypes
                Case ACTDomainTypes.ProductService
                    Return My.Resources.ResACTDomain.dnProductsServices
                Case ACTDomainTypes.ContactAccessor, ACTDomainTypes.GroupAccessor, ACTDomainTypes.CompanyAccessor, ACTDomainTypes.OpportunityAllAccessor
                    Return My.Resources.ResACTDomain.dnAccessors
                Case Else
                    MsgBox(String.Format(My.Resources.ResACTDomain.NoMainTableKeyForACTDomain, DomainType.ToString), MsgBoxStyle.Exclamation)
                    Return String.Empty
            End Select

        End Function

        ''' <summary>
        ''' Singular counterpart of GetDataNamePlural with the same grouping. Unlisted types show
        ''' the NoDataNameForACTDomain message and return an empty string.
        ''' </summary>
        Public Shared Function GetDataNameSingle(ByVal DomainType As ACTDomainTypes) As String

            Select Case DomainType
                Case ACTDomainTypes.Contact
                    Return My.Resources.ResACTDomain.dnContact
                Case ACTDomainTypes.Company
                    Return My.Resources.ResACTDomain.dnCompany
                Case ACTDomainTypes.Group
                    Return My.Resources.ResACTDomain.dnGroup
                Case ACTDomainTypes.OpportunityAll
                    Return My.Resources.ResACTDomain.dnOpportunity
                Case ACTDomainTypes.ContactHistory, ACTDomainTypes.GroupHistory, ACTDomainTypes.CompanyHistory, ACTDomainTypes.OpportunityAllHistory
                    Return My.Resources.ResACTDomain.dnHistory
                Case ACTDomainTypes.ContactNote, ACTDomainTypes.GroupNote, ACTDomainTypes.CompanyNote, ACTDomainTypes.OpportunityAllNote
                    Return My.Resources.ResACTDomain.dnNote
                Case ACTDomainTypes.ContactActivity, ACTDomainTypes.GroupActivity, ACTDomainTypes.CompanyActivity, ACTDomainTypes.OpportunityAllActivity
                    Return My.Resources.ResACTDomain.dnActivity
                Case ACTDomainTypes.ContactOpportunity, ACTDomainTypes.GroupOpportunity, ACTDomainTypes.CompanyOpportunity
                    Return My.Resources.ResACTDomain.dnOpportunity
                Case ACTDomainTypes.ActivityTypes
                    Return My.Resources.ResACTDomain.dnActivityType
                Case ACTDomainTypes.ProductService
                    Return My.Resources.ResACTDomain.dnProductService
                Case ACTDomainTypes.ContactAccessor, ACTDomainTypes.GroupAccessor, ACTDomainTypes.CompanyAccessor, ACTDomainTypes.OpportunityAllAccessor
                    Return My.Resources.ResACTDomain.dnAccessor
                Case Else
                    MsgBox(String.Format(My.Resources.ResACTDomain.NoDataNameForACTDomain, DomainType.ToString), MsgBoxStyle.Exclamation)
                    Return String.Empty
            End Select

        End Function

        ''' <summary>
        ''' Physical table for each type. Every owner variant of a record kind maps to the same
        ''' table, e.g. ContactNote and GroupNote both to TBL_NOTE; the owner is reached later
        ''' through link tables such as TBL_CONTACT_NOTE. AddProductServiceFields also calls it for
        ''' ProductService, whatever m_Type holds.
        ''' </summary>
        Private Function GetMainTableName(ByVal DomainType As ACTDomainTypes) As String

            Select Case DomainType

                Case ACTDomainTypes.Contact
                    Return "TBL_CONTACT"

                Case ACTDomainTypes.Company
                    Return "TBL_COMPANY"

                Case ACTDomainTypes.Group
                    Return "TBL_GROUP"

                Case ACTDomainTypes.OpportunityAll
                    Return "TBL_OPPORTUNITY"

                Case ACTDomainTypes.ContactHistory, ACTDomainTypes.GroupHistory, ACTDomainTypes.CompanyHistory, ACTDomainTypes.OpportunityAllHistory
                    Return "TBL_HISTORY"

                Case ACTDomainTypes.ContactNote, ACTDomainTypes.GroupNote, ACTDomainTypes.CompanyNote, ACTDomainTypes.OpportunityAllNote
                    Return "TBL_NOTE"

                Case ACTDomainTypes.ContactActivity, ACTDomainTypes.GroupActivity, ACTDomainTypes.CompanyActivity, ACTDomainTypes.OpportunityAllActivity
                    Return "TBL_ACTIVITY"

                Case ACTDomainTypes.ContactOpportunity, ACTDomainTypes.GroupOpportunity, ACTDomainTypes.CompanyOpportunity
                    Return "TBL_OPPORTUNITY"

                Case ACTDomainTypes.ActivityTypes
                    Return "TBL_ACTIVITYTYPES"

                Case ACTDomainTypes.ProductService
                    Return "TBL_PRODUCTSERVICE"

                Case ACTDomainTypes.ContactAccessor, ACTDomainTypes.GroupAccessor, ACTDomainTypes.CompanyAccessor, ACTDomainTypes.OpportunityAllAccessor
                    Return "TBL_ACCESSOR"

                Case Else
                    MsgBox(String.Format(My.Resources.ResACTDomain.NoMainTableNameForACTDomain, m_Type.ToString), MsgBoxStyle.Exclamation)
                    Return "TBL_Contact"
            End Select

        End Function

        ''' <summary>
        ''' Returns fixed id strings that are compared with ENTITYID in the ACT12 template. Owner
        ''' variants share their record kind's id, and the per-owner opportunity types,
        ''' OpportunityAll and ProductService all return the same string.
        ''' </summary>
        Private Function GetDomainEntityID(ByVal DomainType As ACTDomainTypes) As String

            Select Case DomainType

                Case ACTDomainTypes.Contact
                    Return "18766622-b018-4f03-a78c-4306b5332498"

                Case ACTDomainTypes.Company
                    Return "6dd59c67-9f35-4035-b133-601ee89a9897"

                Case ACTDomainTypes.Group
                    Return "ccb3b80a-29d8-4d27-abc9-13d110cb4604"

                Case ACTDomainTypes.OpportunityAll
                    Return "d76186c6-04ec-4ac9-b1ac-d9943ee74a2c"

                Case ACTDomainTypes.ContactHistory, ACTDomainTypes.GroupHistory, ACTDomainTypes.CompanyHistory, ACTDomainTypes.OpportunityAllHistory
                    Return "348baef4-e5d6-40fc-8c19-a4247141acce"

                Case ACTDomainTypes.ContactNote, ACTDomainTypes.GroupNote, ACTDomainTypes.CompanyNote, ACTDomainTypes.OpportunityAllNote
                    Return "c6b693e4-4349-46b2-9f43-65576e816b05"

                Case ACTDomainTypes.ContactActivity, ACTDomainTypes.GroupActivity, ACTDomainTypes.CompanyActivity, ACTDomainTypes.OpportunityAllActivity
                    Return "e5a340e1-97ef-46e7-952f-c479f9f2f49d"

                Case ACTDomainTypes.ContactOpportunity, ACTDomainTypes.GroupOpportunity, ACTDomainTypes.CompanyOpportunity, ACTDomainTypes.ProductService
                    Return "d76186c6-04ec-4ac9-b1ac-d9943ee74a2c"

                Case ACTDomainTypes.ContactAccessor, ACTDomainTypes.GroupAccessor, ACTDomainTypes.CompanyAccessor, ACTDomainTypes.OpportunityAllAccessor
                    Return "C0359BF6-DAD6-4672-85FB-A87BA0C38530"

                ' Unlisted types show a message and return a fallback id string, which still fills
                ' the template slot.
                Case Else
                    MsgBox(String.Format(My.Resources.ResACTDomain.NoDomainEntityID, m_Type.ToString), MsgBoxStyle.Exclamation)
                    Return "08175F32-E634-40f0-9C95-3F724CFF54A4"
            End Select

        End Function

#End Region

#Region " AddExtraFields "

#Region " Contact "

        ''' <summary>
        ''' Adds the contact-only extras: the access level view, a history count and an accessor
        ''' list built as subqueries, and three columns of TBL_AL_LINK. It then relabels key columns
        ''' and flags FULLNAME as the prime field. Each added field carries a fixed ID, which
        ''' QueryFields uses to tell it apart from other fields.
        ''' </summary>
        Private Sub AddExtraContactFields()

            Dim iIdx As Integer
            Dim cSQL As String
            Dim oField As ACTField

            'Access
            oField = New ACTField
            ' Left outer view lookup: contacts without a row in VWT_CONTACT_ACCESS keep their row,
            ' with NULL as the access level.
            With oField
                .Name = "ACCESS_LEVEL"
                .DisplayName = My.Resources.ResACTDomain.fdnACCESS_LEVEL
                .IsCustom = True
                .ID = New System.Guid("{BDA940EF-964D-49e0-9A11-3A1E1D4E0E84}")
                .Table = "VWT_CONTACT_ACCESS"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.VWT_CONTACT_ACCESS.ACCESS_LEVEL", "dbo.TBL_CONTACT.CONTACTID", Nothing, "dbo.VWT_CONTACT_ACCESS.CONTACTID", "", "")
            End With
            m_Fields.Add(oField)

            'HistoryCount
            oField = New ACTField
            ' A subquery field. QueryFields uses Table as the alias and wraps RefQuery in
            ' parentheses, so the table names in the reference strings must equal that alias.
            With oField
                .Name = "HISTORYCOUNT"
                .DisplayName = "Anzahl Historien"
                .IsCustom = True
                .ID = New System.Guid("{4BDF0084-EBEE-4D86-88F0-83055A7D8217}")
                .Table = "QRY_CONTACT_HISTORY_COUNT"
                .TableTypeNum = ACTTableTypeNum.Subquery
                .Type = ACTFieldDataType.Number
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("QRY_CONTACT_HISTORY_COUNT.HISTORYCOUNT", "dbo.TBL_CONTACT.CONTACTID", Nothing, "QRY_CONTACT_HISTORY_COUNT.CONTACTID", "", "")
                ' Groups TBL_CONTACT_HISTORY by CONTACTID. A contact with 3 history links gets 3;
                ' because the join is left outer, a contact with none gets NULL rather than 0.
                .Reference.RefQuery = "SELECT CONTACTID, COUNT(CONTACTID) AS HISTORYCOUNT FROM TBL_CONTACT_HISTORY GROUP BY CONTACTID"
            End With
            m_Fields.Add(oField)

            'Access Level List
            cSQL = " Select ID AS {0}, (  " & _
                "Select '|' + List21.Value  AS [text()] From (  " & _
                " Select ROW_NUMBER() OVER (PARTITION BY ID ORDER BY Value) AS RowID, * From ({2}) As List1 " & vbTab & _
                " ) As List21  Where(List21.ID = List22.ID)" & vbTab & "Order By ABS(RowID)" & vbTab & "For XML Path('')" & vbTab & ")+'|' As {1}  " & _
                "From (" & vbTab & "Select ROW_NUMBER() OVER (PARTITION BY ID ORDER BY Value) AS RowID, * From ({2}) As List1   ) As List22 Group By ID"
            ' The list query above builds one string per ID. {0} takes the ID alias, {1} the list
            ' alias, and {2}, used twice, a query returning ID and Value. FOR XML PATH('') joins
            ' '|' + Value for each row in Value order, then a final '|' is appended. Example:
            ' values B and A for one contact give "|A|B|". FOR XML output is XML-escaped, so &
            ' appears as &amp;. IDs with no rows are absent, so the left join gives NULL. The
            ' vbTab characters are only whitespace inside the SQL.
            oField = New ACTField
            ' The accessor list fills the pattern above with CONTACTID and ACCESSORS as aliases,
            ' so its reference strings point at those two columns of QRY_CONTACT_ACCESSORS.
            With oField
                .Name = "ACCESSORS"
                .DisplayName = "Berechtigte"
                .IsCustom = True
                .ID = New System.Guid("{45B69BE6-F942-4A92-9297-2D7C4B34D841}")
                .Table = "QRY_CONTACT_ACCESSORS"
                .TableTypeNum = ACTTableTypeNum.Subquery
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("QRY_CONTACT_ACCESSORS.ACCESSORS", "dbo.TBL_CONTACT.CONTACTID", Nothing, "QRY_CONTACT_ACCESSORS.CONTACTID", "", "")
                ' {2} lists one row per contact and accessor name, from TBL_CONTACT_ACL joined to
                ' TBL_ACCESSOR. For example, accessors Sales and Admin on one contact give
                ' |Admin|Sales|.
                .Reference.RefQuery = String.Format(cSQL, "CONTACTID", "ACCESSORS", "Select TBL_CONTACT_ACL.CONTACTID as ID, TBL_ACCESSOR.NAME as Value From TBL_CONTACT_ACL INNER JOIN TBL_ACCESSOR ON TBL_CONTACT_ACL.ACCESSORID = TBL_ACCESSOR.ACCESSORID")
            End With
            m_Fields.Add(oField)

            'BackOfficeID
            oField = New ACTField
            ' The three TBL_AL_LINK fields are built with the same join strings and the same left
            ' outer kind, so when selected together they can all read from one alias.
            With oField
                .Name = "BACKOFFICEID"
                .DisplayName = "Back Office ID"
                .IsCustom = True
                .ID = New System.Guid("{C9B9326D-6BC3-43f7-8191-E2981B2481D3}")
                .Table = "TBL_AL_LINK"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_AL_LINK.BACKOFFICEID", "dbo.TBL_CONTACT.CONTACTID", Nothing, "dbo.TBL_AL_LINK.CONTACTID", "", "")
            End With
            m_Fields.Add(oField)

            'LINKDRIVERCLSID
            oField = New ACTField
            With oField
                .Name = "LINKDRIVERCLSID"
                .DisplayName = "Back Office Application ID"
                .IsCustom = True
                .ID = New System.Guid("{FAED8F62-FF78-4ce2-94D3-4AD159912022}")
                .Table = "TBL_AL_LINK"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Guid
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_AL_LINK.LINKDRIVERCLSID", "dbo.TBL_CONTACT.CONTACTID", Nothing, "dbo.TBL_AL_LINK.CONTACTID", "", "")
            End With
            m_Fields.Add(oField)

            'BackOfficeTypenum
            oField = New ACTField
            With oField
                .Name = "BACKOFFICETYPENUM"
                .DisplayName = "Back Office Type"
                .IsCustom = True
                .ID = New System.Guid("{E4065204-6644-4730-90D0-610275DA79CE}")
                .Table = "TBL_AL_LINK"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Number
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_AL_LINK.BACKOFFICETYPENUM", "dbo.TBL_CONTACT.CONTACTID", Nothing, "dbo.TBL_AL_LINK.CONTACTID", "", "")
            End With
            m_Fields.Add(oField)

            ' Every field named CONTACTID gets the display name CONTACTID. In the reader returned
            ' by QueryFields the key column is therefore always named CONTACTID, whatever label
            ' the catalogue gave it.
            For iIdx = 0 To m_Fields.Count - 1
                If m_Fields(iIdx).Name = "CONTACTID" Then
                    If Not m_Fields(iIdx).DisplayName = "CONTACTID" Then
                        m_Fields(iIdx).DisplayName = "CONTACTID"
                    End If
                End If
            Next


            'Other in Contact
            m_Fields("COMPANYID").DisplayName = My.Resources.ResACTDomain.fdnCOMPANYID
            ' These lookups by name assume the catalogue returned COMPANYID, FULLNAME and TYPENUM
            ' for the contact table.
            m_Fields("FULLNAME").IsPrimeField = True
            m_Fields("TYPENUM").DisplayName = My.Resources.ResACTDomain.fdnTYPENUM

        End Sub

#End Region

#Region " History "

        ''' <summary>
        ''' Adds lookups common to every history type (type name, activity type, attachment file
        ''' name). It then adds per-owner fields that lead from TBL_HISTORY.HISTORYID through the
        ''' owner's link table to the owner's record.
        ''' </summary>
        Private Sub AddExtraHistoryFields()

            Dim oField As ACTField

            'History Name
            oField = New ACTField
            ' An inner join: selecting this field drops histories without a matching
            ' TBL_HISTORYTYPE row.
            With oField
                .Name = "NAME"
                .DisplayName = My.Resources.ResACTDomain.fdnHISTORYTYPENAME
                .ID = New System.Guid("{7EAF5102-3E13-46f6-A212-89F048A271A9}")
                .Table = "TBL_HISTORYTYPE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_HISTORYTYPE.NAME", "dbo.TBL_HISTORY.HISTORYTYPEID", Nothing, "dbo.TBL_HISTORYTYPE.HISTORYTYPEID", "", "")
            End With
            m_Fields.Add(oField)

            'Activity Type
            oField = New ACTField
            ' Two steps: an inner join to TBL_HISTORYTYPE, then a left outer join to
            ' TBL_ACTIVITYTYPE. Its first step uses the same strings as the type-name field, so
            ' the two can share one TBL_HISTORYTYPE alias.
            With oField
                .Name = "ACTIVITYTYPEID"
                .DisplayName = My.Resources.ResACTDomain.fdnACTIVITYTYPE
                .ID = New System.Guid("{E17EBE0D-959C-4300-BF68-EC80159D45AA}")
                .Table = "TBL_HISTORYTYPE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_ACTIVITYTYPE.NAME", "dbo.TBL_HISTORY.HISTORYTYPEID", Nothing, "dbo.TBL_HISTORYTYPE.HISTORYTYPEID", "dbo.TBL_HISTORYTYPE.ACTIVITYTYPEID", "dbo.TBL_ACTIVITYTYPE.ACTIVITYTYPEID")
            End With
            m_Fields.Add(oField)

            ' Relabels the catalogue's STARTTIME column; activities use the same resource label.
            m_Fields("STARTTIME").DisplayName = My.Resources.ResACTDomain.fdnHISTORYSTARTTIME

            Select Case m_Type

                Case ACTDomainTypes.ContactHistory

                    'Contact Data
                    oField = New ACTField
                    ' The owner id comes through an inner join on TBL_CONTACT_HISTORY. Histories
                    ' without a contact link drop out, and a history linked to several contacts
                    ' repeats once per contact.
                    With oField
                        .Name = "CONTACTID"
                        .DisplayName = "CONTACTID"
                        .ID = New System.Guid("{261D604A-3B59-4dc6-B51A-2B68C5430EEA}")
                        .Table = "TBL_CONTACT_HISTORY"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT_HISTORY.CONTACTID", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_CONTACT_HISTORY.HISTORYID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Contact
                    oField = New ACTField
                    ' The name, company and category fields share the same link and sub strings,
                    ' so together they use one TBL_CONTACT_HISTORY alias and one TBL_CONTACT
                    ' alias. The id field above is a different join kind but can share the link
                    ' alias too.
                    With oField
                        .Name = "CONTACT"
                        .DisplayName = My.Resources.ResACTDomain.fdnCONTACT
                        .ID = New System.Guid("{9922D578-2702-4edc-841C-2450BC7C994F}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.FULLNAME", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_CONTACT_HISTORY.HISTORYID", "dbo.TBL_CONTACT_HISTORY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                    'Contact Company
                    oField = New ACTField
                    With oField
                        .Name = "COMPANYNAME"
                        .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                        .ID = New System.Guid("{67361069-5B4C-4977-9C44-54D9AAF23C28}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.COMPANYNAME", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_CONTACT_HISTORY.HISTORYID", "dbo.TBL_CONTACT_HISTORY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                    'CONTACT TYPE
                    oField = New ACTField
                    With oField
                        .Name = "CATEGORY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                        .ID = New System.Guid("{EDD09352-2C5E-4a6b-AF70-F89B91EF1D7B}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.CATEGORY", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_CONTACT_HISTORY.HISTORYID", "dbo.TBL_CONTACT_HISTORY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                ' Group, company and opportunity histories follow the same shape: an id field
                ' through the owner link table, plus name fields chained on to the owner table.
                Case ACTDomainTypes.GroupHistory

                    'Group Data
                    oField = New ACTField
                    With oField
                        .Name = "GROUPID"
                        .DisplayName = "GROUPID"
                        .ID = New System.Guid("{A559BDD9-1BEC-439c-9DCF-6DD24912F329}")
                        .Table = "TBL_GROUP_HISTORY"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_GROUP_HISTORY.GROUPID", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_GROUP_HISTORY.HISTORYID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Group Name
                    oField = New ACTField
                    With oField
                        .Name = "GROUP"
                        .DisplayName = My.Resources.ResACTDomain.fdnGROUP
                        .ID = New System.Guid("{D926DF7C-A8B3-4e09-B064-903BF2E0450D}")
                        .Table = "TBL_GROUP"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_GROUP.NAME", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_GROUP_HISTORY.HISTORYID", "dbo.TBL_GROUP_HISTORY.GROUPID", "dbo.TBL_GROUP.GROUPID")
                    End With
                    m_Fields.Add(oField)

                ' Company histories also add the company category, through the same sub path as
                ' the company name, so the three company fields can share aliases.
                Case ACTDomainTypes.CompanyHistory


                    oField = New ACTField
                    With oField
                        .Name = "COMPANYID"
                        .DisplayName = "COMPANYID"
                        .ID = New System.Guid("{F471A46A-F4A3-4467-928C-58EC3D810F0B}")
                        .Table = "TBL_COMPANY_HISTORY"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY_HISTORY.COMPANYID", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_COMPANY_HISTORY.HISTORYID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Company Name
                    oField = New ACTField
                    With oField
                        .Name = "COMPANY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                        .ID = New System.Guid("{A7E0945B-7218-4ffc-BD2C-DC48BE38BA41}")
                        .Table = "TBL_COMPANY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY.NAME", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_COMPANY_HISTORY.HISTORYID", "dbo.TBL_COMPANY_HISTORY.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
                    End With
                    m_Fields.Add(oField)

                    'CONTACT TYPE
                    oField = New ACTField
                    With oField
                        .Name = "CATEGORY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                        .ID = New System.Guid("{8CEEA42F-C2CB-482b-A4EE-34D132D117F3}")
                        .Table = "TBL_COMPANY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY.CATEGORY", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_COMPANY_HISTORY.HISTORYID", "dbo.TBL_COMPANY_HISTORY.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
                    End With
                    m_Fields.Add(oField)

                ' Opportunity histories add only the id and the opportunity name. The name field
                ' is called NAME, like the history type name field, and QueryFields tells the two
                ' apart by ID.
                Case ACTDomainTypes.OpportunityAllHistory


                    oField = New ACTField
                    With oField
                        .Name = "OPPORTUNITYID"
                        .DisplayName = "OPPORTUNITYID"
                        .ID = New System.Guid("{8388CCF1-41B0-4261-8B6F-6E73C1F66283}")
                        .Table = "TBL_OPPORTUNITY_HISTORY"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_HISTORY.OPPORTUNITYID", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_OPPORTUNITY_HISTORY.HISTORYID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Opportunity Name
                    oField = New ACTField
                    With oField
                        .Name = "NAME"
                        .DisplayName = My.Resources.ResACTDomain.fdnOPPORTUNITYNAME
                        .ID = New System.Guid("{0B63FC95-1569-49ac-9B2F-E5661E215E8C}")
                        .Table = "TBL_OPPORTUNITY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY.NAME", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_OPPORTUNITY_HISTORY.HISTORYID", "dbo.TBL_OPPORTUNITY_HISTORY.OPPORTUNITYID", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID")
                    End With
                    m_Fields.Add(oField)
            End Select

            'FileName
            oField = New ACTField
            ' Left outer join to TBL_ATTACHMENT: histories without attachments stay, with NULL,
            ' and a history with two attachments appears twice.
            With oField
                .Name = "FILENAME"
                .DisplayName = My.Resources.ResACTDomain.fdnFILENAME
                .ID = New System.Guid("{A10D122E-3B56-4dc6-A990-FA0E30380863}")
                .Table = "TBL_ATTACHMENT"
                .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_ATTACHMENT.FILENAME", "dbo.TBL_HISTORY.HISTORYID", Nothing, "dbo.TBL_ATTACHMENT.HISTORYID", "", "")
            End With
            m_Fields.Add(oField)

            ' Assumes the catalogue returned HISTORYID for TBL_HISTORY.
            m_Fields("HISTORYID").DisplayName = My.Resources.ResACTDomain.fdnHISTORYID

        End Sub

#End Region

#Region " Notes "

        ''' <summary>
        ''' Adds the note type name for every note type. It then adds per-owner id and name fields
        ''' leading from TBL_NOTE.NOTEID through the owner's note link table, and relabels two
        ''' catalogue columns.
        ''' </summary>
        Private Sub AddExtraNoteFields()

            Dim oField As ACTField

            'NoteTypeName
            oField = New ACTField
            ' The sub step joins TBL_NOTETYPE a second time on its own key, so the name is read
            ' from the second alias. The first, inner step already drops notes without a note
            ' type.
            With oField
                .Name = "NOTETYPEID"
                .DisplayName = My.Resources.ResACTDomain.fdnNOTETYPE
                .ID = New System.Guid("{39CDF493-0B80-4b13-9858-C645719A6AE9}")
                .Table = "TBL_NOTETYPE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_NOTETYPE.NAME", "dbo.TBL_NOTE.NOTETYPEID", Nothing, "dbo.TBL_NOTETYPE.NOTETYPEID", "dbo.TBL_NOTETYPE.NOTETYPEID", "dbo.TBL_NOTETYPE.NOTETYPEID")
            End With
            m_Fields.Add(oField)

            Select Case m_Type

                ' Contact notes mirror contact histories, with TBL_CONTACT_NOTE as the link table
                ' keyed by NOTEID. An inner id join again drops unlinked notes and repeats shared
                ' ones.
                Case ACTDomainTypes.ContactNote

                    'Contact Data
                    oField = New ACTField
                    With oField
                        .Name = "CONTACTID"
                        .DisplayName = "CONTACTID"
                        .ID = New System.Guid("{004E8138-C114-4586-8F9C-40DF7CDC5B0D}")
                        .Table = "TBL_CONTACT_NOTE"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT_NOTE.CONTACTID", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_CONTACT_NOTE.NOTEID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Contact
                    oField = New ACTField
                    With oField
                        .Name = "CONTACT"
                        .DisplayName = My.Resources.ResACTDomain.fdnCONTACT
                        .ID = New System.Guid("{C4D1883E-D672-4324-A2BC-18F9B4E054FA}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.FULLNAME", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_CONTACT_NOTE.NOTEID", "dbo.TBL_CONTACT_NOTE.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                    'Contact Company
                    oField = New ACTField
                    With oField
                        .Name = "COMPANYNAME"
                        .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                        .ID = New System.Guid("{68CE9956-AF99-4e5d-958D-A5B06C969348}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.COMPANYNAME", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_CONTACT_NOTE.NOTEID", "dbo.TBL_CONTACT_NOTE.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                    'CONTACT TYPE
                    oField = New ACTField
                    With oField
                        .Name = "CATEGORY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                        .ID = New System.Guid("{50708CFC-6B22-43a8-8221-86880536A326}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.CATEGORY", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_CONTACT_NOTE.NOTEID", "dbo.TBL_CONTACT_NOTE.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                ' Group notes add only the id and the group name, chained through TBL_GROUP_NOTE.
                Case ACTDomainTypes.GroupNote

                    'Group Data
                    oField = New ACTField
                    With oField
                        .Name = "GROUPID"
                        .DisplayName = "GROUPID"
                        .ID = New System.Guid("{7DF09EC5-31A6-40b7-8D1A-65F9AAF685F9}")
                        .Table = "TBL_GROUP_NOTE"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_GROUP_NOTE.GROUPID", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_GROUP_NOTE.NOTEID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Group Name
                    oField = New ACTField
                    With oField
                        .Name = "GROUP"
                        .DisplayName = My.Resources.ResACTDomain.fdnGROUP
                        .ID = New System.Guid("{E6CCE005-2D21-4194-9767-D6C281FA5594}")
                        .Table = "TBL_GROUP"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_GROUP.NAME", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_GROUP_NOTE.NOTEID", "dbo.TBL_GROUP_NOTE.GROUPID", "dbo.TBL_GROUP.GROUPID")
                    End With
                    m_Fields.Add(oField)

                ' Company notes add the id, name and category, which share link and sub strings
                ' through TBL_COMPANY_NOTE.
                Case ACTDomainTypes.CompanyNote

                    'Company Data
                    oField = New ACTField
                    With oField
                        .Name = "COMPANYID"
                        .DisplayName = "COMPANYID"
                        .ID = New System.Guid("{5459F0C0-5B37-4e06-A15C-BF2F3ED04121}")
                        .Table = "TBL_COMPANY_NOTE"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY_NOTE.COMPANYID", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_COMPANY_NOTE.NOTEID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Company Name
                    oField = New ACTField
                    With oField
                        .Name = "COMPANY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                        .ID = New System.Guid("{D2691BB1-CE27-41ec-B87C-CD781138DB7D}")
                        .Table = "TBL_COMPANY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY.NAME", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_COMPANY_NOTE.NOTEID", "dbo.TBL_COMPANY_NOTE.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
                    End With
                    m_Fields.Add(oField)

                    'CONTACT TYPE
                    oField = New ACTField
                    With oField
                        .Name = "CATEGORY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                        .ID = New System.Guid("{DB8A1EB7-D3B9-4f3b-A3D7-AFA8600E09AD}")
                        .Table = "TBL_COMPANY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY.CATEGORY", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_COMPANY_NOTE.NOTEID", "dbo.TBL_COMPANY_NOTE.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
                    End With
                    m_Fields.Add(oField)

                ' Opportunity notes add the id and a field called NAME that reads
                ' TBL_OPPORTUNITY.NAME through TBL_OPPORTUNITY_NOTE.
                Case ACTDomainTypes.OpportunityAllNote

                    'Opportunity Data
                    oField = New ACTField
                    With oField
                        .Name = "OPPORTUNITYID"
                        .DisplayName = "OPPORTUNITYID"
                        .ID = New System.Guid("{C673437F-DFAA-4843-8A5A-D8B905FBA5AF}")
                        .Table = "TBL_OPPORTUNITY_NOTE"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_NOTE.OPPORTUNITYID", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_OPPORTUNITY_NOTE.NOTEID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Opportunity Name
                    oField = New ACTField
                    With oField
                        .Name = "NAME"
                        .DisplayName = My.Resources.ResACTDomain.fdnOPPORTUNITYNAME
                        .ID = New System.Guid("{E64B65F0-0513-4402-856E-9892E3C5344F}")
                        .Table = "TBL_OPPORTUNITY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY.NAME", "dbo.TBL_NOTE.NOTEID", Nothing, "dbo.TBL_OPPORTUNITY_NOTE.NOTEID", "dbo.TBL_OPPORTUNITY_NOTE.OPPORTUNITYID", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID")
                    End With
                    m_Fields.Add(oField)

            End Select

            ' DISPLAYDATE and NOTEID must be among the catalogue columns for these lookups.
            m_Fields("DISPLAYDATE").DisplayName = My.Resources.ResACTDomain.fdnDISPLAYDATE
            m_Fields("NOTEID").DisplayName = My.Resources.ResACTDomain.fdnNOTEID

        End Sub

#End Region

#Region " Activity "

        ''' <summary>
        ''' Adds the activity type name and per-owner fields leading from TBL_ACTIVITY.ACTIVITYID
        ''' through the owner link tables. It also adds accessor, status, cleared-date and
        ''' attachment fields, then relabels four catalogue columns.
        ''' </summary>
        Private Sub AddExtraActivityFields()


            Dim oField As ACTField

            'ActivityType
            oField = New ACTField
            ' Named ACTIVITYTYPEID like the catalogue column it resolves. When the catalogue also
            ' returns that column, the list holds two fields of that name, which QueryFields tells
            ' apart by ID.
            With oField
                .Name = "ACTIVITYTYPEID"
                .DisplayName = My.Resources.ResACTDomain.fdnACTIVITYTYPE
                .ID = New System.Guid("{CE8FDB7D-1763-40f4-A406-9E72CA0F43F5}")
                .Table = "TBL_ACTIVITYTYPE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_ACTIVITYTYPE.NAME", "dbo.TBL_ACTIVITY.ACTIVITYTYPEID", Nothing, "dbo.TBL_ACTIVITYTYPE.ACTIVITYTYPEID", "", "")
            End With
            m_Fields.Add(oField)

            Select Case m_Type

                ' For contact activities the id field is added only when no CONTACTID field exists
                ' yet; the name fields are always added.
                Case ACTDomainTypes.ContactActivity

                    'Contact Data
                    oField = New ACTField
                    With oField
                        .Name = "CONTACTID"
                        .DisplayName = "CONTACTID"
                        .ID = New System.Guid("{004E8138-C114-4586-8F9C-40DF7CDC5B0D}")
                        .Table = "TBL_CONTACT_ACTIVITY"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT_ACTIVITY.CONTACTID", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_CONTACT_ACTIVITY.ACTIVITYID", "", "")
                    End With
                    ' Only this owner field is guarded. If a field named CONTACTID is already
                    ' present, the new one is dropped and the existing field stays as it is.
                    If Not m_Fields.Contains(oField.Name) Then m_Fields.Add(oField)

                    'Contact
                    oField = New ACTField
                    ' As for histories, the name, company and category fields share link and sub
                    ' strings and therefore one pair of aliases.
                    With oField
                        .Name = "CONTACT"
                        .DisplayName = My.Resources.ResACTDomain.fdnCONTACT
                        .ID = New System.Guid("{458EB30C-32FB-46b0-ABB5-6DED24C281B7}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.FULLNAME", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_CONTACT_ACTIVITY.ACTIVITYID", "dbo.TBL_CONTACT_ACTIVITY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                    'Contact Company
                    oField = New ACTField
                    With oField
                        .Name = "COMPANYNAME"
                        .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                        .ID = New System.Guid("{CDA4C0E9-F22F-46fa-BBC9-406090F725E1}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.COMPANYNAME", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_CONTACT_ACTIVITY.ACTIVITYID", "dbo.TBL_CONTACT_ACTIVITY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                    'CONTACT TYPE
                    oField = New ACTField
                    With oField
                        .Name = "CATEGORY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                        .ID = New System.Guid("{5165F3BF-AEAB-4cf1-B048-C384A96875AB}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.CATEGORY", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_CONTACT_ACTIVITY.ACTIVITYID", "dbo.TBL_CONTACT_ACTIVITY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                ' Group, company and opportunity activities use the same shape with their own link
                ' tables keyed by ACTIVITYID.
                Case ACTDomainTypes.GroupActivity

                    'Group Data
                    oField = New ACTField
                    With oField
                        .Name = "GROUPID"
                        .DisplayName = "GROUPID"
                        .ID = New System.Guid("{A132910F-6866-4734-A03D-F099866C78F4}")
                        .Table = "TBL_GROUP_ACTIVITY"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_GROUP_ACTIVITY.GROUPID", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_GROUP_ACTIVITY.ACTIVITYID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Group Name
                    oField = New ACTField
                    With oField
                        .Name = "GROUP"
                        .DisplayName = My.Resources.ResACTDomain.fdnGROUP
                        .ID = New System.Guid("{27B6FB8B-20CE-4e25-9A53-1B1A15921AED}")
                        .Table = "TBL_GROUP"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_GROUP.NAME", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_GROUP_ACTIVITY.ACTIVITYID", "dbo.TBL_GROUP_ACTIVITY.GROUPID", "dbo.TBL_GROUP.GROUPID")
                    End With
                    m_Fields.Add(oField)

                Case ACTDomainTypes.CompanyActivity

                    'Company Data
                    oField = New ACTField
                    With oField
                        .Name = "COMPANYID"
                        .DisplayName = "COMPANYID"
                        .ID = New System.Guid("{AE1DD6D4-1E1B-4063-80F2-CFD550925316}")
                        .Table = "TBL_COMPANY_ACTIVITY"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY_ACTIVITY.COMPANYID", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_COMPANY_ACTIVITY.ACTIVITYID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Company
                    oField = New ACTField
                    With oField
                        .Name = "COMPANY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                        .ID = New System.Guid("{9ED32EE1-5FAF-42de-A585-C42D3AC730DA}")
                        .Table = "TBL_COMPANY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY.NAME", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_COMPANY_ACTIVITY.ACTIVITYID", "dbo.TBL_COMPANY_ACTIVITY.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
                    End With
                    m_Fields.Add(oField)

                    'CONTACT TYPE
                    oField = New ACTField
                    With oField
                        .Name = "CATEGORY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                        .ID = New System.Guid("{1A9CDD03-8AC4-4055-891E-D63CE1755592}")
                        .Table = "TBL_COMPANY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY.CATEGORY", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_COMPANY_ACTIVITY.ACTIVITYID", "dbo.TBL_COMPANY_ACTIVITY.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
                    End With
                    m_Fields.Add(oField)

                ' Opportunity activities add the id and the opportunity NAME through
                ' TBL_OPPORTUNITY_ACTIVITY.
                Case ACTDomainTypes.OpportunityAllActivity

                    'Opportunity Data
                    oField = New ACTField
                    With oField
                        .Name = "OPPORTUNITYID"
                        .DisplayName = "OPPORTUNITYID"
                        .ID = New System.Guid("{066D8887-CA81-4b70-B181-552020902A71}")
                        .Table = "TBL_OPPORTUNITY_ACTIVITY"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_ACTIVITY.OPPORTUNITYID", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_OPPORTUNITY_ACTIVITY.ACTIVITYID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Opportunity Name
                    oField = New ACTField
                    With oField
                        .Name = "NAME"
                        .DisplayName = My.Resources.ResACTDomain.fdnOPPORTUNITYNAME
                        .ID = New System.Guid("{5290E104-6CBE-484b-8E63-09115ACFFD09}")
                        .Table = "TBL_OPPORTUNITY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY.NAME", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_OPPORTUNITY_ACTIVITY.ACTIVITYID", "dbo.TBL_OPPORTUNITY_ACTIVITY.OPPORTUNITYID", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID")
                    End With
                    m_Fields.Add(oField)

            End Select

            'Accessor
            oField = New ACTField
            ' An inner join to TBL_ACCESSOR_ACTIVITY, then a left outer join to TBL_ACCESSOR for
            ' the name. An activity with several accessors repeats once per accessor.
            With oField
                .Name = "ACCESSORID"
                .DisplayName = My.Resources.ResACTDomain.fdnACTIVITYACCESSOR
                .ID = New System.Guid("{1364C90A-6A75-48f9-8C9B-68D7B87BDD90}")
                .Table = "TBL_ACCESSOR_ACTIVITY"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_ACCESSOR.NAME", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_ACCESSOR_ACTIVITY.ACTIVITYID", "dbo.TBL_ACCESSOR_ACTIVITY.ACCESSORID", "dbo.TBL_ACCESSOR.ACCESSORID")
            End With
            m_Fields.Add(oField)

            'StatusNum
            oField = New ACTField
            ' Same link strings as the accessor field above, but a left outer kind. The two share
            ' one alias, and whichever comes first in the selection decides whether that join is
            ' inner or left outer.
            With oField
                .Name = "STATUSNUM"
                .DisplayName = My.Resources.ResACTDomain.fdnACTIVITYSTATUS
                .ID = New System.Guid("{1452C3BD-97CF-41f5-B8C3-FD3F81B5257D}")
                .Table = "TBL_ACCESSOR_ACTIVITY"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_ACCESSOR_ACTIVITY.STATUSNUM", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_ACCESSOR_ACTIVITY.ACTIVITYID", "", "")
            End With
            m_Fields.Add(oField)

            'Cleared Date
            oField = New ACTField
            ' Chains from the shared TBL_ACCESSOR_ACTIVITY alias to TBL_ACCESSOR_ACTIVITY_CLEARED
            ' by ACCESSOR_ACTIVITYID. Entries with no cleared row give NULL.
            With oField
                .Name = "CLEARED_DATE"
                .DisplayName = My.Resources.ResACTDomain.fdnACTIVITYCLEAREDDATE
                .ID = New System.Guid("{321BBB1C-4DC8-48be-96CC-30C9B29D4DA7}")
                .Table = "TBL_ACCESSOR_ACTIVITY_CLEARED"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.DateTime
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_ACCESSOR_ACTIVITY_CLEARED.CLEARED_DATE", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_ACCESSOR_ACTIVITY.ACTIVITYID", "dbo.TBL_ACCESSOR_ACTIVITY.ACCESSOR_ACTIVITYID", "dbo.TBL_ACCESSOR_ACTIVITY_CLEARED.ACCESSOR_ACTIVITYID")
            End With
            m_Fields.Add(oField)

            'Attachment
            oField = New ACTField
            ' Left outer join to TBL_ATTACHMENT, so an activity with several attachments repeats
            ' once per attachment.
            With oField
                .Name = "FILENAME"
                .DisplayName = My.Resources.ResACTDomain.fdnFILENAME
                .ID = New System.Guid("{9B3B4858-B51E-4489-92DE-09F70DC35AA5}")
                .Table = "TBL_ATTACHMENT"
                .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_ATTACHMENT.FILENAME", "dbo.TBL_ACTIVITY.ACTIVITYID", Nothing, "dbo.TBL_ATTACHMENT.ACTIVITYID", "", "")
            End With
            m_Fields.Add(oField)

            'Other in Activity
            m_Fields("STARTTIME").DisplayName = My.Resources.ResACTDomain.fdnHISTORYSTARTTIME
            ' REGARDING, ACTIVITYID and ACTIVITYTYPEID must exist by name when these lookups run.
            m_Fields("REGARDING").DisplayName = My.Resources.ResACTDomain.fdnREGARDING
            m_Fields("ACTIVITYID").DisplayName = My.Resources.ResACTDomain.fdnACTIVITYID
            m_Fields("ACTIVITYTYPEID").DisplayName = My.Resources.ResACTDomain.fdnACTIVITYTYPEID

        End Sub

#End Region

#Region " Accessor "

        ''' <summary>
        ''' For each owner type, adds an access level, the owner id and owner names, leading from
        ''' TBL_ACCESSOR.ACCESSORID through the owner's ACL table. It then adds a user subquery for
        ''' every accessor type and relabels four catalogue columns.
        ''' </summary>
        Private Sub AddExtraAccessorFields()

            Dim oField As New ACTField

            'Access
            Select Case m_Type

                Case ACTDomainTypes.ContactAccessor


                    ' A left outer join to TBL_CONTACT_ACL, then a left outer join to
                    ' VWT_CONTACT_ACCESS. That kind never shares sub aliases, so this view join is
                    ' written once for each such field selected.
                    oField = New ACTField
                    With oField
                        .Name = "ACCESS_LEVEL"
                        .DisplayName = My.Resources.ResACTDomain.fdnACCESS_LEVEL
                        .IsCustom = True
                        .ID = New System.Guid("{2DE9BADE-A8EF-4FEB-8F0C-9FC7EFCF48F2}")
                        .Table = "VWT_CONTACT_ACCESS"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.VWT_CONTACT_ACCESS.ACCESS_LEVEL", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_CONTACT_ACL.ACCESSORID", "dbo.TBL_CONTACT_ACL.CONTACTID", "dbo.VWT_CONTACT_ACCESS.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                    'Contact Data
                    oField = New ACTField
                    ' Its link strings equal the access level's, so the two share one
                    ' TBL_CONTACT_ACL alias. The kind of whichever is selected first decides
                    ' whether that join is inner or left outer.
                    With oField
                        .Name = "CONTACTID"
                        .DisplayName = "CONTACTID"
                        .ID = New System.Guid("{EDF3FCA5-ABBF-4E60-AB5D-DB70C6D70551}")
                        .Table = "TBL_CONTACT_ACL"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT_ACL.CONTACTID", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_CONTACT_ACL.ACCESSORID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Contact
                    oField = New ACTField
                    With oField
                        .Name = "CONTACT"
                        .DisplayName = My.Resources.ResACTDomain.fdnCONTACT
                        .ID = New System.Guid("{B4E354B6-0E38-42B6-9166-4CD4B2E4097F}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.FULLNAME", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_CONTACT_ACL.ACCESSORID", "dbo.TBL_CONTACT_ACL.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                    'Contact Company
                    oField = New ACTField
                    With oField
                        .Name = "COMPANYNAME"
                        .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                        .ID = New System.Guid("{3CA16459-12BD-4B6E-88BD-E06264AF33FA}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.COMPANYNAME", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_CONTACT_ACL.ACCESSORID", "dbo.TBL_CONTACT_ACL.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                    'CONTACT TYPE
                    oField = New ACTField
                    With oField
                        .Name = "CATEGORY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                        .ID = New System.Guid("{2197C0CC-A2CE-40C5-895C-25077F2CA8C3}")
                        .Table = "TBL_CONTACT"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_CONTACT.CATEGORY", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_CONTACT_ACL.ACCESSORID", "dbo.TBL_CONTACT_ACL.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                    End With
                    m_Fields.Add(oField)

                Case ACTDomainTypes.GroupAccessor

                    ' Group accessors repeat the contact pattern with TBL_GROUP_ACL and
                    ' VWT_GROUP_ACCESS.
                    oField = New ACTField
                    With oField
                        .Name = "ACCESS_LEVEL"
                        .DisplayName = My.Resources.ResACTDomain.fdnACCESS_LEVEL
                        .IsCustom = True
                        .ID = New System.Guid("{1C640D64-2EE0-4440-91E3-D04EE7C9A811}")
                        .Table = "VWT_GROUP_ACCESS"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.VWT_GROUP_ACCESS.ACCESS_LEVEL", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_GROUP_ACL.ACCESSORID", "dbo.TBL_GROUP_ACL.GROUPID", "dbo.VWT_GROUP_ACCESS.GROUPID")
                    End With
                    m_Fields.Add(oField)

                    'Group Data
                    oField = New ACTField
                    With oField
                        .Name = "GROUPID"
                        .DisplayName = "GROUPID"
                        .ID = New System.Guid("{975FBB4B-AF65-47B4-B2B4-769959491348}")
                        .Table = "TBL_GROUP_ACL"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_GROUP_ACL.GROUPID", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_GROUP_ACL.ACCESSORID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Group Name
                    oField = New ACTField
                    With oField
                        .Name = "GROUP"
                        .DisplayName = My.Resources.ResACTDomain.fdnGROUP
                        .ID = New System.Guid("{E3EBB59C-2225-408E-8666-093CCE763FD1}")
                        .Table = "TBL_GROUP"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_GROUP.NAME", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_GROUP_ACL.ACCESSORID", "dbo.TBL_GROUP_ACL.GROUPID", "dbo.TBL_GROUP.GROUPID")
                    End With
                    m_Fields.Add(oField)

                    'Company Data
                Case ACTDomainTypes.CompanyAccessor

                    ' Company accessors repeat it with TBL_COMPANY_ACL and VWT_COMPANY_ACCESS,
                    ' adding the company category.
                    oField = New ACTField
                    With oField
                        .Name = "ACCESS_LEVEL"
                        .DisplayName = My.Resources.ResACTDomain.fdnACCESS_LEVEL
                        .IsCustom = True
                        .ID = New System.Guid("{3D3C154E-1060-4C41-B0EC-2E8AFB72EA52}")
                        .Table = "VWT_COMPANY_ACCESS"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.VWT_COMPANY_ACCESS.ACCESS_LEVEL", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_COMPANY_ACL.ACCESSORID", "dbo.TBL_COMPANY_ACL.COMPANYID", "dbo.VWT_COMPANY_ACCESS.COMPANYID")
                    End With
                    m_Fields.Add(oField)

                    'Company Data
                    oField = New ACTField
                    With oField
                        .Name = "COMPANYID"
                        .DisplayName = "COMPANYID"
                        .ID = New System.Guid("{A599B041-5D6E-4D91-A58F-A6DBEFCE4A4B}")
                        .Table = "TBL_COMPANY_ACL"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY_ACL.COMPANYID", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_COMPANY_ACL.ACCESSORID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Company Name
                    oField = New ACTField
                    With oField
                        .Name = "COMPANY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                        .ID = New System.Guid("{EC74E8E4-8CE8-44CB-B23B-6D43466C3BC0}")
                        .Table = "TBL_COMPANY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY.NAME", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_COMPANY_ACL.ACCESSORID", "dbo.TBL_COMPANY_ACL.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
                    End With
                    m_Fields.Add(oField)

                    'CONTACT TYPE
                    oField = New ACTField
                    With oField
                        .Name = "CATEGORY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                        .ID = New System.Guid("{6F06E38D-A656-46ED-80C0-B5363C8E10AA}")
                        .Table = "TBL_COMPANY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY.CATEGORY", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_COMPANY_ACL.ACCESSORID", "dbo.TBL_COMPANY_ACL.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
                    End With
                    m_Fields.Add(oField)

                    'Opportunity Data
                Case ACTDomainTypes.OpportunityAllAccessor

                    ' Opportunity accessors repeat it with TBL_OPPORTUNITY_ACL and
                    ' VWT_OPPORTUNITY_ACCESS.
                    oField = New ACTField
                    With oField
                        .Name = "ACCESS_LEVEL"
                        .DisplayName = My.Resources.ResACTDomain.fdnACCESS_LEVEL
                        .IsCustom = True
                        .ID = New System.Guid("{10C56883-7B81-48AF-AEA1-328BF2C0E538}")
                        .Table = "VWT_OPPORTUNITY_ACCESS"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.VWT_OPPORTUNITY_ACCESS.ACCESS_LEVEL", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_OPPORTUNITY_ACL.ACCESSORID", "dbo.TBL_OPPORTUNITY_ACL.OPPORTUNITYID", "dbo.VWT_OPPORTUNITY_ACCESS.OPPORTUNITYID")
                    End With
                    m_Fields.Add(oField)

                    oField = New ACTField
                    With oField
                        .Name = "OPPORTUNITYID"
                        .DisplayName = "OPPORTUNITYID"
                        .ID = New System.Guid("{F3891AC2-CB8D-4755-8AD2-6FED2240230E}")
                        .Table = "TBL_OPPORTUNITY_ACL"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_ACL.OPPORTUNITYID", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_OPPORTUNITY_ACL.ACCESSORID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Opportunity Name
                    oField = New ACTField
                    With oField
                        .Name = "NAME"
                        .DisplayName = My.Resources.ResACTDomain.fdnOPPORTUNITYNAME
                        .ID = New System.Guid("{C9570A8E-6764-497A-A543-F0D8C5E3052E}")
                        .Table = "TBL_OPPORTUNITY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY.NAME", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "dbo.TBL_OPPORTUNITY_ACL.ACCESSORID", "dbo.TBL_OPPORTUNITY_ACL.OPPORTUNITYID", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID")
                    End With
                    m_Fields.Add(oField)

            End Select

            'LoginUser
            oField = New ACTField
            ' Added for every accessor type. It is a subquery aliased QRY_ALL_USER_ACCESSORS and
            ' joined left outer on ACCESSORID.
            With oField
                .Name = "User "
                .DisplayName = "Benutzer"
                .IsCustom = True
                .ID = New System.Guid("{B57085AB-39FE-4E61-BE70-F0F04484B309}")
                .Table = "QRY_ALL_USER_ACCESSORS"
                .TableTypeNum = ACTTableTypeNum.Subquery
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("QRY_ALL_USER_ACCESSORS.[User]", "dbo.TBL_ACCESSOR.ACCESSORID", Nothing, "QRY_ALL_USER_ACCESSORS.ACCESSORID", "", "")
                ' Yields pairs of ACCESSORID and [User]. Accessors with TYPENUM 1 are expanded
                ' through TBL_TEAM_USER to each member's name, and accessors with TYPENUM 0 are
                ' added under their own name. UNION drops duplicate pairs, and an accessor with
                ' several user rows repeats in the result. String.Format finds no placeholders to
                ' fill here.
                .Reference.RefQuery = String.Format("SELECT AT.ACCESSORID, AU.NAME AS [User] FROM TBL_ACCESSOR AS AT INNER JOIN TBL_TEAM_USER ON AT.ACCESSORID = TBL_TEAM_USER.TEAMID INNER JOIN TBL_ACCESSOR AS AU ON TBL_TEAM_USER.USERID = AU.ACCESSORID WHERE (AT.TYPENUM = 1) UNION SELECT ACCESSORID, NAME AS [User] FROM TBL_ACCESSOR AS AU WHERE(TYPENUM = 0)")
            End With
            m_Fields.Add(oField)

            'StatusNum
            m_Fields("STATUSNUM").DisplayName = My.Resources.ResACTDomain.fdnACCESSORSTATUS
            ' STATUSNUM, TYPENUM, NAME and ACCESSORID are looked up by name, so the catalogue must
            ' return them.
            m_Fields("TYPENUM").DisplayName = My.Resources.ResACTDomain.fdnACCESSORTYPE
            m_Fields("NAME").DisplayName = My.Resources.ResACTDomain.fdnACCESSORNAME
            m_Fields("ACCESSORID").DisplayName = My.Resources.ResACTDomain.fdnACCESSORID

        End Sub

#End Region

#Region " Opportunity "

        ''' <summary>
        ''' Adds owner fields for each opportunity type, amount fields, product fields chosen by
        ''' version, and stage and process lookups, then fixes the OPPORTUNITYID label. Versions are
        ''' compared as text in two places, so the leading characters decide each branch.
        ''' </summary>
        Private Sub AddExtraOpportunityFields()

            Dim iIdx As Integer
            Dim oField As New ACTField

            Select Case m_Type

                Case ACTDomainTypes.ContactOpportunity

                    ' Text comparison: "10" and "11" take this branch, while "09" does not. From
                    ' this branch on, the contact is reached through the TBL_CONTACT_OPPORTUNITY
                    ' link table.
                    If m_ACT.GetDBVersion() >= "10" Then

                        'Contact Data
                        oField = New ACTField
                        With oField
                            .Name = "CONTACTID"
                            .DisplayName = "CONTACTID"
                            .ID = New System.Guid("{972D88B2-7E21-4cd9-85C0-8EC6BDA6D677}")
                            .Table = "TBL_CONTACT_OPPORTUNITY"
                            .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                            .Type = ACTFieldDataType.Guid
                            .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                            .Reference = New ACTReferenceField("dbo.TBL_CONTACT_OPPORTUNITY.CONTACTID", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_CONTACT_OPPORTUNITY.OPPORTUNITYID", "", "")
                        End With
                        m_Fields.Add(oField)

                        'Contact
                        oField = New ACTField
                        With oField
                            .Name = "CONTACT"
                            .DisplayName = My.Resources.ResACTDomain.fdnCONTACT
                            .ID = New System.Guid("{9B3A10CE-908A-49d4-83FA-943188D9B6DA}")
                            .Table = "TBL_CONTACT"
                            .TableTypeNum = ACTTableTypeNum.NonCustomBase
                            .Type = ACTFieldDataType.Character
                            .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                            .Reference = New ACTReferenceField("dbo.TBL_CONTACT.FULLNAME", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_CONTACT_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_CONTACT_OPPORTUNITY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                        End With
                        m_Fields.Add(oField)

                        'Contact Company
                        oField = New ACTField
                        With oField
                            .Name = "COMPANYNAME"
                            .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                            .ID = New System.Guid("{BC7109D7-9F39-4085-BB13-8D6A30671C67}")
                            .Table = "TBL_CONTACT"
                            .TableTypeNum = ACTTableTypeNum.NonCustomBase
                            .Type = ACTFieldDataType.Character
                            .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                            .Reference = New ACTReferenceField("dbo.TBL_CONTACT.COMPANYNAME", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_CONTACT_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_CONTACT_OPPORTUNITY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                        End With
                        m_Fields.Add(oField)

                        'CONTACT TYPE
                        oField = New ACTField
                        With oField
                            .Name = "CATEGORY"
                            .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                            .ID = New System.Guid("{44DD81E7-6BF8-4e5b-9DAF-CAD15F266335}")
                            .Table = "TBL_CONTACT"
                            .TableTypeNum = ACTTableTypeNum.NonCustomBase
                            .Type = ACTFieldDataType.Character
                            .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                            .Reference = New ACTReferenceField("dbo.TBL_CONTACT.CATEGORY", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_CONTACT_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_CONTACT_OPPORTUNITY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
                        End With
                        m_Fields.Add(oField)

                    Else

                        'Contact
                        oField = New ACTField
                        ' Before "10" the contact is reached straight from
                        ' TBL_OPPORTUNITY.CONTACTID, with an inner join to TBL_CONTACT. The
                        ' CustomOneToOneChild setting does not change that, because QueryFields
                        ' ignores TableTypeNum for this join kind.
                        With oField
                            .Name = "CONTACT"
                            .DisplayName = My.Resources.ResACTDomain.fdnCONTACT
                            .ID = New System.Guid("{84646682-9F31-497c-BBB2-A7BB91D8AAAB}")
                            .Table = "TBL_CONTACT"
                            .TableTypeNum = ACTTableTypeNum.CustomOneToOneChild
                            .Type = ACTFieldDataType.Character
                            .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                            .Reference = New ACTReferenceField("dbo.TBL_CONTACT.FULLNAME", "dbo.TBL_OPPORTUNITY.CONTACTID", Nothing, "dbo.TBL_CONTACT.CONTACTID", "", "")
                        End With
                        m_Fields.Add(oField)

                        'Contact Company
                        oField = New ACTField
                        With oField
                            .Name = "COMPANYNAME"
                            .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                            .ID = New System.Guid("{800A3732-BDA1-4a37-BFB7-30674EDCD1DE}")
                            .Table = "TBL_CONTACT"
                            .TableTypeNum = ACTTableTypeNum.CustomOneToOneChild
                            .Type = ACTFieldDataType.Character
                            .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                            .Reference = New ACTReferenceField("dbo.TBL_CONTACT.COMPANYNAME", "dbo.TBL_OPPORTUNITY.CONTACTID", Nothing, "dbo.TBL_CONTACT.CONTACTID", "", "")
                        End With
                        m_Fields.Add(oField)

                        'CONTACT TYPE
                        oField = New ACTField
                        With oField
                            .Name = "CATEGORY"
                            .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                            .ID = New System.Guid("{9825E802-D152-45e3-B019-9F4C3DCD2F06}")
                            .Table = "TBL_CONTACT"
                            .TableTypeNum = ACTTableTypeNum.CustomOneToOneChild
                            .Type = ACTFieldDataType.Character
                            .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                            .Reference = New ACTReferenceField("dbo.TBL_CONTACT.CATEGORY", "dbo.TBL_OPPORTUNITY.CONTACTID", Nothing, "dbo.TBL_CONTACT.CONTACTID", "", "")
                        End With
                        m_Fields.Add(oField)

                    End If

                ' Group opportunities use the link-table shape for every version.
                Case ACTDomainTypes.GroupOpportunity

                    'Group Data
                    oField = New ACTField
                    With oField
                        .Name = "GROUPID"
                        .DisplayName = "GROUPID"
                        .ID = New System.Guid("{46C64D40-A14A-4964-A3BB-8E7F096D7999}")
                        .Table = "TBL_GROUP_OPPORTUNITY"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_GROUP_OPPORTUNITY.GROUPID", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_GROUP_OPPORTUNITY.OPPORTUNITYID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Group Name
                    oField = New ACTField
                    With oField
                        .Name = "GROUP"
                        .DisplayName = My.Resources.ResACTDomain.fdnGROUP
                        .ID = New System.Guid("{D1BA97C8-3F02-463f-8595-6B710EE72A45}")
                        .Table = "TBL_GROUP"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_GROUP.NAME", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_GROUP_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_GROUP_OPPORTUNITY.GROUPID", "dbo.TBL_GROUP.GROUPID")
                    End With
                    m_Fields.Add(oField)

                ' Company opportunities likewise, with the category sharing the company sub alias.
                Case ACTDomainTypes.CompanyOpportunity

                    'Company Data
                    oField = New ACTField
                    With oField
                        .Name = "COMPANYID"
                        .DisplayName = "COMPANYID"
                        .ID = New System.Guid("{50E7D98A-F889-4a51-8D82-8405350537CD}")
                        .Table = "TBL_COMPANY_OPPORTUNITY"
                        .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                        .Type = ACTFieldDataType.Guid
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY_OPPORTUNITY.COMPANYID", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_COMPANY_OPPORTUNITY.OPPORTUNITYID", "", "")
                    End With
                    m_Fields.Add(oField)

                    'Company Name
                    oField = New ACTField
                    With oField
                        .Name = "COMPANY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                        .ID = New System.Guid("{C93F0C1A-55B0-4e59-B7F8-CF4974A0CE31}")
                        .Table = "TBL_COMPANY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY.NAME", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_COMPANY_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_COMPANY_OPPORTUNITY.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
                    End With
                    m_Fields.Add(oField)

                    'CONTACT TYPE
                    oField = New ACTField
                    With oField
                        .Name = "CATEGORY"
                        .DisplayName = My.Resources.ResACTDomain.fdnCATEGORY
                        .ID = New System.Guid("{86B27B7D-CBCB-41dc-B364-EED88360A7D5}")
                        .Table = "TBL_COMPANY"
                        .TableTypeNum = ACTTableTypeNum.NonCustomBase
                        .Type = ACTFieldDataType.Character
                        .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                        .Reference = New ACTReferenceField("dbo.TBL_COMPANY.CATEGORY", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_COMPANY_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_COMPANY_OPPORTUNITY.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
                    End With
                    m_Fields.Add(oField)

            End Select

            'Status
            If m_Fields.IndexOf("STATUS") >= 0 Then
                ' Guarded with IndexOf, so a missing STATUS column is simply skipped.
                m_Fields("STATUS").DisplayName = My.Resources.ResACTDomain.fdnOPSTATUS
            End If

            'WeightedAmt
            If m_Fields.IndexOf("WEIGHTEDAMT") = -1 Then
                ' Added only when the catalogue did not list WEIGHTEDAMT. As standard data it is
                ' selected straight from dbo.TBL_OPPORTUNITY, so that table must have the column.
                oField = New ACTField
                With oField
                    .Name = "WEIGHTEDAMT"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPWEIGHTEDAMT
                    .ID = New System.Guid("{26510298-084D-47be-B864-432C95C943DA}")
                    .Table = "TBL_OPPORTUNITY"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Currency
                    .FieldTypeNum = ACTFieldTypeNum.StandardData
                End With
                m_Fields.Add(oField)
            End If

            'ActualAmt
            If m_Fields.IndexOf("ACTUALAMT") >= 0 Then
                ' ACTUALAMT, TOTALEXTENDEDAMT and CONTACTID are relabelled only when present.
                ' CONTACTID keeps the literal name so that it is also the reader column name.
                m_Fields("ACTUALAMT").DisplayName = My.Resources.ResACTDomain.fdnOPACTUALAMT
            End If

            'Total Amount
            If m_Fields.IndexOf("TOTALEXTENDEDAMT") >= 0 Then
                m_Fields("TOTALEXTENDEDAMT").DisplayName = My.Resources.ResACTDomain.fdnOPTOTALEXTENDEDAMT
            End If

            'Contact ID
            If m_Fields.IndexOf("CONTACTID") >= 0 Then
                m_Fields("CONTACTID").DisplayName = "CONTACTID"
            End If

            ' Below "12" in text order the fixed TBL_OPPORTUNITY_PRODUCT columns are added; from
            ' "12" on, the product-service catalogue supplies the product columns.
            If m_ACT.GetDBVersion() < "12" Then

                'Products
                oField = New ACTField
                ' All nine product columns use inner joins with the same strings, so they share
                ' one alias. Selecting any of them drops opportunities without products and
                ' repeats an opportunity once per product row.
                With oField
                    .Name = "DISCOUNTPRICE"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPDISCOUNTPRICE
                    .ID = New System.Guid("{7A6540CE-3233-491a-AC4C-D7B9E312B90F}")
                    .Table = "TBL_OPPORTUNITY_PRODUCT"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Currency
                    .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                    .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_PRODUCT.DISCOUNTPRICE", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_OPPORTUNITY_PRODUCT.OPPORTUNITYID", "", "")
                End With
                m_Fields.Add(oField)

                oField = New ACTField
                With oField
                    .Name = "DISCOUNTTYPE"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPDISCOUNTTYPE
                    .ID = New System.Guid("{BB4722B7-004F-443a-87F9-2E880B5C8922}")
                    .Table = "TBL_OPPORTUNITY_PRODUCT"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Character
                    .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                    .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_PRODUCT.DISCOUNTTYPE", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_OPPORTUNITY_PRODUCT.OPPORTUNITYID", "", "")
                End With
                m_Fields.Add(oField)

                oField = New ACTField
                With oField
                    .Name = "EXTENDEDAMT"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPEXTENDEDAMT
                    .ID = New System.Guid("{D1CDCFB4-24CA-4b78-A398-EDD8FDD61426}")
                    .Table = "TBL_OPPORTUNITY_PRODUCT"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Currency
                    .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                    .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_PRODUCT.EXTENDEDAMT", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_OPPORTUNITY_PRODUCT.OPPORTUNITYID", "", "")
                End With
                m_Fields.Add(oField)

                oField = New ACTField
                With oField
                    .Name = "PRODUCTCODE"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPPRODUCTCODE
                    .ID = New System.Guid("{293A12B9-1DAD-4bff-BFF8-CDC6E36CAE15}")
                    .Table = "TBL_OPPORTUNITY_PRODUCT"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Character
                    .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                    .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_PRODUCT.PRODUCTCODE", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_OPPORTUNITY_PRODUCT.OPPORTUNITYID", "", "")
                End With
                m_Fields.Add(oField)

                oField = New ACTField
                With oField
                    .Name = "PRODUCTDESCRIPTION"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPPRODUCTDESCRIPTION
                    .ID = New System.Guid("{E82A897A-7D41-4cb5-8CDF-0399ECAA4AF8}")
                    .Table = "TBL_OPPORTUNITY_PRODUCT"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Character
                    .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                    .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_PRODUCT.PRODUCTDESCRIPTION", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_OPPORTUNITY_PRODUCT.OPPORTUNITYID", "", "")
                End With
                m_Fields.Add(oField)

                oField = New ACTField
                With oField
                    .Name = "PRODUCTTYPE"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPPRODUCTTYPE
                    .ID = New System.Guid("{3A51D921-1FC5-4ff1-BE2C-7FFFDC452F3C}")
                    .Table = "TBL_OPPORTUNITY_PRODUCT"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Character
                    .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                    .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_PRODUCT.PRODUCTTYPE", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_OPPORTUNITY_PRODUCT.OPPORTUNITYID", "", "")
                End With
                m_Fields.Add(oField)

                oField = New ACTField
                With oField
                    .Name = "QUANTITY"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPQUANTITY
                    .ID = New System.Guid("{672F8166-9320-41d2-85DD-9E172D4A6FFE}")
                    .Table = "TBL_OPPORTUNITY_PRODUCT"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Decimal
                    .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                    .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_PRODUCT.QUANTITY", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_OPPORTUNITY_PRODUCT.OPPORTUNITYID", "", "")
                End With
                m_Fields.Add(oField)

                oField = New ACTField
                With oField
                    .Name = "UNITCOST"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPUNITCOST
                    .ID = New System.Guid("{A9AA83B8-3909-4d81-AB84-0D5B48CD7CDE}")
                    .Table = "TBL_OPPORTUNITY_PRODUCT"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Currency
                    .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                    .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_PRODUCT.UNITCOST", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_OPPORTUNITY_PRODUCT.OPPORTUNITYID", "", "")
                End With
                m_Fields.Add(oField)

                oField = New ACTField
                With oField
                    .Name = "UNITDISCOUNT"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPUNITDISCOUNT
                    .ID = New System.Guid("{CA2433D7-F31F-40dc-BFC2-BAD1D2267B50}")
                    .Table = "TBL_OPPORTUNITY_PRODUCT"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Decimal
                    .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                    .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_PRODUCT.UNITDISCOUNT", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_OPPORTUNITY_PRODUCT.OPPORTUNITYID", "", "")
                End With
                m_Fields.Add(oField)

                oField = New ACTField
                With oField
                    .Name = "UNITPRICE"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPUNITPRICE
                    .ID = New System.Guid("{A0D97E33-4D15-4450-B00C-1520857053C2}")
                    .Table = "TBL_OPPORTUNITY_PRODUCT"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Currency
                    .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                    .Reference = New ACTReferenceField("dbo.TBL_OPPORTUNITY_PRODUCT.UNITPRICE", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_OPPORTUNITY_PRODUCT.OPPORTUNITYID", "", "")
                End With
                m_Fields.Add(oField)

            Else

                ' From "12" on, the product and service columns come from the catalogue through a
                ' second query.
                AddProductServiceFields()

                'StatusNum
                If m_Fields.IndexOf("STATUSNUM") >= 0 Then
                    m_Fields("STATUSNUM").DisplayName = My.Resources.ResACTDomain.fdnOPSTATUS
                End If

            End If

            ' Four stage fields are joined inner on TBL_OPPORTUNITY.STAGEID with identical
            ' strings, so they share one TBL_STAGE alias. Opportunities without a stage drop out
            ' when any of them is selected.
            oField = New ACTField
            With oField
                .Name = "DESCRIPTION"
                .DisplayName = My.Resources.ResACTDomain.fdnOPSTAGEDESCRIPTION
                .ID = New System.Guid("{D7449C9D-33F6-45ed-B0C0-52399523B66B}")
                .Table = "TBL_STAGE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_STAGE.DESCRIPTION", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "", "")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "NAME"
                .DisplayName = My.Resources.ResACTDomain.fdnOPSTAGENAME
                .ID = New System.Guid("{57141CC9-69BA-4695-8FFF-94C21B630493}")
                .Table = "TBL_STAGE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_STAGE.NAME", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "", "")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "ORDINAL"
                .DisplayName = My.Resources.ResACTDomain.fdnOPSTAGEORDINAL
                .ID = New System.Guid("{8D791182-4BFD-45fa-AEF5-7562B72343BE}")
                .Table = "TBL_STAGE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Number
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_STAGE.ORDINAL", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "", "")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "PROBABILITYPCT"
                .DisplayName = My.Resources.ResACTDomain.fdnOPSTAGEPROBABILITYPCT
                .ID = New System.Guid("{7C8EA20A-50F6-4552-AC34-E9A71257ACC9}")
                .Table = "TBL_STAGE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.TypeNum
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_STAGE.PROBABILITYPCT", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "", "")
            End With
            m_Fields.Add(oField)

            ' The three process fields reach TBL_STAGE by the same first step as the stage fields,
            ' so all seven can share the TBL_STAGE alias. The three also share one TBL_PROCESS sub
            ' alias.
            oField = New ACTField
            With oField
                .Name = "NAME"
                .DisplayName = My.Resources.ResACTDomain.fdnOPPROCESSNAME
                .IsCustom = True
                .ID = New System.Guid("{D4B51605-DA88-4011-B001-0BE7C23A5ABA}")
                .Table = "TBL_PROCESS"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_PROCESS.NAME", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "dbo.TBL_STAGE.PROCESSID", "dbo.TBL_PROCESS.PROCESSID")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "DESCRIPTION"
                .DisplayName = My.Resources.ResACTDomain.fdnOPPROCESSDESCRIPTION
                .IsCustom = True
                .ID = New System.Guid("{5F2360D1-39F2-4e88-8012-F8658923BB09}")
                .Table = "TBL_PROCESS"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_PROCESS.DESCRIPTION", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "dbo.TBL_STAGE.PROCESSID", "dbo.TBL_PROCESS.PROCESSID")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "ISACTIVE"
                .DisplayName = My.Resources.ResACTDomain.fdnOPPROCESSISACTIVE
                .IsCustom = True
                .ID = New System.Guid("{02E94930-4932-4c48-B1F3-64AD9F67E5A0}")
                .Table = "TBL_PROCESS"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_PROCESS.ISACTIVE", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "dbo.TBL_STAGE.PROCESSID", "dbo.TBL_PROCESS.PROCESSID")
            End With
            m_Fields.Add(oField)

            ' Gives every OPPORTUNITYID field the literal display name OPPORTUNITYID, so that is
            ' the reader column name.
            For iIdx = 0 To m_Fields.Count - 1
                If m_Fields(iIdx).Name = "OPPORTUNITYID" Then
                    If Not m_Fields(iIdx).DisplayName = "OPPORTUNITYID" Then
                        m_Fields(iIdx).DisplayName = "OPPORTUNITYID"
                    End If
                End If
            Next

        End Sub

#End Region

#Region " OpportunityAll "

        ''' <summary>
        ''' Builds the all-opportunities list: prime field, access level, and contact, group and
        ''' company fields reached through the opportunity link tables. It then adds amounts,
        ''' product-service columns for every version, stage and process lookups, and a relabel of
        ''' OPPORTUNITYID.
        ''' </summary>
        Private Sub AddExtraOpportunityAllFields()

            Dim oField As New ACTField

            ' Runs before the stage and process fields named NAME are added, so this lookup cannot
            ' land on one of those.
            m_Fields("NAME").IsPrimeField = True

            'Access
            oField = New ACTField
            ' A left outer join to VWT_OPPORTUNITY_ACCESS, so opportunities without a row there
            ' stay.
            With oField
                .Name = "ACCESS_LEVEL"
                .DisplayName = My.Resources.ResACTDomain.fdnACCESS_LEVEL
                .IsCustom = True
                .ID = New System.Guid("{D11A509F-D0FF-44AC-A293-4CFEFE9EDBC9}")
                .Table = "VWT_OPPORTUNITY_ACCESS"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.VWT_OPPORTUNITY_ACCESS.ACCESS_LEVEL", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.VWT_OPPORTUNITY_ACCESS.OPPORTUNITYID", "", "")
            End With
            m_Fields.Add(oField)

            'Contact Data
            oField = New ACTField
            ' The owner id fields here are left outer, unlike the inner ones of the per-owner
            ' types, so opportunities without a contact, group or company link stay in the result.
            ' They share their link alias with the name fields below, and the first selected
            ' decides the join kind.
            With oField
                .Name = "CONTACTID"
                .DisplayName = "CONTACTID"
                .ID = New System.Guid("{90E8E594-3951-42ff-A8A2-699B7CDAD5A0}")
                .Table = "TBL_CONTACT_OPPORTUNITY"
                .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                .Type = ACTFieldDataType.Guid
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_CONTACT_OPPORTUNITY.CONTACTID", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_CONTACT_OPPORTUNITY.OPPORTUNITYID", "", "")
            End With
            m_Fields.Add(oField)

            'Contact
            oField = New ACTField
            ' The three contact fields share link and sub strings, so they use one
            ' TBL_CONTACT_OPPORTUNITY alias and one TBL_CONTACT alias.
            With oField
                .Name = "FULLNAME"
                .DisplayName = My.Resources.ResACTDomain.fdnCONTACT
                .ID = New System.Guid("{FC1EDFD4-F1D6-4fc8-BD80-84A8BD59FCA2}")
                .Table = "TBL_CONTACT"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_CONTACT.FULLNAME", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_CONTACT_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_CONTACT_OPPORTUNITY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
            End With
            m_Fields.Add(oField)

            'Contact Company
            oField = New ACTField
            With oField
                .Name = "CONTACTCOMPANYNAME"
                .DisplayName = My.Resources.ResACTDomain.fdnCONTACTCOMPANY
                .ID = New System.Guid("{9972215C-8E0B-46ee-8B8E-FB4F32112C44}")
                .Table = "TBL_CONTACT"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_CONTACT.COMPANYNAME", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_CONTACT_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_CONTACT_OPPORTUNITY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
            End With
            m_Fields.Add(oField)

            'CONTACT TYPE
            oField = New ACTField
            With oField
                .Name = "CONTACTCATEGORY"
                .DisplayName = My.Resources.ResACTDomain.fdnCONTACTCATEGORY
                .ID = New System.Guid("{3C079562-6184-4a37-AD73-168530DEDF32}")
                .Table = "TBL_CONTACT"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_CONTACT.CATEGORY", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_CONTACT_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_CONTACT_OPPORTUNITY.CONTACTID", "dbo.TBL_CONTACT.CONTACTID")
            End With
            m_Fields.Add(oField)

            'Group Data
            oField = New ACTField
            With oField
                .Name = "GROUPID"
                .DisplayName = "GROUPID"
                .ID = New System.Guid("{61E8EE48-6E10-4b1b-94EA-9BC0636F36CE}")
                .Table = "TBL_GROUP_OPPORTUNITY"
                .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                .Type = ACTFieldDataType.Guid
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_GROUP_OPPORTUNITY.GROUPID", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_GROUP_OPPORTUNITY.OPPORTUNITYID", "", "")
            End With
            m_Fields.Add(oField)

            'Group Name
            oField = New ACTField
            With oField
                .Name = "GROUPNAME"
                .DisplayName = My.Resources.ResACTDomain.fdnGROUP
                .ID = New System.Guid("{88C71353-CF6E-4cd1-8B90-FB7A75641593}")
                .Table = "TBL_GROUP"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_GROUP.NAME", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_GROUP_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_GROUP_OPPORTUNITY.GROUPID", "dbo.TBL_GROUP.GROUPID")
            End With
            m_Fields.Add(oField)

            'Company Data
            oField = New ACTField
            With oField
                .Name = "COMPANYID"
                .DisplayName = "COMPANYID"
                .ID = New System.Guid("{36E8CAC2-D7C8-4d89-AC3B-EA430BE4A5FE}")
                .Table = "TBL_COMPANY_OPPORTUNITY"
                .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                .Type = ACTFieldDataType.Guid
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_COMPANY_OPPORTUNITY.COMPANYID", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_COMPANY_OPPORTUNITY.OPPORTUNITYID", "", "")
            End With
            m_Fields.Add(oField)

            'Company
            oField = New ACTField
            With oField
                .Name = "COMPANYNAME"
                .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYNAME
                .ID = New System.Guid("{1FBE196F-CDEA-4c9d-8B34-1C932D24EBAA}")
                .Table = "TBL_COMPANY"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_COMPANY.NAME", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_COMPANY_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_COMPANY_OPPORTUNITY.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
            End With
            m_Fields.Add(oField)

            'Company Category
            oField = New ACTField
            With oField
                .Name = "COMPANYCATEGORY"
                .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYCATEGORY
                .ID = New System.Guid("{4929E161-1C39-4182-AC11-CAEAFB5F9BE3}")
                .Table = "TBL_COMPANY"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_COMPANY.CATEGORY", "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", Nothing, "dbo.TBL_COMPANY_OPPORTUNITY.OPPORTUNITYID", "dbo.TBL_COMPANY_OPPORTUNITY.COMPANYID", "dbo.TBL_COMPANY.COMPANYID")
            End With
            m_Fields.Add(oField)

            'WeightedAmt
            If m_Fields.IndexOf("WEIGHTEDAMT") = -1 Then
                oField = New ACTField
                With oField
                    .Name = "WEIGHTEDAMT"
                    .DisplayName = My.Resources.ResACTDomain.fdnOPWEIGHTEDAMT
                    .ID = New System.Guid("{5DF8406F-64A7-43be-8154-0D2356ED340D}")
                    .Table = "TBL_OPPORTUNITY"
                    .TableTypeNum = ACTTableTypeNum.NonCustomBase
                    .Type = ACTFieldDataType.Currency
                    .FieldTypeNum = ACTFieldTypeNum.StandardData
                End With
                m_Fields.Add(oField)
            End If

            'ActualAmt
            If m_Fields.IndexOf("ACTUALAMT") >= 0 Then
                m_Fields("ACTUALAMT").DisplayName = My.Resources.ResACTDomain.fdnOPACTUALAMT
            End If

            'Total Amount
            If m_Fields.IndexOf("TOTALEXTENDEDAMT") >= 0 Then
                m_Fields("TOTALEXTENDEDAMT").DisplayName = My.Resources.ResACTDomain.fdnOPTOTALEXTENDEDAMT
            End If

            'Contact ID
            If m_Fields.IndexOf("CONTACTID") >= 0 Then
                m_Fields("CONTACTID").DisplayName = "CONTACTID"
            End If

            ' Called here without a version check, so the product-service catalogue query always
            ' runs for this type.
            AddProductServiceFields()

            'StatusNum
            If m_Fields.IndexOf("STATUSNUM") >= 0 Then
                m_Fields("STATUSNUM").DisplayName = My.Resources.ResACTDomain.fdnOPSTATUS
            End If

            oField = New ACTField
            With oField
                .Name = "DESCRIPTION"
                .DisplayName = My.Resources.ResACTDomain.fdnOPSTAGEDESCRIPTION
                .ID = New System.Guid("{D7449C9D-33F6-45ed-B0C0-52399523B66B}")
                .Table = "TBL_STAGE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_STAGE.DESCRIPTION", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "", "")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "NAME"
                .DisplayName = My.Resources.ResACTDomain.fdnOPSTAGENAME
                .ID = New System.Guid("{57141CC9-69BA-4695-8FFF-94C21B630493}")
                .Table = "TBL_STAGE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_STAGE.NAME", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "", "")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "ORDINAL"
                .DisplayName = My.Resources.ResACTDomain.fdnOPSTAGEORDINAL
                .ID = New System.Guid("{8D791182-4BFD-45fa-AEF5-7562B72343BE}")
                .Table = "TBL_STAGE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Number
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_STAGE.ORDINAL", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "", "")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "PROBABILITYPCT"
                .DisplayName = My.Resources.ResACTDomain.fdnOPSTAGEPROBABILITYPCT
                .ID = New System.Guid("{7C8EA20A-50F6-4552-AC34-E9A71257ACC9}")
                .Table = "TBL_STAGE"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.TypeNum
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_STAGE.PROBABILITYPCT", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "", "")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "NAME"
                .DisplayName = My.Resources.ResACTDomain.fdnOPPROCESSNAME
                .IsCustom = True
                .ID = New System.Guid("{D4B51605-DA88-4011-B001-0BE7C23A5ABA}")
                .Table = "TBL_PROCESS"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_PROCESS.NAME", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "dbo.TBL_STAGE.PROCESSID", "dbo.TBL_PROCESS.PROCESSID")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "DESCRIPTION"
                .DisplayName = My.Resources.ResACTDomain.fdnOPPROCESSDESCRIPTION
                .IsCustom = True
                .ID = New System.Guid("{5F2360D1-39F2-4e88-8012-F8658923BB09}")
                .Table = "TBL_PROCESS"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_PROCESS.DESCRIPTION", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "dbo.TBL_STAGE.PROCESSID", "dbo.TBL_PROCESS.PROCESSID")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "ISACTIVE"
                .DisplayName = My.Resources.ResACTDomain.fdnOPPROCESSISACTIVE
                .IsCustom = True
                .ID = New System.Guid("{02E94930-4932-4c48-B1F3-64AD9F67E5A0}")
                .Table = "TBL_PROCESS"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinAndLeftOuterSubJoin
                .Reference = New ACTReferenceField("dbo.TBL_PROCESS.ISACTIVE", "dbo.TBL_OPPORTUNITY.STAGEID", Nothing, "dbo.TBL_STAGE.STAGEID", "dbo.TBL_STAGE.PROCESSID", "dbo.TBL_PROCESS.PROCESSID")
            End With
            m_Fields.Add(oField)

            Dim iIdx As Integer

            For iIdx = 0 To m_Fields.Count - 1
                If m_Fields(iIdx).Name = "OPPORTUNITYID" Then
                    If Not m_Fields(iIdx).DisplayName = "OPPORTUNITYID" Then
                        ' The label used here is the OPPORTUNITYID resource text, not the literal
                        ' used in AddExtraOpportunityFields. Only fields whose label is not
                        ' already OPPORTUNITYID are changed.
                        m_Fields(iIdx).DisplayName = My.Resources.ResACTDomain.fdnOPPORTUNITYID
                    End If
                End If
            Next

        End Sub

#End Region

#Region " OpportunityProduct "

        ''' <summary>
        ''' Reads the product-service columns with a second catalogue query and turns each into a
        ''' field reached from TBL_OPPORTUNITY through TBL_OPPORTUNITY_PRODUCTSERVICE. It needs
        ''' m_ACT connected and m_Fields already loaded, because it merges into that list.
        ''' </summary>
        Private Sub AddProductServiceFields()

            'ACT 12 ProductService
            Dim cSQL As String = Me.m_cSQLCommandACT12
            ' Fills the ACT12 template with TBL_PRODUCTSERVICE in {0}, the product entity id in
            ' {1}, the text of Guid.Empty in {2}, and 50 in both domain slots, matching
            ' TableDomainID for ProductService.
            cSQL = String.Format(cSQL, _
                                 GetMainTableName(ACTDomainTypes.ProductService), _
                                 GetDomainEntityID(ACTDomainTypes.ProductService), _
                                 Guid.Empty.ToString(), _
                                 50, _
                                 50)

            ' The result is read into a separate list that is only copied from. The fields that
            ' end up in m_Fields are new or reused entries of m_Fields.
            Dim fieldList As ACTFieldList = New ACTFieldList(m_ACT.Query(cSQL))

            Dim isNewField As Boolean
            Dim field As ACTField
            Dim fieldName As String
            Dim emptyGuid As Guid

            For Each item As ACTField In fieldList

                ' Upper-cased only for the Select Case, so the skip list matches regardless of
                ' letter case. The name checks below use the original spelling.
                fieldName = item.Name.ToUpper()
                ' The user id and name columns fall into empty cases and are skipped, as is
                ' DISCOUNTTYPENUM.
                Select Case fieldName
                    Case "CREATEUSERID"
                    Case "CREATEUSERID_NAME"
                    Case "EDITUSERID"
                    Case "EDITUSERID_NAME"

                    Case "DISCOUNTTYPENUM"
                        'Darf nicht angezeigt werden sondern wird in einer seperaten Spalte €/% angezeigt

                    Case Else
                        ' A name already in m_Fields is reused and overwritten, except NAME,
                        ' EDITDATE and CREATEDATE, which always get a new field so the
                        ' opportunity's own columns of those names stay. For example, a product
                        ' CREATEDATE becomes a second CREATEDATE field.
                        If Me.m_Fields.Contains(item.Name) And Not item.Name = "NAME" And Not item.Name = "EDITDATE" And Not item.Name = "CREATEDATE" Then
                            field = Me.m_Fields(item.Name)
                            isNewField = False
                        Else
                            field = New ACTField
                            isNewField = True
                        End If

                        With field
                            .Name = item.Name
                            ' Adding "P " makes the product labels, which QueryFields uses as
                            ' column names, differ from the opportunity labels, e.g. P Name next
                            ' to Name.
                            .DisplayName = "P " & item.DisplayName
                            .ID = item.ID
                            .Type = item.Type
                            .IsKeyField = False
                            .IsPrimeField = False
                            ' The catalogue's table type is replaced; QueryFields does not read
                            ' TableTypeNum for this field kind.
                            .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                            .Table = item.Table
                            ' Both the link and sub joins are left outer, so opportunities without
                            ' products stay. Each field opens its own sub alias, while the link
                            ' alias is shared between them.
                            .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinAndLeftOuterSubJoin
                            .IsCustom = True
                            ' The link runs from TBL_OPPORTUNITY.OPPORTUNITYID to
                            ' TBL_OPPORTUNITY_PRODUCTSERVICE, and the sub step from its
                            ' PRODUCTSERVICEID to the same column of the product's own table.
                            .Reference = New ACTReferenceField("dbo." & item.Table & "." & item.Name, _
                                                               "dbo.TBL_OPPORTUNITY.OPPORTUNITYID", _
                                                               emptyGuid, _
                                                               "dbo.TBL_OPPORTUNITY_PRODUCTSERVICE.OPPORTUNITYID", _
                                                               "dbo.TBL_OPPORTUNITY_PRODUCTSERVICE.PRODUCTSERVICEID", _
                                                               "dbo." & item.Table & ".PRODUCTSERVICEID")
                        End With

                        ' Reused fields are already in the list and were changed in place, so only
                        ' new ones are added.
                        If (isNewField = True) Then
                            Me.m_Fields.Add(field)
                        End If

                End Select
            Next
        End Sub


#End Region

        ''' <summary>
        ''' Adds two contact id paths, the access level, and the root and parent company names, then
        ''' relabels COMPANYID and flags NAME as the prime field.
        ''' </summary>
        Private Sub AddExtraCompanyFields()

            Dim oField As New ACTField

            'Contact Companies
            oField = New ACTField
            ' A left outer join to TBL_COMPANY_CONTACT gives one row per linked contact, and
            ' companies without links keep a single row with NULL. Selecting this and the next
            ' field together multiplies rows, one for each pair of contacts from the two sources.
            With oField
                .Name = "CONTACTID"
                .DisplayName = My.Resources.ResACTDomain.fdnCONTACTIDSTATIC
                .IsCustom = True
                .ID = New System.Guid("{1F86C0C2-5248-41f0-8F51-19B025233A1E}")
                .Table = "TBL_COMPANY_CONTACT"
                .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                .Type = ACTFieldDataType.Guid
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_COMPANY_CONTACT.CONTACTID", "dbo.TBL_COMPANY.COMPANYID", Nothing, "dbo.TBL_COMPANY_CONTACT.COMPANYID", "", "")
            End With
            m_Fields.Add(oField)

            'Company parent
            oField = New ACTField
            ' A second CONTACTID path, through TBL_CONTACT.COMPANYID. It has a fixed ID of its
            ' own, so QueryFields treats it apart from the field above.
            With oField
                .Name = "CONTACTID"
                .DisplayName = "CONTACTID"
                .IsCustom = True
                .ID = New System.Guid("{9F762F63-F799-49b7-81EB-C09EB8FBD506}")
                .Table = "TBL_CONTACT"
                .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                .Type = ACTFieldDataType.Guid
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_CONTACT.CONTACTID", "dbo.TBL_COMPANY.COMPANYID", Nothing, "dbo.TBL_CONTACT.COMPANYID", "", "")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "ACCESS_LEVEL"
                .DisplayName = My.Resources.ResACTDomain.fdnACCESS_LEVEL
                .IsCustom = True
                .ID = New System.Guid("{75FFF373-87A9-4A45-AE95-706DFCCFAE81}")
                .Table = "VWT_COMPANY_ACCESS"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.VWT_COMPANY_ACCESS.ACCESS_LEVEL", "dbo.TBL_COMPANY.COMPANYID", Nothing, "dbo.VWT_COMPANY_ACCESS.COMPANYID", "", "")
            End With
            m_Fields.Add(oField)

            'Company Company
            oField = New ACTField
            ' The type side is an expression: characters 2 through 37 of TBL_COMPANY.HIERPATH,
            ' compared with COMPANYID of the joined alias. As an inner join, selecting it drops
            ' companies whose substring matches no company.
            With oField
                .Name = "NAME"
                .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYROOT
                .IsCustom = True
                .ID = New System.Guid("{45A7FBE8-4B0B-437d-B414-F9C69C2F993D}")
                .Table = "TBL_COMPANY"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_COMPANY.NAME", "SUBSTRING(TBL_COMPANY.HIERPATH, 2, 36)", Nothing, "dbo.TBL_COMPANY.COMPANYID", "", "")
            End With
            m_Fields.Add(oField)

            'Company Company
            oField = New ACTField
            ' A second TBL_COMPANY join for the parent. Its type column differs from the root
            ' field's, so it gets its own alias. The join is left outer, so companies without a
            ' parent keep their row with NULL as the parent name.
            With oField
                .Name = "NAME"
                .DisplayName = My.Resources.ResACTDomain.fdnCOMPANYPARENT
                .IsCustom = True
                .ID = New System.Guid("{786AF86B-FC2D-4a35-9A35-3C03ED7AEA58}")
                .Table = "TBL_COMPANY"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_COMPANY.NAME", "dbo.TBL_COMPANY.PARENTCOMPANYID", Nothing, "dbo.TBL_COMPANY.COMPANYID", "", "")
            End With
            m_Fields.Add(oField)

            ' COMPANYID must come from the catalogue for this lookup.
            m_Fields("COMPANYID").DisplayName = My.Resources.ResACTDomain.fdnCOMPANYID

            m_Fields("NAME").IsPrimeField = True

        End Sub

        ''' <summary>
        ''' Same shape as the company extras, for groups: contact links, access level, root and
        ''' parent group names, then the prime flag and the GROUPID relabel.
        ''' </summary>
        Private Sub AddExtraGroupFields()

            Dim oField As New ACTField


            'Contact Data
            oField = New ACTField
            ' A left outer join to TBL_GROUP_CONTACT, so a group appears once per member contact,
            ' or once with NULL when it has none.
            With oField
                .Name = "CONTACTID"
                .DisplayName = "CONTACTID"
                .IsCustom = True
                .ID = New System.Guid("{C6DE0672-E0C4-46b4-853E-F9BB95EBD493}")
                .Table = "TBL_GROUP_CONTACT"
                .TableTypeNum = ACTTableTypeNum.CustomOneToManyChild
                .Type = ACTFieldDataType.Guid
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_GROUP_CONTACT.CONTACTID", "dbo.TBL_GROUP.GROUPID", Nothing, "dbo.TBL_GROUP_CONTACT.GROUPID", "", "")
            End With
            m_Fields.Add(oField)

            oField = New ACTField
            With oField
                .Name = "ACCESS_LEVEL"
                .DisplayName = My.Resources.ResACTDomain.fdnACCESS_LEVEL
                .IsCustom = True
                .ID = New System.Guid("{64A13081-8095-4837-9AA4-73DF759F1460}")
                .Table = "VWT_GROUP_ACCESS"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.VWT_GROUP_ACCESS.ACCESS_LEVEL", "dbo.TBL_GROUP.GROUPID", Nothing, "dbo.VWT_GROUP_ACCESS.GROUPID", "", "")
            End With
            m_Fields.Add(oField)

            'Group Group
            oField = New ACTField
            With oField
                .Name = "NAME"
                .DisplayName = My.Resources.ResACTDomain.fdnGROUPROOT
                .IsCustom = True
                .ID = New System.Guid("{191D6979-1CE1-4827-888C-6C9B7F54CF39}")
                .Table = "TBL_GROUP"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithJoinColumn
                ' The root group is found through characters 2 through 37 of TBL_GROUP.HIERPATH.
                ' The join is inner, so groups whose substring matches no group drop out.
                .Reference = New ACTReferenceField("dbo.TBL_GROUP.NAME", "SUBSTRING(TBL_GROUP.HIERPATH, 2, 36)", Nothing, "dbo.TBL_GROUP.GROUPID", "", "")
            End With
            m_Fields.Add(oField)

            'Group Group
            oField = New ACTField
            ' Like the company parent, this join is left outer, so groups without a matching
            ' parent keep their row with NULL as the parent name.
            With oField
                .Name = "NAME"
                .DisplayName = My.Resources.ResACTDomain.fdnGROUPPARENT
                .IsCustom = True
                .ID = New System.Guid("{5CD565D3-DAB4-411e-889B-1F6CA3618E71}")
                .Table = "TBL_GROUP"
                .TableTypeNum = ACTTableTypeNum.NonCustomBase
                .Type = ACTFieldDataType.Character
                .FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                .Reference = New ACTReferenceField("dbo.TBL_GROUP.NAME", "dbo.TBL_GROUP.PARENTGROUPID", Nothing, "dbo.TBL_GROUP.GROUPID", "", "")
            End With
            m_Fields.Add(oField)

            m_Fields("NAME").IsPrimeField = True
            m_Fields("GROUPID").DisplayName = My.Resources.ResACTDomain.fdnGROUPID

        End Sub

        ''' <summary>
        ''' Switches the user-name columns from the catalogue to the left outer reference kind, so
        ''' QueryFields reads them through an alias and keeps rows where the user is missing. These
        ''' fields need a Reference from the catalogue, because that kind dereferences it.
        ''' </summary>
        Private Sub FixCreateEditManageUserFields()

            Dim aFieldNames() As String
            Dim iIdx As Integer
            Dim cFieldNames As String = "CREATEUSERID_NAME,EDITUSERID_NAME,MANAGEUSERID_NAME"

            ' The name list is split on commas; RemoveEmptyEntries only drops empty pieces, so the
            ' three names are checked in order.
            aFieldNames = cFieldNames.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)

            For iIdx = 0 To aFieldNames.Length - 1
                ' Missing names are skipped, so types without these columns pass through
                ' unchanged.
                If m_Fields.Contains(aFieldNames(iIdx)) Then
                    m_Fields(aFieldNames(iIdx)).FieldTypeNum = ACTFieldTypeNum.ReferenceWithLeftOuterJoinColumn
                End If
            Next

        End Sub

#End Region

    End Class
End Namespace
