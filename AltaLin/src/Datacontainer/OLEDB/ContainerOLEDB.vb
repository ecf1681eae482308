Option Explicit On 

Imports System.Data.OleDb
Imports AdressPLUS
Imports AltaLin.Main
Imports AltaLin.ExcelExport
Imports AltaLin.Datacontainer

Namespace Datacontainer.OLEDB


#Region " ContainerOLEDB Class "
    ''' <summary>
    ''' Implementation of the OLE DB container
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ContainerOLEDB
        Implements IDataContainer


#Region " Class Data "

        Private m_DataSourceName As String    ' full name of the data container 
        Private m_ConnectionString As String ' source of the data container (e.g. file path)
        Private m_SQLQuery As String  ' the sql query string for this container 

        ' IDataContainer Data
        Protected m_CreationDate As Date = g_sZeroDate
        Protected m_DefaultInfoZoomTable As InfoZoomTables
        Protected m_DefaultInfoZoomColorScheme As ColorSchemeTypes
        Protected m_SelectedAttributes As AttributeList
        Protected m_ExcelExporter As New ExcelExport.Manager

        ' Richtext filter for Contacts
        Protected m_RichTextFilter As New RichTextBox

        ''' <summary>
        ''' Values longer than this many characters (9999) are replaced by a message containing
        ''' their length. A value of exactly 9999 characters is kept.
        ''' </summary>
        Private m_cMaxTextValueLength As Integer = 9999
        Private m_lCountValueToLong As Integer

#End Region ' Class Data

#Region " Class Construction "

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="DataSourceName">the name of the data container</param>
        ''' <param name="ConnectionString">the connection string of the db server</param>
        ''' <param name="SQLQuery">the sql query string for this container</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal DataSourceName As String, ByVal ConnectionString As String, ByVal SQLQuery As String)
            ' call default contructor
            Me.New()

            ' save values
            m_DataSourceName = DataSourceName
            m_ConnectionString = ConnectionString
            m_SQLQuery = SQLQuery

            ' init default data
            m_DefaultInfoZoomColorScheme = ColorSchemeTypes.BlueSteele
            m_DefaultInfoZoomTable = InfoZoomTables.Bottom

            ' get the selected attributes for this datacontainer
            m_SelectedAttributes = GetAllAttributes.GetSelectedAttributes()

        End Sub

#End Region ' Class Construction 

#Region " IDataContainer Interface "

        ''' <summary>
        ''' This container adds no toolbar buttons.
        ''' </summary>
        Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements AltaLin.Datacontainer.IDataContainer.AddCommandButtons

        End Sub

        Public Property CreationDate() As Date Implements AltaLin.Datacontainer.IDataContainer.CreationDate
            Get
                Return m_CreationDate
            End Get
            Set(ByVal value As Date)
                m_CreationDate = value
            End Set
        End Property

        Public Property DataName() As String Implements AltaLin.Datacontainer.IDataContainer.DataName
            Get
                ' DataName is fixed, and the setter ignores any value.
                Return "SQL-Query"
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property DataString() As String Implements AltaLin.Datacontainer.IDataContainer.DataString
            Get
                Return m_SQLQuery
            End Get
            Set(ByVal value As String)
                m_SQLQuery = value
            End Set
        End Property
        Public Property DefaultInfoZoomColorScheme() As AltaLin.Datacontainer.ColorSchemeTypes Implements AltaLin.Datacontainer.IDataContainer.DefaultInfoZoomColorScheme
            Get
                Return m_DefaultInfoZoomColorScheme
            End Get
            Set(ByVal value As AltaLin.Datacontainer.ColorSchemeTypes)
                m_DefaultInfoZoomColorScheme = value
            End Set
        End Property
        Public Property DefaultInfoZoomTable() As AltaLin.Datacontainer.InfoZoomTables Implements AltaLin.Datacontainer.IDataContainer.DefaultInfoZoomTable
            Get
                Return m_DefaultInfoZoomTable
            End Get
            Set(ByVal value As AltaLin.Datacontainer.InfoZoomTables)
                m_DefaultInfoZoomTable = value
            End Set
        End Property


        Public Property ExcelExporter() As ExcelExport.Manager Implements AltaLin.Datacontainer.IDataContainer.ExcelExporter
            Get
                Return m_ExcelExporter
            End Get
            Set(ByVal value As ExcelExport.Manager)
                m_ExcelExporter = value
            End Set
        End Property

        Public Property PUN() As String Implements AltaLin.Datacontainer.IDataContainer.PUN
            Get
                ' PUN also serves as the tree path in ShowInTreeView and as ToString.
                Return String.Format(ResOLEDB.NodeTextMaskOLEDB, m_DataSourceName)
            End Get
            Set(ByVal value As String)

            End Set
        End Property

        Public Property SelectedAttributes() As AttributeList Implements AltaLin.Datacontainer.IDataContainer.SelectedAttributes
            Get
                Return m_SelectedAttributes
            End Get
            Set(ByVal value As AttributeList)
                m_SelectedAttributes = value
            End Set
        End Property

        Public Property SourceName() As String Implements AltaLin.Datacontainer.IDataContainer.SourceName
            Get
                Return m_DataSourceName
            End Get
            Set(ByVal value As String)
                m_DataSourceName = value
            End Set
        End Property

        Public Property SourceString() As String Implements AltaLin.Datacontainer.IDataContainer.SourceString
            Get
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                m_ConnectionString = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return PUN
        End Function


#End Region ' IDataContainer Interface

#Region " IDataContainer Methods "

        ''' <summary>
        ''' returns the list of all attributes for the current container
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes

            Dim DataReader As IDataReader
            Dim iField As Integer
            Dim ds As DataSource
            Dim Attribute As Attribute

            Dim AttributeListGA As New AttributeList()

            ' init new data source
            ds = New DataSource(m_DataSourceName, m_ConnectionString, True)

            ' connect to the datasource
            ds.Connect()
            If ds.IsConnected = False Then
                GoTo Ende
            End If

            ' execute query for the data reader
            DataReader = ds.ExecuteSQLQuery(m_SQLQuery)
            If DataReader Is Nothing Then
                GoTo Ende
            End If
            If DataReader.FieldCount = 0 Then
                GoTo Ende
            End If

            ' cycle through all fields
            For iField = 0 To DataReader.FieldCount - 1
                ' create new attribute for this datacontainer
                Attribute = New Attribute()
                With Attribute
                    ' The column index is part of the ID, so two columns with the same name still
                    ' get distinct IDs. For example, a "Name" column at index 2 gives "Name",
                    ' g_Separator, "2".
                    .ID = String.Concat(DataReader.GetName(iField), g_Separator, iField.ToString)
                    .Name = DataReader.GetName(iField)
                    .Format = ds.GetInfoZoomFormatFromFieldType(DataReader.GetFieldType(iField))
                    .Locked = False
                    .Selected = True
                End With
                ' check if value should be set as preset value
                If m_SelectedAttributes IsNot Nothing AndAlso m_SelectedAttributes.Count > 0 Then
                    If m_SelectedAttributes.Contains(Attribute) Then
                        Attribute.Selected = True
                    Else
                        Attribute.Selected = False
                    End If
                End If

                ' add new attribute to the list
                AttributeListGA.Add(Attribute)
            Next


' Every early exit jumps here so Disconnect always runs. A failed connect, a failed query or a
' result without columns returns an empty list.
Ende:       ' disconnect from the datasource
            ds.Disconnect()

            ' return the attribute list
            Return AttributeListGA

        End Function

        ''' <summary>
        ''' Method loads all selected attributes into the specified info zoom table
        ''' </summary>
        ''' <param name="IZ">reference to the infozoom table where the attributes schema is defined and
        ''' the data should be loaded into</param>
        ''' <remarks>
        ''' - creates the datasource object
        ''' - creates the dataconnection
        ''' - executes the sql query for this LO
        ''' - reads in the data into the iz table
        ''' </remarks>
        <CLSCompliant(False)> _
        Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements IDataContainer.LoadInIZ

            ' check if attributeslist is initialised
            If m_SelectedAttributes Is Nothing Then
                ' Without selected attributes nothing is connected or queried.
                Exit Sub
            End If

            ' check if some attributes are selected
            If m_SelectedAttributes.Count = 0 Then
                Exit Sub
            End If

            Dim RecordDataValue As Object
            Dim RecordTextValue As String


#Region "Check or create attributes "
            ' variables used in creating and verifying the attributes
            Dim Attribute As Attribute
            Dim IZAttribute As AxTable.IAttribute
            Dim newname As String

            ' reference to the table object
            Dim IZTable As AxTable.ITable = IZ.Table

            ' update status
            IZ.Table.ShowStatusMessage(ResOLEDB.StatusQueryData)
            ' Lets the status message paint before the query blocks the UI thread.
            Application.DoEvents()

#End Region '  Check or create attributes 

#Region " Open data stream {- new using VB.Net code -} "

            ' variables used for data import 
            Dim DataReader As IDataReader
            Dim DataSource As DataSource
            Dim RecordTotalCount As Integer

            ' init data source object
            DataSource = New DataSource(m_DataSourceName, m_ConnectionString, True)
            ' connect to the data source
            DataSource.Connect()
            If DataSource.IsConnected = False Then
                ' Both early exits happen before g_Job.Begin, so no matching g_Job.End is needed.
                Exit Sub
            End If
            ' execute query for the data reader
            DataReader = DataSource.ExecuteSQLQuery(m_SQLQuery)
            If DataReader Is Nothing Then
                IZ.Table.ShowStatusMessage(ResOLEDB.StatusErrorCantQueryData)
                DataSource.Disconnect()
                Exit Sub
            End If

            ' table, containing the mapping of imported attributes and their field index (or -1, if not found)
            Dim htAttributes As New Hashtable

            '------------------
            ' check if all attributes can be found in the datasource
            For Each Attribute In m_SelectedAttributes
                If Attribute.Selected = False Then
                    Continue For
                End If
                ' The Do block repeats after the user picks a replacement field, so all checks run
                ' again with the new name. It ends only once the name is added to htAttributes or
                ' the attribute is deselected.
                Do
                    ' check if an izattribute with same id is already defined
                    If htAttributes.ContainsKey(Attribute.Name) Then
                        MsgBox(String.Format(ResOLEDB.MessageMultipleAttributesForOneACTField, Attribute.Name))
                        Exit Do
                    End If

                    ' get attribute index of attribute in IZTable
                    Dim fieldIndex As Integer
                    fieldIndex = GetIndexFromAttributeName(IZTable, Attribute.Name)
                    If fieldIndex < 0 Then
                        ' the attribute was not found in the table
                        MsgBox(String.Format(ResOLEDB.MessageCantFindSelctedAttributeInIZTable, Attribute.Name))
                        ' The deselection is stored in m_SelectedAttributes, so this attribute is
                        ' also left out of later loads.
                        Attribute.Selected = False
                        Attribute.Locked = False
                        Exit Do
                    End If

                    ' Only attributes reaching this Add are read in the record loop. Every other
                    ' path leaves them out of htAttributes.
                    If FieldInDatareader(DataReader, Attribute.Name) Then
                        htAttributes.Add(Attribute.Name, fieldIndex)
                        Exit Do
                    End If
                    ' ok, the field could not be found - we have to create this attribute now
                    ' get the attribute from the table
                    IZAttribute = CType(IZTable.GetAttributeAtIndex(fieldIndex), AxTable.IAttribute)
                    ' ask the user for another field, if he wants
                    newname = SelectFieldFromDatareader(Attribute.Name, _
                                                        IZAttribute.DataType.ToString(), _
                                                        DataReader, _
                                                        htAttributes)
                    'We need the ToString() here, because VS2005 behaves sometimes different 
                    'than .Net2.0: VS2005: Value types and Reference types are not the same value. This was different in VB6!
                    'At runtime it does not matter whether we compare the Object or its String-Representation.
                    'So we are compariung the String representation to support different compiler versions ;)
                    If newname = String.Empty Then
                        With IZAttribute
                            MsgBox(String.Format(ResOLEDB.MessageNoFieldForAttribute, Attribute.Name))
                            ' The table attribute without a source field is made deletable so the
                            ' user can remove it.
                            .AllowDelete = True
                            Attribute.Locked = False
                            Attribute.Selected = False
                        End With
                        ' none or cancel was pressed - ignore this attribute
                        Exit Do ' escape Do-Block (not the For-Loop)
                    End If

                    ' The ID is set to the bare field name here. GetAllAttributes builds IDs as
                    ' name, separator and column index instead.
                    Attribute.Name = newname
                    Attribute.ID = newname
                    Attribute.Selected = True
                    With IZAttribute
                        .Name = Attribute.Name
                        .ImportName = Attribute.IZID
                        ' A remapped attribute is protected from delete and rename in the table,
                        ' since its import name now ties it to the chosen field.
                        .AllowDelete = False
                        .AllowRename = False
                    End With
                Loop

            Next

#End Region '  Open data stream {- new using VB.Net code -}


#Region "read data into iz "
            ' update status
            IZ.Table.ShowStatusMessage(ResOLEDB.StatusReadingData)
            Application.DoEvents()

            ' local variable, used for message output
            RecordTotalCount = 0

            ' set job to a new begin
            g_Job.Begin()

            ' variable counting the found values to long
            m_lCountValueToLong = 0

            Try

                ' read in all values 
                While DataReader.Read
                    ' A record is added for each row before any value is set. A row whose attributes
                    ' all fail still leaves an empty record in the table.
                    Dim RecordIZ As AxTable.IRecord = IZTable.GetAllRecords().AddNew
                    Do
                        For Each Attribute In m_SelectedAttributes
                            If Attribute.Selected = False Then
                                Continue For
                            End If
                            If htAttributes.ContainsKey(Attribute.Name) = False Then
                                Continue For
                            End If

                            Try

                                ' If the stored index no longer yields an attribute, only this
                                ' attribute is skipped for this record.
                                IZAttribute = CType(IZTable.GetAttributeAtIndex(CType(htAttributes(Attribute.Name), Integer)), AxTable.IAttribute)
                            Catch exAttribute As Exception
                                ' the attribute could not be retrieved from the table, skip it
                                Continue For
                            End Try

                            ' first check if a value lookuptable was defined for the current attribute
                            If Attribute.ValueLookupTable.Count = 0 Then
                                ' no value lookuptable is available, therefore extract all values 
                                ' from the datacontainer
                                Try
                                    ' A database null becomes an empty string through DBNull.ToString.
                                    ' Rich text conversion and the length limit are applied before the
                                    ' value is stored.
                                    RecordIZ.Value(IZAttribute) = GetFilteredValue(Attribute.Name, DataReader(Attribute.Name).ToString())
                                Catch VerificationException As Exception
                                    MsgBox(String.Format(ResOLEDB.MessageErrorWhileVerifingAttribute, Attribute.Name) + vbCrLf + VerificationException.Message)
                                    With IZAttribute
                                        .AllowDelete = True
                                        Attribute.Locked = False
                                        Attribute.Selected = False
                                    End With
                                    ' Continue Do restarts the whole attribute loop for this same
                                    ' record. The failed attribute is now deselected, so it is
                                    ' skipped, and the attributes before it are written to RecordIZ
                                    ' again. Each restart deselects one more attribute, so the Do
                                    ' always ends.
                                    Continue Do
                                End Try
                                Continue For
                            End If

                            ' a lookuptable is available, therefore we use the value id of the current 
                            ' record to extract the value from the lookuptable
                            RecordDataValue = DataReader.Item(Attribute.Name)
                            ' The lookup table is indexed by the text form of the raw field value, not
                            ' by the value itself.
                            Try
                                RecordTextValue = CStr(RecordDataValue)
                                RecordIZ.Value(IZAttribute) = Attribute.ValueLookupTable.Item(RecordTextValue)
                            Catch VerificationException As Exception
                                MsgBox(String.Format(ResOLEDB.MessageErrorWhileVerifingAttribute, Attribute.Name) + vbCrLf + VerificationException.Message)
                                With IZAttribute
                                    .AllowDelete = True
                                    Attribute.Locked = False
                                    Attribute.Selected = False
                                End With
                                ' Same restart as in the branch without a lookup table: the record is
                                ' refilled without the attribute that just failed, and that attribute
                                ' stays deselected for the remaining rows.
                                Continue Do
                            End Try
                        Next ' cycle to next iz attribute

                        ' Reached only when the attribute loop finishes without a failure. It stops
                        ' the Do from filling the same record again.
                        Exit Do ' exit the do loop
                    Loop ' the do loop is only used to simulate a GOTO Statement


                    ' increment the counter
                    RecordTotalCount += 1

                    ' update the status message
                    If RecordTotalCount Mod 500 = 0 Then
                        IZ.Table.ShowStatusMessage(ResOLEDB.StatusReadingData + " " + RecordTotalCount.ToString)
                        Application.DoEvents()
                    End If

                    ' break out of the loof if the job want cancel
                    If g_Job.ShouldCancel Then
                        Exit While
                    End If

                End While

            Finally
                ' close the datareader
                DataReader.Close()
                ' disconnect from the datasource
                DataSource.Disconnect()
            End Try

            ' inform the user if some values where not read because thex where to long
            If m_lCountValueToLong > 0 Then
                MsgBox(String.Format(ResOLEDB.MessageXValuesToLong, m_lCountValueToLong, m_cMaxTextValueLength) + vbCrLf + _
                ResOLEDB.MessageSearchForAltaLinToFindThem, MsgBoxStyle.Exclamation)
            End If

            ' display that the reading is done
            IZ.Table.ShowStatusMessage(String.Empty)
#End Region '  {- Cycle through all records -}

            ' save current date and time for creation date
            m_CreationDate = Now

#Region " Update the iz table in order to show the new data"
            ' delete status text
            Try
                IZ.Table.ShowStatusMessage(String.Empty)

                ' refresh the table
                IZTable.Refresh()

                ' Use the original systems accelerators...
                IZTable.Overview()

            Catch

            End Try
#End Region ' Update the iz table in order to show the new data

            ' end new job for reading in the data container
            g_Job.End()

            ' set all used objects to null
            IZTable = Nothing
        End Sub

        ''' <summary>
        ''' Method inserts this container into the specified treeview
        ''' </summary>
        ''' <param name="Tree"></param>
        ''' <remarks></remarks>
        Public Sub ShowInTreeView(ByRef Tree As Windows.Forms.TreeView) Implements IDataContainer.ShowInTreeView
            Dim PUN_Array() As String
            Dim TreeNode As Windows.Forms.TreeNode = Nothing
            Dim FoundNode As Windows.Forms.TreeNode
            Dim Node As Windows.Forms.TreeNode
            Dim i As Integer
            Dim NodeFound As Boolean

            ' set the initial values for the node checking sequence
            FoundNode = Tree.Nodes(0)

            ' split the string into an array
            PUN_Array = PUN.Split(New Char() {g_Separator})

            ' iterate through all entries and check if that node already exists
            For i = 0 To PUN_Array.Length - 1
                ' initialize, that the current node was not yet found
                NodeFound = False
                ' iterate through the current nodes child nodes and check if already an entry with that name exist
                For Each Node In FoundNode.Nodes
                    ' TreeNode is overwritten by Add below when no child with the same text
                    ' exists.
                    TreeNode = Node
                    ' check if the current node already exists as a child node of the parent node
                    If Node.Text = PUN_Array(i) Then
                        ' the current node alraedy exists, assign that node to TreeNode
                        NodeFound = True
                        Exit For
                    End If
                Next
                ' if the node already exists, TreeNode should be set the the current node (treeNode)
                ' if the current node is no yet in the tree view, we have to add it and set TreeNode to the added node
                If NodeFound = False Then
                    ' add the current entry as a child node of the parent node
                    TreeNode = FoundNode.Nodes.Add(PUN_Array(i))

                    ' add a root node symbol for the added node
                    Select Case i
                        ' Only the first two levels get image 31. Deeper levels keep the default
                        ' image index.
                        Case 0
                            TreeNode.ImageIndex = IconTreeView.OLEDB
                        Case 1
                            TreeNode.ImageIndex = IconTreeView.OLEDB
                    End Select
                    ' The node shows the same image when selected.
                    TreeNode.SelectedImageIndex = TreeNode.ImageIndex
                End If

                ' expand the parent node ( in evey class that ahas unterclasses this should propably be done in the module level
                FoundNode.Expand()

                ' set the current node as the new parent node for the following entry
                FoundNode = TreeNode

            Next
        End Sub

        <CLSCompliant(False)> Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements IDataContainer.GetInfoText
            ' No info text is offered for this container.
            Return String.Empty
        End Function

        Public ReadOnly Property DataMainType() As MainType Implements AltaLin.Datacontainer.IDataContainer.DataMainType
            Get
                Return MainType.OLEDB
            End Get
        End Property

#End Region ' IDataContainer Methods

#Region " Container OLEDB Internal methods "

        ''' <summary>
        ''' Return the index of the infozoom attribute with the specified name 
        ''' </summary>
        ''' <param name="IZTable">the infozoom table to be searched in</param>
        ''' <param name="Name">the name of the attribute to find</param>
        ''' <returns>the index of the found attribute -1 if not found</returns>
        ''' <remarks></remarks>
        Private Function GetIndexFromAttributeName(ByVal IZTable As AxTable.ITable, ByVal Name As String) As Integer
            Dim IZAttributeBase As AxTable.IAttributeBase
            Dim IZAttribute As AxTable.IAttribute
            Dim i As Integer

            ' The first attribute that is a free-format field, has an import name starting with
            ' g_IZAttributeIDPrefix and matches the name case-insensitively wins.
            For i = 0 To IZTable.GetAllAttributes.Count - 1
                IZAttributeBase = IZTable.GetAttributeAtIndex(i)
                If IZAttributeBase.BaseType <> AxTable.AttributeBaseType.btAttribute Then
                    Continue For
                End If

                IZAttribute = CType(IZAttributeBase, AxTable.IAttribute)
                If IZAttribute.LeafType <> AxTable.AttributeLeafType.ltAttribute Then
                    Continue For
                End If

                ' IndexOf returning 0 means the import name starts with the prefix. Attributes
                ' without the prefix are ignored.
                If IZAttribute.ImportName.IndexOf(g_IZAttributeIDPrefix) <> 0 Then
                    Continue For
                End If

                If String.Compare(IZAttribute.Name, Name, True) <> 0 Then
                    Continue For
                End If

                Return i
            Next
            ' attribute was not found
            Return -1

        End Function ' Private Function GetIndexFromAttributeName(ByVal IZTable As AxTable.ITable, ByVal Name As String) As Integer

        Private Function FieldInDatareader(ByVal drData As IDataReader, ByVal FieldName As String) As Boolean
            Dim nCount As Integer
            For nCount = 0 To drData.FieldCount - 1
                ' check the field name
                If String.Compare(FieldName, drData.GetName(nCount), True) = 0 Then
                    Return True
                End If
            Next
            '# fall through
            Return False
        End Function ' FieldInDatareader


        ''' <summary>
        ''' Method asks the user to select an other field instead of the the attributeName field 
        ''' from the specFieldiedTableList, without the fields in Blacklist
        ''' </summary>
        ''' <param name="AttributeName">the name of the attribute, whose field was not found 
        ''' and needs to be replaced by an other field</param>
        ''' <param name="AttributeFormat">the original format of the attribute whose field was
        ''' not found and needs to be replaced</param>
        ''' <param name="drData">the datareader containing the data and field specifications</param>
        ''' <param name="BlackList">the list of all field names that should not be considered</param>
        ''' <returns>a string containing the name of the new field 
        ''' used for the attribute OR an empty string if no new field should be used or
        ''' no new field exists</returns>
        ''' <remarks></remarks>
        Private Function SelectFieldFromDatareader(ByVal AttributeName As String, _
                                                ByVal AttributeFormat As String, _
                                                ByVal drData As IDataReader, _
                                                ByVal BlackList As Hashtable) As String
            Using f As New FormSelectFieldForAttribute(drData, AttributeName, AttributeFormat, BlackList)

                ' check if some field are available
                If f.lstFields.Items.Count = 0 Then
                    Return String.Empty
                End If

                ' ask user for new field to be used
                Call f.ShowDialog()

                ' Cancel and "no field" both give an empty string, which the caller treats as dropping
                ' the attribute.
                If f.DialogResult = DialogResult.Cancel Then
                    Return String.Empty
                End If

                Return f.SelectedField
            End Using
        End Function

        ''' <summary>
        ''' Returns a filtered value out of the passed value
        ''' 
        ''' This function should be used to eventually filter strings from the container.
        ''' This is especially necessary if the Richtext is coming from the container.
        ''' </summary>
        ''' <param name="AttributeName"></param>
        ''' <param name="Value"></param>
        ''' <returns>Filtered Value</returns>
        ''' <remarks>Richtext Filter for ACT only!</remarks>
        Private Function GetFilteredValue(ByVal AttributeName As String, ByVal Value As String) As String
            Dim sFilteredValue As String = String.Empty
            sFilteredValue = Value
            ' Richtextfilter (ACT Only!)
            If AttributeName.ToLower.IndexOf("rtf_") = 0 Or AttributeName.ToLower.IndexOf("rtf2text_") = 0 Then
                sFilteredValue = RichtextToAscii(sFilteredValue)
            End If

            ' truncate to long values
            If sFilteredValue.Length > m_cMaxTextValueLength Then
                ' increase counter, so the user can be informed about the number of values
                m_lCountValueToLong += 1
                ' value is to long
                sFilteredValue = String.Format(ResOLEDB.MessageAltaLinValueToLongX, sFilteredValue.Length)
            End If

            Return sFilteredValue
        End Function

        Private Function RichtextToAscii(ByVal sText As String) As String
            If sText = String.Empty Then
                Return String.Empty
            End If
            ' Strings of seven characters or fewer are returned unchanged. This also keeps
            ' Substring(0, 7) in range.
            If sText.Length <= 7 Then
                Return sText
            End If

            ' Only text starting with the rich text header, compared case-insensitively, is
            ' converted. Anything else passes through untouched.
            If String.Compare((sText.Substring(0, 7)), "{\rtf1\", True) = 0 Then
                ' One hidden RichTextBox is reused for all conversions. It is recreated only if
                ' the field was cleared.
                If m_RichTextFilter Is Nothing Then
                    m_RichTextFilter = New RichTextBox
                End If
                m_RichTextFilter.Rtf = sText
                ' The RichTextBox returns line feeds only, which are widened to CR LF here.
                Return m_RichTextFilter.Text.Replace(vbLf, vbCrLf)
            Else
                Return sText
            End If

        End Function

#End Region ' Container OLEDB Internal method

    End Class
#End Region ' Class ContainerOLEDB


#Region " Class DataLinkDialog "
    Public Class DataLinkDialog
        ''' <summary>
        ''' Method allows the user to create a new connectionstring
        ''' </summary>
        ''' <param name="Handle">the handle of the form who should be the parent of the 
        ''' connection string dialog</param>
        ''' <returns>new connectionstring</returns> <remarks></remarks>
        Public Function GetNewConnectionString(ByVal Handle As Integer) As String
            Dim objDataLink As Object = Nothing
            Dim objADOConnection As Object = Nothing

            Try
                ' The OLE DB Data Link object shows the system dialog for building connection
                ' strings.
                objDataLink = CreateObject("DataLinks")
                ' Makes the dialog owned by the given window.
                objDataLink.hWnd = Handle

                objADOConnection = objDataLink.PromptNew
                ' A cancelled dialog gives no connection object and an empty result.
                If objADOConnection Is Nothing Then
                    Return ""
                End If

                ' The string is read before Finally releases the COM object.
                Return CStr(objADOConnection.ConnectionString)
            Catch objException As Exception
                MsgBox(objException.Message)
                ' Errors and cancel both return an empty string, so callers cannot tell them
                ' apart.
                Return ""
            Finally
                If objADOConnection IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(objADOConnection) Then
                    ' Releases the COM objects at once instead of waiting for garbage collection.
                    Runtime.InteropServices.Marshal.ReleaseComObject(objADOConnection)
                    objADOConnection = Nothing
                End If

                If objDataLink IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(objDataLink) Then
                    Runtime.InteropServices.Marshal.ReleaseComObject(objDataLink)
                    objDataLink = Nothing
                End If

            End Try

        End Function

        ''' <summary>
        ''' Method allows the user to edit an exsiting connection string
        ''' </summary>
        ''' <param name="sConnection">an existing connectionstring</param>
        ''' <param name="Handle">the handle of the current form</param>
        ''' <returns>new connectionstring</returns>
        ''' <remarks></remarks>
        Public Function EditConnectionString(ByVal sConnection As String, ByVal Handle As Integer) As String
            Dim objDataLink As Object = Nothing
            Dim objADOConnection As Object = Nothing

            Try
                objDataLink = CreateObject("DataLinks")
                objDataLink.hWnd = Handle

                ' PromptEdit needs an ADO connection preloaded with the existing string. It
                ' changes that string in place.
                objADOConnection = CreateObject("ADODB.Connection")
                objADOConnection.ConnectionString = sConnection

                ' True means the user confirmed the dialog. Any other result returns an empty
                ' string.
                If objDataLink.PromptEdit(objADOConnection) = True Then
                    Return CStr(objADOConnection.ConnectionString)
                Else
                    Return ""
                End If
            Catch objException As Exception
                MsgBox(objException.Message)
                ' Errors return an empty string, the same as a cancelled edit.
                Return ""
            Finally
                If objADOConnection IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(objADOConnection) Then
                    Runtime.InteropServices.Marshal.ReleaseComObject(objADOConnection)
                    objADOConnection = Nothing
                End If

                If objDataLink IsNot Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(objDataLink) Then
                    Runtime.InteropServices.Marshal.ReleaseComObject(objDataLink)
                    objDataLink = Nothing
                End If

            End Try


        End Function
    End Class
#End Region ' Class DataLinkDialog

End Namespace ' namespace ms control main
