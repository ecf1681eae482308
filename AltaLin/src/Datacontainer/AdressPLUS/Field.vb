' Holds field metadata read through an OleDb reader and gathers it in a typed list. A Field is
' built either with empty defaults or from one reader row that supplies ID, table and field names,
' display names and a data type. FieldList walks a whole reader, turning each row into a Field,
' and then closes it. Lookups by string ID scan the list in order, while duplicates are found by
' object identity and reported to the user instead of being added. FieldReference carries the pair
' of table and field names that link a main table to a referenced one.
Namespace Datacontainer.AdressPLUS

Public Class Field

#Region "Declarations"

    ' Enumeration for the defined fields of tables AP_FIELDINFOS and AP_TABLES
    Private Enum TableFields_AP_TABLES As Integer
        ID = 0
        USERLEVEL_NAME = 1
        LOGICAL_NAME = 2
        SUPPORT_DEFAULTS = 3
        OPTIONS = 4
    End Enum
    Private Enum TableFields_AP_FIELDINFOS As Integer
        ID = 0
        TABLE_ID = 1
        SEQUENCE_NUMBER = 2
        USERLEVEL_NAME = 3
        LOGICAL_NAME = 4
        DEFAULT_VALUE = 5
        AUTOVALUE = 6
        INFOTEXT = 7
        VIRTUAL_FIELD_DEF = 8
        FORMAT_MASK = 9
        SELECTION_LIST = 10
        TYPE = 11
        MEMBERSHIP = 12
    End Enum

    Private m_sID As String
    Private m_sTableName As String
    Private m_sTableDisplayName As String
    Private m_sName As String
    Private m_sDisplayName As String
    Private m_oDataType As FieldDataType
    Private m_bIsKeyField As Boolean
    Private m_oRefType As FieldRefType
    Private m_oReference As FieldReference

#End Region

#Region "Properties"

    Public Property ID() As String
        Get
            Return m_sID
        End Get
        Set(ByVal Value As String)
            m_sID = Value
        End Set
    End Property
    Public Property TableName() As String
        Get
            Return m_sTableName
        End Get
        Set(ByVal Value As String)
            m_sTableName = Value
        End Set
    End Property
    Public Property TableDisplayName() As String
        Get
            Return m_sTableDisplayName
        End Get
        Set(ByVal Value As String)
            m_sTableDisplayName = Value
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
    Public Property DisplayName() As String
        Get
            Return m_sDisplayName
        End Get
        Set(ByVal Value As String)
            m_sDisplayName = Value
        End Set
    End Property
    Public Property DataType() As FieldDataType
        Get
            Return m_oDataType
        End Get
        Set(ByVal Value As FieldDataType)
            m_oDataType = Value
        End Set
    End Property
    Public Property IsKeyField() As Boolean
        Get
            Return m_bIsKeyField
        End Get
        Set(ByVal Value As Boolean)
            m_bIsKeyField = Value
        End Set
    End Property
    Public Property RefType() As FieldRefType
        Get
            Return m_oRefType
        End Get
        Set(ByVal Value As FieldRefType)
            m_oRefType = Value
        End Set
    End Property
    Public Property Reference() As FieldReference
        Get
            Return m_oReference
        End Get
        Set(ByVal Value As FieldReference)
            m_oReference = Value
        End Set
    End Property

    ''' <summary>
    ''' fileformat notation like "DD.MM.YYYY" for Date Columns ect.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property InfoZoomAttributeFormat() As String
        Get
            ' Picks a fixed pattern from the data type alone. Text-like types, GUID, YesNo and any
            ' value not listed all give an empty string, so callers apply no formatting for them.
            ' For example, Birthday gives the date pattern, and DateModified gives that same date
            ' pattern followed by a time part.
            Select Case m_oDataType
                Case FieldDataType.Text, FieldDataType.Firstname, FieldDataType.Lastname, FieldDataType.Company, FieldDataType.ModifiedBy
                    Return "" 'KeineFórmatierung
                Case FieldDataType.Date, FieldDataType.Birthday
                    Return "tt.mm.jjjj"
                Case FieldDataType.DateTime, FieldDataType.DateCreate, FieldDataType.DateModified
                    Return "tt.mm.jjjj ss:mm:ss"
                Case FieldDataType.Number
                    ' Groups thousands and always shows two decimals. ID and SuperID instead use a
                    ' plain integer pattern without decimals.
                    Return "#.###,00"
                Case FieldDataType.ID, FieldDataType.SuperID
                    Return "####"
                Case FieldDataType.GUID
                    Return String.Empty
                Case FieldDataType.YesNo
                    Return String.Empty 'kein Format, da Ja und Nein als Setting hinterlegt sind
                Case Else
                    Return String.Empty
            End Select
        End Get
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Strings start empty rather than Nothing, so ToString and the ID comparison in
    ''' FieldList.IndexOf work on a fresh instance. RefType starts as DirectTable with no Reference.
    ''' </summary>
    Public Sub New()
        m_sID = String.Empty
        m_sName = String.Empty
        m_sDisplayName = String.Empty
        m_sTableName = String.Empty
        m_sTableDisplayName = String.Empty
        m_oDataType = FieldDataType.Text
        m_bIsKeyField = False
        m_oRefType = FieldRefType.DirectTable
        m_oReference = Nothing
    End Sub

    ''' <summary>
    ''' Columns are found by name through GetOrdinal, so their order in the query does not matter,
    ''' but every named column must be present. IsKeyField, RefType and Reference are not assigned
    ''' here and keep their type defaults: False, the zero value of FieldRefType, and Nothing.
    ''' </summary>
    Public Sub New(ByVal drFieldDef As System.Data.OleDb.OleDbDataReader)
        m_sID = CType(drFieldDef.GetValue(drFieldDef.GetOrdinal("ID")), String)
        m_sTableName = CType(drFieldDef.GetValue(drFieldDef.GetOrdinal("TableName")), String)
        m_sTableDisplayName = CType(drFieldDef.GetValue(drFieldDef.GetOrdinal("TableDisplayName")), String)
        m_sName = CType(drFieldDef.GetValue(drFieldDef.GetOrdinal("Name")), String)
        m_sDisplayName = CType(drFieldDef.GetValue(drFieldDef.GetOrdinal("DisplayName")), String)
        ' The raw column value is converted straight to the enum. A stored number with no matching
        ' member still converts, and InfoZoomAttributeFormat then falls to Case Else.
        m_oDataType = CType(drFieldDef.GetValue(drFieldDef.GetOrdinal("DataType")), FieldDataType)
    End Sub

#End Region

#Region "Functions & Sub"

    Public Overrides Function ToString() As String
        ' For example, DisplayName "Street", TableName "ADR" and Name "STREET" give "Street
        ' (ADR.STREET)". The same text is used in the duplicate message of FieldList.Add.
        Return String.Format("{0} ({1}.{2})", m_sDisplayName, m_sTableName, m_sName)
    End Function

#End Region

End Class

Public Class FieldReference

    Public MainTable As String
    Public MainRefField As String
    Public RefTable As String
    Public RefField As String
    ''' <summary>
    ''' LinkNumber is not set by the constructor, so it stays 0 until a caller assigns it.
    ''' </summary>
    Public LinkNumber As Integer

    Public Sub New(ByVal sMainTable As String, ByVal sMainRefField As String, ByVal sRefTable As String, ByVal sRefField As String)
        MainTable = sMainTable
        MainRefField = sMainRefField
        RefTable = sRefTable
        RefField = sRefField
    End Sub

End Class

Public Class FieldList
    Inherits CollectionBase

    ''' <summary>
    ''' A Nothing reader leaves the list empty and returns before the Close below. Otherwise every
    ''' remaining row becomes one Field, passed through Add so duplicates are filtered.
    ''' </summary>
    Public Sub New(ByVal drFieldDef As System.Data.OleDb.OleDbDataReader)
        If drFieldDef Is Nothing Then Exit Sub

        If drFieldDef.HasRows Then
            While drFieldDef.Read
                Add(New Field(drFieldDef))
            End While
        End If
        ' The reader is closed even when it had no rows, so after construction the caller can no
        ' longer use it.
        drFieldDef.Close()
    End Sub

    Public Sub New()
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Field
        Get
            Return CType(List(Index), Field)
        End Get
    End Property
    ''' <summary>
    ''' Resolves through the linear IndexOf(String) and returns Nothing instead of failing when no
    ''' field has that ID.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal ID As String) As Field
        Get
            Dim Index As Integer = IndexOf(ID)
            If Index = -1 Then Return Nothing

            Return Item(Index)
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' FUNCTION:    Add(Item)
    '-----------------------------------------------------------------------
    Public Sub Add(ByVal Item As Field)

        ' Field does not override Equals, so Contains finds only the very same instance. Two
        ' separate Field objects with equal IDs are both added.
        If List.Contains(Item) = False Then
            List.Add(Item)
        Else
            ' The item is not added. The user sees a warning box built from a resource text, the
            ' literal "APField" and the field's ToString.
            MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "APField", Item.ToString), MsgBoxStyle.Exclamation)
        End If
    End Sub
    ' Returns if the Value Object is already in the List
    Public Function Contains(ByVal FieldItem As Field) As Boolean
        Return List.Contains(FieldItem)
    End Function
    ' Function to retrieve the index of an item
    Public Function IndexOf(ByVal FieldItem As Field) As Integer
        Return List.IndexOf(FieldItem)
    End Function
    ''' <summary>
    ''' Returns the first position whose ID compares equal and -1 when none does. For example, with
    ''' IDs "7" and "12", IndexOf("12") returns 1 and IndexOf("3") returns -1.
    ''' </summary>
    Public Function IndexOf(ByVal ID As String) As Integer
        For i As Integer = 0 To Count - 1
            If Item(i).ID.CompareTo(ID) = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Removal is by the same instance identity that Add and Contains use, not by ID.
    ''' </summary>
    Public Sub Remove(ByVal FieldItem As Field)
        List.Remove(FieldItem)
    End Sub

End Class

End Namespace
