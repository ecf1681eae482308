' Describes one column of an ACT! database table as read from its system tables: its GUID, table,
' internal and display names, data type and custom flag, plus an ACTReferenceField for reference
' columns. One constructor creates a blank character field with a fresh GUID. The other copies the
' current row of an open SqlDataReader, so the caller must have called Read and keep the reader on
' that row. InfoZoomAttributeFormat maps the data type to a format string, and ToString builds the
' label used in ACTFieldList's duplicate message.
#Region " Imports "
Imports System.Data.SqlClient
#End Region

Namespace Datacontainer.ACT7

   ''' -----------------------------------------------------------------------------
   ''' Project	 : AltaLin
   ''' Class	 : Datacontainer.ACT7.ACTField 
   ''' 
   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' One field of ACT! with name uniquely
   ''' (private) Information will be filled when this is a reference field
   ''' </summary>
   ''' -----------------------------------------------------------------------------
   Public Class ACTField
#Region " Declarations "
      ''' <summary>
      ''' ACTFieldList.IndexOf(Guid) matches on this value. A field from the parameterless
      ''' constructor gets a random GUID, so it matches no database column until ID is set.
      ''' </summary>
      Private m_gID As Guid                                       'GUID of field in database table
      Private m_sTable As String                                  'The name of this table
      Private m_TableTypeNum As ACTTableTypeNum                   'Contains the TableTypeNum from the sytem table to discern custom table
      Private m_sName As String                                   'The fieldname as known in Act!7
      Private m_sDisplayName As String                            'The localized displayname of the field (in caption)
      Private m_FieldTypeNum As ACTFieldTypeNum                   'Contains the FieldTypeNum from the sytem table to discern reference fields
      ''' <summary>
      ''' Drives InfoZoomAttributeFormat. The reader constructor fills it from the raw DATATYPEID
      ''' byte, so a byte with no matching member falls to Case Else and gets an empty format.
      ''' </summary>
      Private m_ACTFieldType As ACTFieldDataType                  'This is the Datatype of fieldcontent of the current CWA-field
      ''' <summary>
      ''' Stays Nothing unless the column's type number is one of the two reference kinds handled in
      ''' the reader constructor, or a caller assigns Reference.
      ''' </summary>
      Private m_oReference As ACTReferenceField                   'For reference field set the realfields
      ''' <summary>
      ''' Neither constructor assigns this, so it starts as False and only the IsKeyField setter
      ''' changes it.
      ''' </summary>
      Private m_bIsKeyField As Boolean                            'For contact information fields (?) this returns True

      Private m_bIsCustom As Boolean
      Private m_bIsPrimeField As Boolean

      'Columnnames in first select statement (ACT_TBL_SYSCOLUMN)
      Private Enum ACT_TBL_SYSCOLUMN_Fieldnames
         ''' <summary>
         ''' Only the member names matter here: ToString turns each into the column key read from
         ''' the data reader. Renaming a member changes which column is read, while member order and
         ''' numeric values are never used.
         ''' </summary>
         COLUMNID
         TABLEID
         COLUMNNAME
         DISPLAYNAME
         TYPENUM
         ISCUSTOM
         ISDISPLAYED
         ISDEFINEFIELD
         ORDINAL
         ISNULLABLE
         LENGTH
         DECIMALPRECISION
         DATATYPEID
         ISPRIMARY
         ISTRACKED
         ISALLOWBLANK
         ISREMOVEABLE
         ISPROTECTED
         ISRESIZEABLE
         MIN_COLUMNLENGTH
         DEFAULTVALUE
         FIELDFORMAT
         CALCDEFINITION
         CALCDISPLAY
         EVENTONFOCUS
         EVENTONLOSTFOCUS
         EVENTONCHANGE
         REF_REALCOLUMN
         REF_TYPECOLUMN
         REF_TYPEID
         REF_REALCOLUMNID
         REF_JOINCOLUMN
         UPDATETYPE
         OLEDBNAME
         OLEDBTYPENUM
         SYNCTYPENUM
         CREATEUSERID
         CREATEDATE
         EDITUSERID
         EDITDATE
      End Enum

      ''' <summary>
      ''' The names are used the same way as in the column enum. Only TABLENAME is read, so the
      ''' reader's row must carry the table name alongside the column data.
      ''' </summary>
      Private Enum ACT_TBL_SYSTABLE_Fieldnames
         TABLEID
         TABLENAME
         DISPLAYNAME
         TYPENUM
         ISDISPLAYED
         ISDEFINEFIELD
         ISCUSTOM
         HASVIRTUALCOLUMNS
         CONTAINSVIRTUALS
         CONTAINSADDRESS
         CONTAINSEMAIL
         CONTAINSPHONE
         CREATEUSERID
         CREATEDATE
         EDITUSERID
         EDITDATE
      End Enum
#End Region

#Region " Constructor "

      ''' <summary>
      ''' Defaults describe a standard, non-custom character field in a non-custom base table with
      ''' empty names. Name and Table must be filled before ToString or the ACTFieldList lookups
      ''' give meaningful results.
      ''' </summary>
      Public Sub New()
         m_gID = Guid.NewGuid
         m_sName = String.Empty
         m_sDisplayName = String.Empty
         m_sTable = String.Empty
         m_ACTFieldType = ACTFieldDataType.Character
         m_bIsCustom = False
         m_bIsPrimeField = False
         m_FieldTypeNum = ACTFieldTypeNum.StandardData
         m_TableTypeNum = ACTTableTypeNum.NonCustomBase
         m_oReference = Nothing
      End Sub

      ''' <summary>
      ''' The row must supply COLUMNID, COLUMNNAME, DISPLAYNAME, TABLENAME, DATATYPEID, ISCUSTOM,
      ''' COLUMNTYPENUM and TABLETYPENUM. A missing column throws, and a DBNull in any of them makes
      ''' its CStr, CBool or CType conversion throw.
      ''' </summary>
      Public Sub New(ByVal drACTField As SqlClient.SqlDataReader)
         m_gID = CType(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.COLUMNID.ToString()), Guid)
         m_sName = CStr(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.COLUMNNAME.ToString()))
         m_sDisplayName = CStr(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.DISPLAYNAME.ToString()))
         m_sTable = CStr(drACTField(ACT_TBL_SYSTABLE_Fieldnames.TABLENAME.ToString()))
         m_ACTFieldType = CByte(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.DATATYPEID.ToString()))
         m_bIsCustom = CBool(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.ISCUSTOM.ToString()))
         ' The type numbers come from the aliased names COLUMNTYPENUM and TABLETYPENUM, since
         ' TYPENUM exists in both system tables. The column's number selects the reference
         ' handling below; the table's number tells custom tables apart.
         m_FieldTypeNum = CByte(drACTField("COLUMNTYPENUM"))
         m_TableTypeNum = CByte(drACTField("TABLETYPENUM"))

         ' Any other type number leaves m_oReference as Nothing, which ClearRefLinkNumbers relies
         ' on to skip non-reference fields.
         Select Case m_FieldTypeNum
            Case ACTFieldTypeNum.ReferenceWithJoinColumn 'REFERENCE WITH 3-COLUMN JOIN
               ' Passing Nothing for the Guid parameter gives Guid.Empty, so a join-column
               ' reference carries no type ID.
               m_oReference = New ACTReferenceField( _
               CStr(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.REF_REALCOLUMN.ToString())), _
               CStr(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.REF_TYPECOLUMN.ToString())), _
               Nothing, _
               CStr(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.REF_JOINCOLUMN.ToString())))

            Case ACTFieldTypeNum.ReferenceWithOneTypeID 'REFERENCE WITH ONE ID
               ' The empty join column makes ACTReferenceField set its join table and join column
               ' to empty strings. REF_TYPEID must hold a GUID, or the cast throws.
               m_oReference = New ACTReferenceField( _
               CStr(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.REF_REALCOLUMN.ToString())), _
               CStr(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.REF_TYPECOLUMN.ToString())), _
               CType(drACTField(ACT_TBL_SYSCOLUMN_Fieldnames.REF_TYPEID.ToString()), Guid), _
               "")
         End Select

         m_bIsPrimeField = False
      End Sub
#End Region

#Region "Public Members "
      ''' -----------------------------------------------------------------------------
      ''' <summary>
      ''' Calculate the type of this field and give the attributeformat for the infozoomtype
      ''' </summary>
      ''' <value></value>
      ''' -----------------------------------------------------------------------------
      Public ReadOnly Property InfoZoomAttributeFormat() As String
         Get
            ' Text-like types, Guid, YesNo and any unlisted type yield an empty format. Date and
            ' annual-event fields share a day-month-year pattern, and DateTime and SmallDateTime
            ' add a time part. Currency and Decimal group thousands with a dot and show two
            ' decimals after a comma.
            Select Case m_ACTFieldType
               Case ACTFieldDataType.Character, ACTFieldDataType.InitialCaps, ACTFieldDataType.Lowercase, ACTFieldDataType.Uppercase, ACTFieldDataType.Memo, ACTFieldDataType.Url, ACTFieldDataType.EMail, ACTFieldDataType.Phone
                  Return ""
               Case ACTFieldDataType.AnnualEvent
                  Return "tt.mm.jjjj"
               Case ACTFieldDataType.Date
                  Return "tt.mm.jjjj"
               Case ACTFieldDataType.DateTime, ACTFieldDataType.SmallDateTime
                  Return "tt.mm.jjjj ss:mm:ss"
               Case ACTFieldDataType.Currency, ACTFieldDataType.Decimal
                  Return "#.###,00"
               Case ACTFieldDataType.Number
                  Return "####"
               Case ACTFieldDataType.Guid
                  Return ""
               Case ACTFieldDataType.YesNo
                  Return String.Empty
               Case Else
                  Return String.Empty
            End Select
         End Get
      End Property

#End Region

#Region " ToString "
      ''' -----------------------------------------------------------------------------
      ''' <summary>
      ''' Return a string representing the contact field's table, ID and field name.
      ''' </summary>
      ''' <returns></returns>
      ''' -----------------------------------------------------------------------------
      Public Overrides Function ToString() As String
         ' Example: display name "Company", table "TBL_CONTACT" and name "COMPANY" give "Company
         ' (TBL_CONTACT.COMPANY)". A blank field from the parameterless constructor gives " (.)".
         Return String.Format("{0} ({1}.{2})", m_sDisplayName, m_sTable, m_sName)
      End Function
#End Region

#Region "Public Properties"
      ''' -----------------------------------------------------------------------------
      ''' <value>The field GUID</value>
      ''' -----------------------------------------------------------------------------
      Public Property ID() As Guid
         Get
            Return m_gID
         End Get
         Set(ByVal Value As Guid)
            ' Setting ID changes which Guid ACTFieldList.Item(Guid) finds this field under.
            m_gID = Value
         End Set
      End Property

      ''' -----------------------------------------------------------------------------
      ''' <value>Get the fields new table information back</value>
      ''' -----------------------------------------------------------------------------
      Public Property Table() As String
         Get
            Return m_sTable
         End Get
         Set(ByVal Value As String)
            m_sTable = Value
         End Set
      End Property

      ''' -----------------------------------------------------------------------------
      ''' <value>To discern custom tables</value>
      ''' -----------------------------------------------------------------------------
      Public Property TableTypeNum() As ACTTableTypeNum
         Get
            Return m_TableTypeNum
         End Get
         Set(ByVal Value As ACTTableTypeNum)
            m_TableTypeNum = Value
         End Set
      End Property

      ''' -----------------------------------------------------------------------------
      ''' <value>The field name</value>
      ''' -----------------------------------------------------------------------------
      Public Property Name() As String
         Get
            Return m_sName
         End Get
         Set(ByVal Value As String)
            ' ACTFieldList matches this value case-insensitively, so renaming a field already in a
            ' list changes which name finds it.
            m_sName = Value
         End Set
      End Property

      ''' -----------------------------------------------------------------------------
      ''' <value>The field name displayed in ACT</value>
      ''' -----------------------------------------------------------------------------
      Public Property DisplayName() As String
         Get
            Return m_sDisplayName
         End Get
         Set(ByVal Value As String)
            m_sDisplayName = Value
         End Set
      End Property

      ''' -----------------------------------------------------------------------------
      ''' <value>ACTField type</value>
      ''' -----------------------------------------------------------------------------
      Public Property Type() As ACTFieldDataType
         Get
            Return m_ACTFieldType
         End Get
         Set(ByVal Value As ACTFieldDataType)
            m_ACTFieldType = Value
         End Set
      End Property

      ''' -----------------------------------------------------------------------------
      ''' <value>ACTField typenumber</value>
      ''' -----------------------------------------------------------------------------
      Public Property FieldTypeNum() As ACTFieldTypeNum
         Get
            Return m_FieldTypeNum
         End Get
         Set(ByVal Value As ACTFieldTypeNum)
            ' Setting this after construction neither creates nor removes Reference; the two are
            ' linked only in the reader constructor.
            m_FieldTypeNum = Value
         End Set
      End Property

      ''' -----------------------------------------------------------------------------
      ''' <value>This field is a reference field, joined to another table row</value>
      ''' -----------------------------------------------------------------------------
      Public Property Reference() As ACTReferenceField
         Get
            Return m_oReference
         End Get
         Set(ByVal Value As ACTReferenceField)
            m_oReference = Value
         End Set
      End Property

      ''' -----------------------------------------------------------------------------
      ''' <value>The Field is custom!</value>
      ''' -----------------------------------------------------------------------------
      Public Property IsCustom() As Boolean
         Get
            Return m_bIsCustom
         End Get
         Set(ByVal Value As Boolean)
            m_bIsCustom = Value
         End Set
      End Property

      ''' -----------------------------------------------------------------------------
      ''' <value>With this flag the package knows to lookup the fields in the keymapping for that domain</value>
      ''' -----------------------------------------------------------------------------
      Public Property IsKeyField() As Boolean
         Get
            Return m_bIsKeyField
         End Get
         Set(ByVal Value As Boolean)
            m_bIsKeyField = Value
         End Set
      End Property


      ''' <summary>
      ''' Both constructors set this to False, and nothing in this class reads it.
      ''' </summary>
      Public Property IsPrimeField() As Boolean
         Get
            Return m_bIsPrimeField
         End Get
         Set(ByVal Value As Boolean)
            Me.m_bIsPrimeField = Value
         End Set
      End Property
#End Region

   End Class

End Namespace
