' Describes where a reference column's value really lives, given up to five full column names:
' real, type, join, sub-reference type and sub-reference join. The constructor splits each name
' once into a table part and a column part with the two private helpers, and these parts never
' change afterwards. Only RefQuery and the two link numbers are writable, and
' ACTFieldList.ClearRefLinkNumbers resets the link numbers to zero. ACTField builds instances from
' a system-table row, passing either a type ID or a join column.
Namespace Datacontainer.ACT7

#Region "ACTReferencField"

   ''' ----------------------------------------------------------------------------- 
   ''' Project	 : AltaLin
   ''' Class	 : Datacontainer.ACT7.ACTReferenceField
   ''' 
   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' Subobject of ACTField containing the information about this reference field
   ''' This Field will be calculated at runtime and NOT be set from the domainslist
   ''' </summary>
   ''' -----------------------------------------------------------------------------
   Public Class ACTReferenceField


      ''' <summary>
      ''' Full names are kept exactly as passed. The table and column fields are derived from them
      ''' and are empty whenever parsing finds no dbo-qualified three-part name or no column part.
      ''' </summary>
      Private m_sRefFullColumn As String
      Private m_sRefTable As String
      Private m_sRefColumn As String
      Private m_sRefTypeFullColumn As String
      Private m_sRefTypeColumn As String
      Private m_sRefTypeTable As String
      ''' <summary>
      ''' Guid.Empty when the reference uses a join column instead of a type ID.
      ''' </summary>
      Private m_gRefTypeID As Guid
      Private m_sRefJoinFullColumn As String
      Private m_sRefJoinTable As String
      Private m_sRefJoinColumn As String

      ''' <summary>
      ''' The sub-reference names default to empty strings, and ACTField never passes them, so for
      ''' fields built from a reader all six stay empty.
      ''' </summary>
      Private m_sSubRefTypeFullColumn As String
      Private m_sSubRefTypeTable As String
      Private m_sSubRefTypeColumn As String
      Private m_sSubRefJoinFullColumn As String
      Private m_sSubRefJoinTable As String
      Private m_sSubRefJoinColumn As String

      'These values are nessesary for Caption and Filtername generation
      Private m_lLinkNumber As Integer
      'SubReference Link
      Private m_lSubLinkNumber As Integer

      'But they are not indispensable, set from ACTReferenceFieldTable
      Private m_sRefQuery As String

      ''' -----------------------------------------------------------------------------
      ''' <summary>
      ''' Constructor for One Type Reference field
      ''' </summary>
      ''' -----------------------------------------------------------------------------
      Public Sub New(ByVal Ref_RealColumn As String, ByVal Ref_TypeColumn As String, _
         ByVal Ref_TypeID As Guid, ByVal Ref_JoinColumn As String, _
         Optional ByVal SubRef_TypeColumn As String = "", _
         Optional ByVal SubRef_JoinColumn As String = "")

         ' Each table and column pair is derived from the full name stored just before it.
         m_sRefFullColumn = Ref_RealColumn
         m_sRefTable = GetTableFromFullColumn(m_sRefFullColumn)
         m_sRefColumn = GetColumnFromFullColumn(m_sRefFullColumn)
         m_sRefTypeFullColumn = Ref_TypeColumn
         m_sRefTypeTable = GetTableFromFullColumn(m_sRefTypeFullColumn)
         m_sRefTypeColumn = GetColumnFromFullColumn(m_sRefTypeFullColumn)
         m_gRefTypeID = Ref_TypeID
         m_sRefJoinFullColumn = Ref_JoinColumn
         m_sRefJoinTable = GetTableFromFullColumn(m_sRefJoinFullColumn)
         m_sRefJoinColumn = GetColumnFromFullColumn(m_sRefJoinFullColumn)
         m_sSubRefTypeFullColumn = SubRef_TypeColumn
         m_sSubRefTypeTable = GetTableFromFullColumn(m_sSubRefTypeFullColumn)
         m_sSubRefTypeColumn = GetColumnFromFullColumn(m_sSubRefTypeFullColumn)
         m_sSubRefJoinFullColumn = SubRef_JoinColumn
         m_sSubRefJoinTable = GetTableFromFullColumn(m_sSubRefJoinFullColumn)
         m_sSubRefJoinColumn = GetColumnFromFullColumn(m_sSubRefJoinFullColumn)
         ' m_lSubLinkNumber is not assigned here but starts at 0 as an Integer field, so both link
         ' numbers begin at zero.
         m_lLinkNumber = 0
      End Sub

      ''' <summary>
      ''' Not set by the constructor, so it is Nothing until a caller assigns it.
      ''' </summary>
      Public Property RefQuery() As String
         Get
            Return m_sRefQuery
         End Get
         Set(ByVal Value As String)
            m_sRefQuery = Value
         End Set
      End Property

      Public ReadOnly Property RefFullColumn() As String
         Get
            Return m_sRefFullColumn
         End Get
      End Property

      Public ReadOnly Property RefTable() As String
         Get
            Return m_sRefTable
         End Get
      End Property

      Public ReadOnly Property RefColumn() As String
         Get
            Return m_sRefColumn
         End Get
      End Property

      Public ReadOnly Property RefTypeFullColumn() As String
         Get
            Return m_sRefTypeFullColumn
         End Get
      End Property

      Public ReadOnly Property RefTypeColumn() As String
         Get
            Return m_sRefTypeColumn
         End Get
      End Property

      Public ReadOnly Property RefTypeTable() As String
         Get
            Return m_sRefTypeTable
         End Get
      End Property

      Public ReadOnly Property RefTypeID() As Guid
         Get
            Return m_gRefTypeID
         End Get
      End Property

      Public ReadOnly Property RefJoinFullColumn() As String
         Get
            Return m_sRefJoinFullColumn
         End Get
      End Property

      Public ReadOnly Property RefJoinTable() As String
         Get
            Return m_sRefJoinTable
         End Get
      End Property

      Public ReadOnly Property RefJoinColumn() As String
         Get
            Return m_sRefJoinColumn
         End Get
      End Property

      Public ReadOnly Property SubRefTypeFullColumn() As String
         Get
            Return m_sSubRefTypeFullColumn
         End Get
      End Property

      Public ReadOnly Property SubRefTypeTable() As String
         Get
            Return m_sSubRefTypeTable
         End Get
      End Property

      Public ReadOnly Property SubRefTypeColumn() As String
         Get
            Return m_sSubRefTypeColumn
         End Get
      End Property

      Public ReadOnly Property SubRefJoinFullColumn() As String
         Get
            Return m_sSubRefJoinFullColumn
         End Get
      End Property

      Public ReadOnly Property SubRefJoinTable() As String
         Get
            Return m_sSubRefJoinTable
         End Get
      End Property

      Public ReadOnly Property SubRefJoinColumn() As String
         Get
            Return m_sSubRefJoinColumn
         End Get
      End Property

      ''' <summary>
      ''' Zero means not yet numbered for the current query. ClearRefLinkNumbers sets this and
      ''' SubLinkNumber back to 0.
      ''' </summary>
      Public Property LinkNumber() As Integer
         Get
            Return m_lLinkNumber
         End Get
         Set(ByVal Value As Integer)
            m_lLinkNumber = Value
         End Set
      End Property

      Public Property SubLinkNumber() As Integer
         Get
            Return m_lSubLinkNumber
         End Get
         Set(ByVal Value As Integer)
            m_lSubLinkNumber = Value
         End Set
      End Property

      ''' <summary>
      ''' Examples: "dbo.TBL_CONTACT.NAME" and "TBL_CONTACT.NAME" both give "NAME", and "NAME" gives
      ''' itself. A three-part name not starting with "dbo", or a name with four or more parts,
      ''' gives an empty string.
      ''' </summary>
      Private Function GetColumnFromFullColumn(ByVal sFullColumn As String) As String

         If String.IsNullOrEmpty(sFullColumn) = True Then
            Return String.Empty
         End If

         'O/A Clause
         If sFullColumn.IndexOf("("c) > 0 Then
            ' A "(" after the first character marks an expression, which is returned whole as the
            ' column. A string starting with "(" is split on dots like a plain name.
            Return sFullColumn
         End If

         'SubArray
         Dim saSplitArray() As String = sFullColumn.Split(".")

         Select Case saSplitArray.Length
            Case 3
               If saSplitArray(0) = "dbo" Then
                  Return saSplitArray(2)
               End If
            Case 2
               Return saSplitArray(1)
            Case 1
               Return saSplitArray(0)
         End Select

         Return String.Empty

      End Function

      ''' <summary>
      ''' Only a dbo-qualified three-part name yields a table, for example "dbo.TBL_CONTACT.NAME"
      ''' gives "TBL_CONTACT". A two-part name, a single name, an expression and Nothing all give an
      ''' empty string, so RefTable can be empty while RefColumn is filled.
      ''' </summary>
      Private Function GetTableFromFullColumn(ByVal sFullColumn As String) As String

         ' Only Nothing is checked here, unlike the column helper. An empty string still gives an
         ' empty result, because splitting it yields a single part and falls to the Else branch.
         If sFullColumn Is Nothing Then
            Return String.Empty
         End If

         'O/A Clause
         If sFullColumn.IndexOf("("c) > 0 Then
            Return String.Empty
         End If

         'SubArray
         Dim saSplitArray() As String = sFullColumn.Split(".")

         If saSplitArray.Length = 3 Then
            If saSplitArray(0) = "dbo" Then
               Return saSplitArray(1)
            End If
         Else
            Return String.Empty
         End If

         Return String.Empty
      End Function
   End Class

#End Region


End Namespace
