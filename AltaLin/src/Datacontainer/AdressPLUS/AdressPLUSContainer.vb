' Wraps AdressPLUS tables as data containers that know their source, their selectable attributes
' and how to load rows into a table control. ContainerAddress, ContainerContact and
' ContainerKeyword differ only in the fields they force into the selection, their default table
' and colour scheme, and their tree icon. They share ContainerBase for the stored source and
' domain settings, the row import, the tree placement and the address lookup. Each constructor
' queries the source once to build the initial selection. Loading runs ReadDataInIZControl against
' that selection, and CreateAPLookup reads the loaded unique values back out of the control.
Imports AxTable

Namespace Datacontainer.AdressPLUS
    ''' <summary>
    ''' Container for the address domain; the only one of the three that adds a toolbar button.
    ''' </summary>
    <Serializable()> Public Class ContainerAddress
        Inherits ContainerBase
        Implements IDataContainer

        Public Sub New()

        End Sub

        Public Sub New(ByVal SourceName As String, ByVal SourceString As String, _
                       ByVal DataName As String, ByVal DataString As String, _
                       ByVal Domain As DomainTypes)
            MyBase.New(SourceName, SourceString, DataName, DataString, Domain)
            ' GetAllAttributes runs while m_SelectedAttributes is still Nothing, so its Contains
            ' step is skipped and the initial selection is just the main key plus the fixed fields
            ' named in its Select Case. Building a container therefore opens and closes a
            ' connection to the source.
            m_SelectedAttributes = GetAllAttributes.GetSelectedAttributes
            m_DefaultInfoZoomTable = InfoZoomTables.Top
            m_DefaultInfoZoomColorScheme = ColorSchemeTypes.SkyBlue
        End Sub

        ''' <summary>
        ''' Adds a single button, whose Tag carries this container's PUN so a click can be routed
        ''' back to the container that added it.
        ''' </summary>
        Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements IDataContainer.AddCommandButtons
            Dim cmdLookupAddresses As New ToolStripButton
            With cmdLookupAddresses
                .Image = ResAdressPLUSCmdImage.LookupAddresses
                .Name = ResAdressPLUSCmdName.LookupAddresses
                .Text = ResAdressPLUSCmdText.LookupAddresses
                .Enabled = True
                .Visible = True
                .Tag = PUN
                .ToolTipText = .Text
            End With
            CurrentToolbar.Items.Add(cmdLookupAddresses)
        End Sub

        Public Property CreationDate() As Date Implements IDataContainer.CreationDate
            Get
                Return m_CreationDate
            End Get
            Set(ByVal Value As Date)
                m_CreationDate = Value
            End Set
        End Property

        Public Property DataName() As String Implements IDataContainer.DataName
            Get
                Return m_sDataName
            End Get
            Set(ByVal Value As String)
                m_sDataName = Value
            End Set
        End Property

        Public Property DataString() As String Implements IDataContainer.DataString
            Get
                Return m_sDataString
            End Get
            Set(ByVal Value As String)
                m_sDataString = Value
            End Set
        End Property

        Public Property DefaultInfoZoomColorScheme() As ColorSchemeTypes Implements IDataContainer.DefaultInfoZoomColorScheme
            Get
                Return m_DefaultInfoZoomColorScheme
            End Get
            Set(ByVal Value As ColorSchemeTypes)
                m_DefaultInfoZoomColorScheme = Value
            End Set
        End Property

        Public Property DefaultInfoZoomTable() As InfoZoomTables Implements IDataContainer.DefaultInfoZoomTable
            Get
                Return m_DefaultInfoZoomTable
            End Get
            Set(ByVal Value As InfoZoomTables)
                m_DefaultInfoZoomTable = Value
            End Set
        End Property

        Public Property ExcelExporter() As ExcelExport.Manager Implements IDataContainer.ExcelExporter
            Get
                Return m_ExcelExporter
            End Get
            Set(ByVal Value As ExcelExport.Manager)
                m_ExcelExporter = Value
            End Set
        End Property

        ''' <summary>
        ''' Builds a fresh attribute list from the domain's field definitions, reading them over a
        ''' connection that is opened and closed on every call. Flags already set in
        ''' m_SelectedAttributes are carried into the new list.
        ''' </summary>
        Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes
            Dim CurrentDataSource As New DataSource(m_sSourceName, m_sSourceString, True)
            CurrentDataSource.Connect()
            Dim CurrentAttribute As Attribute
            Dim AllAttributes As New AttributeList
            ' With no fields in the domain the list comes back empty. Callers such as the
            ' constructor then get an empty selection, and ReadDataInIZControl reports that no
            ' attributes are selected.
            If CurrentDataSource.Domains(m_Domain).Fields.Count <> 0 Then
                Dim CurrentField As Field
                With CurrentDataSource.Domains(m_Domain)
                    For Each CurrentField In .Fields
                        ' Symbol and SymbolBitmap fields never become attributes, so they can
                        ' never be selected or queried.
                        If (CurrentField.DataType <> FieldDataType.Symbol) And (CurrentField.DataType <> FieldDataType.SymbolBitmap) Then
                            CurrentAttribute = New Attribute
                            With CurrentAttribute
                                .ID = CurrentField.ID
                                .Name = CurrentField.DisplayName
                                .Format = CurrentField.InfoZoomAttributeFormat
                                .Selected = False
                                .Locked = False
                                .IsUnique = False
                            End With
                            ' Select Case takes the first matching branch, so a field that is the
                            ' main table key is marked unique even if its name is also in the
                            ' fixed list. Matching is on the raw field Name, while the attribute
                            ' keeps DisplayName.
                            Select Case CurrentField.Name
                                Case CurrentDataSource.Domains(m_Domain).MainTableKey
                                    CurrentAttribute.Locked = True
                                    CurrentAttribute.Selected = True
                                    CurrentAttribute.IsUnique = True
                                ' These fields are forced into the selection and locked, and they
                                ' are not marked unique. Only the key field is unique, and that
                                ' flag is what CreateAPLookup searches for.
                                Case "COMPANY1", "LASTNAME0", "FIRSTNAME0"
                                    CurrentAttribute.Locked = True
                                    CurrentAttribute.Selected = True
                            End Select
                            ' A field selected earlier stays selected, for whichever attributes
                            ' AttributeList.Contains treats as equal. Fields that are not matched
                            ' and not fixed keep Selected = False.
                            If m_SelectedAttributes IsNot Nothing Then
                                If m_SelectedAttributes.Contains(CurrentAttribute) Then
                                    CurrentAttribute.Selected = True
                                End If
                            End If
                            AllAttributes.Add(CurrentAttribute)
                        End If
                    Next
                End With
            End If
            ' Disconnect runs only on the normal path. An exception above leaves this method with
            ' the connection open.
            CurrentDataSource.Disconnect()
            Return AllAttributes
        End Function

        ''' <summary>
        ''' Loading is shared by all three containers; the differences lie only in the attribute
        ''' selection built earlier.
        ''' </summary>
        <CLSCompliant(False)> Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements IDataContainer.LoadInIZ
            ReadDataInIZControl(IZ)
        End Sub

        Public Property PUN() As String Implements IDataContainer.PUN
            Get
                ' Source name formatted through the resource mask, then g_Separator, then the data
                ' name. AddContainerInTreeView splits this same string on g_Separator, so the two
                ' parts become the source node and the data node.
                Return String.Format(ResAdressPLUS.NodeTextMaskAdressPlus, m_sSourceName) & g_Separator & m_sDataName
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        Public Property SelectedAttributes() As AttributeList Implements IDataContainer.SelectedAttributes
            Get
                Return m_SelectedAttributes
            End Get
            Set(ByVal Value As AttributeList)
                m_SelectedAttributes = Value
            End Set
        End Property

        Public Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView) Implements IDataContainer.ShowInTreeView
            ' The level-1 icon must be set before AddContainerInTreeView, which reads it when it
            ' creates the data node.
            m_TreeViewIconLevel1 = IconTreeView.AP_Address
            AddContainerInTreeView(Tree, PUN)
        End Sub

        Public Property SourceName() As String Implements IDataContainer.SourceName
            Get
                Return m_sSourceName
            End Get
            Set(ByVal Value As String)
                m_sSourceName = Value
            End Set
        End Property

        Public Property SourceString() As String Implements IDataContainer.SourceString
            Get
                Return m_sSourceString
            End Get
            Set(ByVal Value As String)
                m_sSourceString = Value
            End Set
        End Property

        ''' <summary>
        ''' Lists and combo boxes that show this object display its PUN.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return PUN
        End Function

        <CLSCompliant(False)> Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements IDataContainer.GetInfoText
            ' No extra info text is produced for these containers.
            Return String.Empty
        End Function

        Public ReadOnly Property DataMainType() As MainType Implements IDataContainer.DataMainType
            Get
                ' All three container classes report the same main type, so callers that need to
                ' tell them apart must use the domain or the class itself.
                Return MainType.AdressPLUS
            End Get
        End Property


    End Class

    ''' <summary>
    ''' Holds the state the containers share and is marked Serializable, so every field below is
    ''' saved and restored with a container. Shared methods read these fields directly, so
    ''' subclasses must set them before calling the methods.
    ''' </summary>
    <Serializable()> Public MustInherit Class ContainerBase
        Protected m_sSourceName, m_sSourceString, _
                  m_sDataName, m_sDataString As String
        Protected m_Domain As DomainTypes
        Protected m_SelectedAttributes As AttributeList
        ''' <summary>
        ''' Stays at g_sZeroDate until ReadDataInIZControl gets past its read loop, which lets
        ''' callers tell a container that has never been loaded.
        ''' </summary>
        Protected m_CreationDate As Date = g_sZeroDate
        Protected m_TreeViewIconLevel0 As Integer = 0
        Protected m_TreeViewIconLevel1 As Integer = 0
        Protected m_DefaultInfoZoomTable As InfoZoomTables
        Protected m_DefaultInfoZoomColorScheme As ColorSchemeTypes
        ''' <summary>
        ''' Each container gets its own exporter instance at construction, and a restored container
        ''' gets whatever was serialized.
        ''' </summary>
        Protected m_ExcelExporter As New ExcelExport.Manager

        Public Sub New()

        End Sub

        Public Sub New(ByVal SourceName As String, ByVal SourceString As String, _
                       ByVal DataName As String, ByVal DataString As String, _
                       ByVal Domain As DomainTypes)
            m_sSourceName = SourceName
            m_sSourceString = SourceString
            m_sDataName = DataName
            m_sDataString = DataString
            m_Domain = Domain
        End Sub

        ''' <summary>
        ''' Public so that the project's meta file keeps it: a reopened container reads its own table.
        ''' </summary>
        Public Property Domain() As DomainTypes
            Get
                Return m_Domain
            End Get
            Set(ByVal Value As DomainTypes)
                m_Domain = Value
            End Set
        End Property

        ''' <summary>
        ''' Searches the control's table by index for the plain attribute whose ImportName equals
        ''' the attribute's IZID. Entries of other base types, and names that do not start with
        ''' g_IZAttributeIDPrefix, are skipped. Returns Nothing when no entry matches.
        ''' </summary>
        <CLSCompliant(False)> Protected Function GetIAttributeFromAttribute(ByVal CurrentAttribute As Attribute, ByVal CurrentIZ As AxAxTable.AxCtrl) As IAttribute
            Dim i As Integer
            Dim CurrentIAttribute As IAttribute
            For i = 0 To CurrentIZ.Table.GetAllAttributes.Count - 1
                If CurrentIZ.Table.GetAttributeAtIndex(i).BaseType = _
                AttributeBaseType.btAttribute Then
                    CurrentIAttribute = CType(CurrentIZ.Table.GetAttributeAtIndex(i), IAttribute)
                    ' IndexOf = 0 means the prefix sits at the very start of the name. A name that
                    ' merely contains the prefix further in is rejected.
                    If CurrentIAttribute.ImportName.IndexOf(g_IZAttributeIDPrefix) = 0 Then
                        If CurrentIAttribute.ImportName = CurrentAttribute.IZID Then
                            Return CurrentIAttribute
                        End If
                    End If
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Connects, queries the selected fields, and appends one record per row to the control's
        ''' table. Status text is shown throughout and the UI is pumped with DoEvents. An attribute
        ''' that fails on any row is deselected and unlocked for the rest of the load.
        ''' </summary>
        <CLSCompliant(False)> Protected Sub ReadDataInIZControl(ByRef IZ As AxAxTable.AxCtrl)

            'Folgendes dauert unglaublich lange, vor allem mit property promise Abfragen!
            If m_SelectedAttributes Is Nothing Then Return
            Dim CurrentDataSource As DataSource
            Dim DataReader As System.Data.OleDb.OleDbDataReader = Nothing
            Dim i As Integer
            Dim CurrentFieldList As FieldList
            Dim CurrentValue As String
            Dim CurrentAttribute As Attribute
            Dim CurrentField As Field
            Dim CurrentIAttribute As AxTable.IAttribute
            Dim CurrentIRecord As AxTable.IRecord
            Dim CurrentITable As AxTable.ITable = IZ.Table

            ' DoEvents lets the status text paint before the connection and query block the UI
            ' thread.
            IZ.Table.ShowStatusMessage(ResAdressPLUS.StatusQueryData)
            Application.DoEvents()

            ' The data source is created outside the Try, so the Finally block can always test its
            ' connection state.
            CurrentDataSource = New DataSource(m_sSourceName, m_sSourceString, True)
            Try
                CurrentDataSource.Connect()

                CurrentFieldList = New FieldList
                ' Only selected attributes are mapped to fields by ID. A missing field shows a
                ' message and is left out of the query, but its attribute stays selected.
                For Each CurrentAttribute In m_SelectedAttributes
                    If CurrentAttribute.Selected Then
                        CurrentField = CurrentDataSource.Domains(Me.m_Domain).Fields(CurrentAttribute.ID)
                        If CurrentField Is Nothing Then
                            MsgBox(String.Format(ResAdressPLUS.MessageCantFindFIeldInDatabase, CurrentAttribute.Name))
                        Else
                            CurrentFieldList.Add(CurrentField)
                        End If
                    End If
                Next

                ' When no field could be resolved, no query runs. The Finally block still
                ' refreshes the table and ends the job.
                If CurrentFieldList.Count = 0 Then
                    MsgBox(ResAdressPLUS.MessageNoAttributesSelected)
                Else

                    ' A Nothing reader counts as a failed query, while a reader without rows
                    ' counts as an empty result. Each case only sets a status message.
                    DataReader = CurrentDataSource.Domains(m_Domain).QueryFields(CurrentFieldList)

                    If DataReader Is Nothing Then
                        IZ.Table.ShowStatusMessage(ResAdressPLUS.StatusErrorCantQueryData)
                    ElseIf Not DataReader.HasRows Then
                        IZ.Table.ShowStatusMessage(ResAdressPLUS.StatusErrorNoData)
                    Else
                        IZ.Table.ShowStatusMessage(ResAdressPLUS.StatusReadingData)
                        Application.DoEvents()
                        i = 0

                        ' g_Job.Begin is paired with g_Job.End in the Finally block, which runs on
                        ' every exit from the Try, including the ones where Begin was never
                        ' reached.
                        With g_Job
                            .Begin()

                            While DataReader.Read
                                ' The record is added before any value is written, so a row whose
                                ' attributes all fail still leaves an empty record in the table.
                                CurrentIRecord = CurrentITable.GetAllRecords.AddNew()

SkipCurrentdataItem:
                                ' Values are matched by display name twice: once to find the table
                                ' attribute, and once as the reader column, so both must use the
                                ' same Name.
                                For Each CurrentAttribute In m_SelectedAttributes
                                    If CurrentAttribute.Selected Then
                                        Try
                                            ' If the table has no attribute of this name, the
                                            ' exception is swallowed and only this attribute is
                                            ' skipped for this row.
                                            CurrentIAttribute = CType(CurrentITable.GetAttributeAtName( _
                                            CurrentAttribute.Name, 1), AxTable.IAttribute)
                                        Catch exa As Exception
                                            'mainly to avoid the error message issued when the current
                                            ' attribute has been selected in the meantime!
                                            Continue For
                                        End Try

                                        ' An empty lookup table means the raw value is copied as
                                        ' text. Otherwise the value is translated through the
                                        ' lookup, as the comment below explains.
                                        If CurrentAttribute.ValueLookupTable.Count = 0 Then
                                            Try
                                                ' This is the usual case.
                                                CurrentIRecord.Value(CurrentIAttribute) = DataReader(CurrentAttribute.Name).ToString
                                            Catch ex As Exception
                                                MsgBox(String.Format(ResAdressPLUS.MessageErrorWhileVerifyingAttribute, CurrentAttribute.Name) & vbCrLf & _
                                                       ex.Message)
                                                ' Once an attribute fails it is unlocked,
                                                ' deselected, and its table attribute is allowed to
                                                ' be deleted. Later rows then skip it because
                                                ' Selected is False.
                                                CurrentIAttribute.AllowDelete = True
                                                CurrentAttribute.Locked = False
                                                CurrentAttribute.Selected = False
                                                ' Jumping back restarts the attribute loop for the
                                                ' same record. Attributes already written are
                                                ' written again, and the failed one is now skipped,
                                                ' so each failure costs one message and one rescan.
                                                GoTo SkipCurrentdataItem
                                            End Try

                                        Else
                                            ' Special handling for AttributeMenu.
                                            ' The raw database value is mapped through the attribute's
                                            ' lookup table. Any exception raised by the read or the
                                            ' lookup takes the same error path as a direct read.
                                            Try
                                                CurrentValue = CType(DataReader(CurrentAttribute.Name), String)
                                                CurrentIRecord.Value(CurrentIAttribute) = CurrentAttribute.ValueLookupTable.Item(CurrentValue)
                                            Catch ex As Exception
                                                MsgBox(String.Format(ResAdressPLUS.MessageErrorWhileVerifyingAttribute, CurrentAttribute.Name) & vbCrLf & _
                                                       ex.Message)
                                                CurrentIAttribute.AllowDelete = True
                                                CurrentAttribute.Locked = False
                                                CurrentAttribute.Selected = False
                                                GoTo SkipCurrentdataItem
                                            End Try

                                        End If
                                    End If
                                Next

                                ' Example: after rows 500, 1000, 1500 the status shows the count
                                ' and the UI is pumped. Between those rows nothing repaints.
                                i += 1
                                If i Mod 500 = 0 Then
                                    IZ.Table.ShowStatusMessage(ResAdressPLUS.StatusReadingData & " " & i.ToString)
                                    Application.DoEvents()
                                End If
                                ' Cancellation is checked only after a whole row is done. Leaving
                                ' the loop this way still closes the reader and stamps
                                ' m_CreationDate, so a cancelled load counts as loaded.
                                If g_Job.ShouldCancel Then Exit While
                            End While
                            DataReader.Close()

                            IZ.Table.ShowStatusMessage("")
                            m_CreationDate = Now
                        End With
                    End If
                End If

            Finally
                ' This covers exits through an exception, where the reader was never closed inside
                ' the loop.
                If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()

                If CurrentDataSource.IsConnected Then CurrentDataSource.Disconnect()

                Try
                    ' Refresh and Overview run on every path, so the table shows whatever records
                    ' were added before a failure or cancel.
                    CurrentITable.Refresh()
                    CurrentITable.Overview()
                Catch ex As Exception
                    'Don t show this Error, because it is most likely produced by the Custom-Widget!
                End Try
                g_Job.End()
            End Try

            CurrentITable = Nothing
        End Sub

        ''' <summary>
        ''' Adds this container to the tree under the first root node, one level per PUN part
        ''' separated by g_Separator. Existing nodes with matching text are reused, and each
        ''' ancestor is expanded. Tree.Nodes(0) must already exist.
        ''' </summary>
        Protected Sub AddContainerInTreeView(ByRef Tree As System.Windows.Forms.TreeView, ByVal PUN As String)
            Dim CurrentNode As TreeNode = Nothing
            Dim FoundNode As Boolean
            Dim i As Integer

            ' A source string containing sqloledb in any letter case gets the SQL icon. Every
            ' other source, whatever its provider, gets the Access icon.
            If m_sSourceString.ToLower.IndexOf("sqloledb") >= 0 Then
                m_TreeViewIconLevel0 = IconTreeView.AP_SQL
            Else
                m_TreeViewIconLevel0 = IconTreeView.AP_Access
            End If

            'Create NewNodes wenn necessary and expand parents
            Dim ParentNode As TreeNode = Tree.Nodes(0)
            Dim NodesString() As String = PUN.Split(g_Separator)

            For i = 0 To NodesString.Length - 1
                FoundNode = False

                ' The match is on exact, case-sensitive node text, and the first match wins. When
                ' a match is found, Exit For leaves CurrentNode on it, which the descent below
                ' relies on.
                For Each CurrentNode In ParentNode.Nodes()
                    If CurrentNode.Text = NodesString(i) Then
                        FoundNode = True
                        Exit For
                    End If
                Next

                If FoundNode = False Then
                    CurrentNode = ParentNode.Nodes.Add(NodesString(i))
                    ' Example: a PUN that splits into two parts gives a source node with the
                    ' level-0 icon and a data node with the level-1 icon. Any third part would get
                    ' a new node with no icon set here.
                    Select Case i
                        Case 0 'Source
                            CurrentNode.ImageIndex = m_TreeViewIconLevel0
                        Case 1 'Data
                            CurrentNode.ImageIndex = m_TreeViewIconLevel1
                        Case Else

                    End Select
                    CurrentNode.SelectedImageIndex = CurrentNode.ImageIndex
                End If
                ' The parent is expanded on each step, whether the child was found or just added,
                ' so the container's node ends up visible.
                ParentNode.Expand()
                ParentNode = CurrentNode
            Next
        End Sub


        ''' <summary>
        ''' Collects every value of the first unique attribute found in the control and passes them,
        ''' comma-joined, to AdressPLUSApplication's address lookup. Each early exit goes through
        ''' CleanUp, which disconnects and clears the status.
        ''' </summary>
        <CLSCompliant(False)> Public Sub CreateAPLookup(ByVal CurrentIZ As AxAxTable.AxCtrl)
            Dim LookupApplication As AdressPLUSApplication = Nothing
            Dim CurrentIAttribute As AxTable.IAttribute = Nothing

            ' Demo licences get an information message, and no values are collected.
            If g_Registrierung.License.Type = License.ApplicationType.Demo Then
                MsgBox(ResAltaLin.VersionMsgNoAPLookupInDemoMode, MsgBoxStyle.Information)
                GoTo CleanUp
            End If

            CurrentIZ.Table.ShowStatusMessage(String.Format(ResAdressPLUS.StatusCreatingLookup, m_sDataName))
            Application.DoEvents()

            ' First try to use unique attribute.
            For Each CurrentAttribute As Attribute In m_SelectedAttributes
                ' Only IsUnique attributes are tried, which GetAllAttributes sets just for the
                ' main table key. The first one present in the control is used.
                If CurrentAttribute.IsUnique Then
                    CurrentIAttribute = GetIAttributeFromAttribute(CurrentAttribute, CurrentIZ)
                    If CurrentIAttribute IsNot Nothing Then Exit For
                End If
            Next

            ' If no unique attribute is loaded in the control, the method ends without any
            ' message.
            If CurrentIAttribute Is Nothing Then
                GoTo CleanUp
            End If

            ' Get values.
            Dim CurrentIValueIterator As IAttrValueIterator = CurrentIAttribute.GetValues
            Dim sValue As String
            Dim sAddresses As String = String.Empty

            ' The count is read once and the loop calls MoveNext exactly that many times after
            ' Start. The iterator must therefore return at least Count values.
            Dim NumValues As Integer = CurrentIValueIterator.Count

            CurrentIValueIterator.Start()
            For i As Integer = 1 To NumValues

                sValue = CType(CurrentIValueIterator.MoveNext.Value, String)
                ' Example: values 12, 15 and 20 give "12,15,20". No comma comes first, and values
                ' are joined as they are, with no quoting.
                If sAddresses.Length = 0 Then
                    sAddresses += sValue
                Else
                    sAddresses = sAddresses & "," & sValue
                End If

                ' Progress is shown as done/total every 100 values, so a list of 250 values shows
                ' 100/250 and then 200/250.
                If i Mod 100 = 0 Then
                    CurrentIZ.Table.ShowStatusMessage(String.Format(ResAdressPLUS.StatusCreatingLookup, m_sDataName) & _
                                                      String.Format(" {0}/{1}", i.ToString, NumValues.ToString))
                    Application.DoEvents()
                End If
            Next
            CurrentIValueIterator = Nothing

            ' An attribute with no values leaves the string empty, and the external application is
            ' never created.
            If sAddresses.Length <> 0 Then
                ' Call AdressPLUS
                LookupApplication = New AdressPLUSApplication

                ' If the application is not installed, not running, or will not connect, the
                ' method ends without any message.
                If Not LookupApplication.IsInstalled Then GoTo CleanUp

                If Not LookupApplication.IsRunning Then GoTo CleanUp

                LookupApplication.Connect()

                If Not LookupApplication.IsConnected Then GoTo CleanUp

                Dim APDatabaseName As String = LookupApplication.DatabaseName

                ' An empty database name means the application has no database open. The user is
                ' told, and no lookup is made.
                If APDatabaseName.Length = 0 Then
                    MsgBox(ResAdressPLUS.MessageNoDatabaseOpen)
                Else
                    Application.DoEvents()
                    ' The open database matches when its name appears anywhere in the source
                    ' string, ignoring letter case. A match goes straight on, and any other
                    ' database needs the user's Yes.
                    If m_sSourceString.ToLower.IndexOf(APDatabaseName.ToLower) >= 0 Then
                    ElseIf MsgBox(String.Format(ResAdressPLUS.MessageDifferentDatabaseOpen, APDatabaseName) & vbCrLf & _
                                  ResAdressPLUS.MessageShouldTryToCreateLookup, _
                                  MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        GoTo CleanUp
                    End If

                    ' Only the address domain triggers a lookup. For the other domains the values
                    ' are gathered and then dropped.
                    Select Case m_Domain
                        Case DomainTypes.Address
                            LookupApplication.LookupAddresses(sAddresses)
                            LookupApplication.BringToFront()
                        Case Else

                    End Select
                End If
            End If

CleanUp:
            ' Disconnect is called only if a connection was made, since an early exit can leave
            ' LookupApplication as Nothing or unconnected.
            If LookupApplication IsNot Nothing Then
                If LookupApplication.IsConnected Then
                    LookupApplication.Disconnect()
                End If
            End If

            CurrentIZ.Table.ShowStatusMessage("")
            Application.DoEvents()
        End Sub
    End Class

    ''' <summary>
    ''' Container for the contact domain. It adds no toolbar buttons, and it forces a different set
    ''' of fixed fields into the selection.
    ''' </summary>
    <Serializable()> Public Class ContainerContact
        Inherits ContainerBase
        Implements IDataContainer

        Public Sub New()

        End Sub

        Public Sub New(ByVal SourceName As String, ByVal SourceString As String, _
                       ByVal DataName As String, ByVal DataString As String, _
                       ByVal Domain As DomainTypes)
            MyBase.New(SourceName, SourceString, DataName, DataString, Domain)
            ' As in the address container, this first GetAllAttributes call sees no earlier
            ' selection, so the key and the fixed contact fields are the initial selection.
            m_SelectedAttributes = GetAllAttributes.GetSelectedAttributes
            m_DefaultInfoZoomTable = InfoZoomTables.Bottom
            m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Butter
        End Sub

        ''' <summary>
        ''' Contacts add no buttons to the toolbar.
        ''' </summary>
        Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements IDataContainer.AddCommandButtons

        End Sub

        Public Property CreationDate() As Date Implements IDataContainer.CreationDate
            Get
                Return m_CreationDate
            End Get
            Set(ByVal Value As Date)
                m_CreationDate = Value
            End Set
        End Property

        Public Property DataName() As String Implements IDataContainer.DataName
            Get
                Return m_sDataName
            End Get
            Set(ByVal Value As String)
                m_sDataName = Value
            End Set
        End Property

        Public Property DataString() As String Implements IDataContainer.DataString
            Get
                Return m_sDataString
            End Get
            Set(ByVal Value As String)
                m_sDataString = Value
            End Set
        End Property

        Public Property DefaultInfoZoomColorScheme() As ColorSchemeTypes Implements IDataContainer.DefaultInfoZoomColorScheme
            Get
                Return m_DefaultInfoZoomColorScheme
            End Get
            Set(ByVal Value As ColorSchemeTypes)
                m_DefaultInfoZoomColorScheme = Value
            End Set
        End Property

        Public Property DefaultInfoZoomTable() As InfoZoomTables Implements IDataContainer.DefaultInfoZoomTable
            Get
                Return m_DefaultInfoZoomTable
            End Get
            Set(ByVal Value As InfoZoomTables)
                m_DefaultInfoZoomTable = Value
            End Set
        End Property

        Public Property ExcelExporter() As ExcelExport.Manager Implements IDataContainer.ExcelExporter
            Get
                Return m_ExcelExporter
            End Get
            Set(ByVal Value As ExcelExport.Manager)
                m_ExcelExporter = Value
            End Set
        End Property

        Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes
            Dim CurrentDataSource As New DataSource(m_sSourceName, m_sSourceString, True)
            CurrentDataSource.Connect()
            Dim CurrentAttribute As Attribute
            Dim AllAttributes As New AttributeList
            If CurrentDataSource.Domains(m_Domain).Fields.Count <> 0 Then
                Dim CurrentField As Field
                With CurrentDataSource.Domains(m_Domain)
                    For Each CurrentField In .Fields
                        If (CurrentField.DataType <> FieldDataType.Symbol) And (CurrentField.DataType <> FieldDataType.SymbolBitmap) Then
                            CurrentAttribute = New Attribute
                            With CurrentAttribute
                                .ID = CurrentField.ID
                                .Name = CurrentField.DisplayName
                                .Format = CurrentField.InfoZoomAttributeFormat
                                .Selected = False
                                .Locked = False
                                .IsUnique = False
                            End With
                            Select Case CurrentField.Name
                                Case CurrentDataSource.Domains(m_Domain).MainTableKey
                                    CurrentAttribute.Locked = True
                                    CurrentAttribute.Selected = True
                                    CurrentAttribute.IsUnique = True
                                ' These contact fields are always selected and locked but not
                                ' unique, so a lookup can only use the main key.
                                Case "SUPERID", "DATEMODIFIED", "ART", "NOTES0", "MODIFIEDBY"
                                    CurrentAttribute.Locked = True
                                    CurrentAttribute.Selected = True

                            End Select
                            If m_SelectedAttributes IsNot Nothing Then
                                If m_SelectedAttributes.Contains(CurrentAttribute) Then
                                    CurrentAttribute.Selected = True
                                End If
                            End If
                            AllAttributes.Add(CurrentAttribute)
                        End If
                    Next
                End With
            End If
            CurrentDataSource.Disconnect()
            Return AllAttributes
        End Function

        <CLSCompliant(False)> Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements IDataContainer.LoadInIZ
            ReadDataInIZControl(IZ)
        End Sub

        Public Property PUN() As String Implements IDataContainer.PUN
            Get
                Return String.Format(ResAdressPLUS.NodeTextMaskAdressPlus, m_sSourceName) & g_Separator & m_sDataName
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        Public Property SelectedAttributes() As AttributeList Implements IDataContainer.SelectedAttributes
            Get
                Return m_SelectedAttributes
            End Get
            Set(ByVal Value As AttributeList)
                m_SelectedAttributes = Value
            End Set
        End Property

        Public Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView) Implements IDataContainer.ShowInTreeView
            ' Contact data nodes get their own icon, while the source-level icon still comes from
            ' the source string check in the base class.
            m_TreeViewIconLevel1 = IconTreeView.AP_Contact
            AddContainerInTreeView(Tree, PUN)
        End Sub


        Public Property SourceName() As String Implements IDataContainer.SourceName
            Get
                Return m_sSourceName
            End Get
            Set(ByVal Value As String)
                m_sSourceName = Value
            End Set
        End Property

        Public Property SourceString() As String Implements IDataContainer.SourceString
            Get
                Return m_sSourceString
            End Get
            Set(ByVal Value As String)
                m_sSourceString = Value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return PUN
        End Function

        <CLSCompliant(False)> Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements IDataContainer.GetInfoText
            Return String.Empty
        End Function

        Public ReadOnly Property DataMainType() As MainType Implements IDataContainer.DataMainType
            Get
                Return MainType.AdressPLUS
            End Get
        End Property


    End Class

    ''' <summary>
    ''' Container for the keyword domain. It differs from the contact container only in its fixed
    ''' fields, colour scheme and tree icon.
    ''' </summary>
    <Serializable()> Public Class ContainerKeyword
        Inherits ContainerBase
        Implements IDataContainer

        Public Sub New()

        End Sub

        Public Sub New(ByVal SourceName As String, ByVal SourceString As String, _
                       ByVal DataName As String, ByVal DataString As String, _
                       ByVal Domain As DomainTypes)
            MyBase.New(SourceName, SourceString, DataName, DataString, Domain)
            ' The initial selection here is the key plus KEYWORD0 and SUPERID. The Contains step
            ' is skipped because no earlier selection exists yet.
            m_SelectedAttributes = GetAllAttributes.GetSelectedAttributes
            m_DefaultInfoZoomTable = InfoZoomTables.Bottom
            m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Chameleon
        End Sub

        ''' <summary>
        ''' Keywords add no buttons to the toolbar.
        ''' </summary>
        Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements IDataContainer.AddCommandButtons

        End Sub

        Public Property CreationDate() As Date Implements IDataContainer.CreationDate
            Get
                Return m_CreationDate
            End Get
            Set(ByVal Value As Date)
                m_CreationDate = Value
            End Set
        End Property

        Public Property DataName() As String Implements IDataContainer.DataName
            Get
                Return m_sDataName
            End Get
            Set(ByVal Value As String)
                m_sDataName = Value
            End Set
        End Property

        Public Property DataString() As String Implements IDataContainer.DataString
            Get
                Return m_sDataString
            End Get
            Set(ByVal Value As String)
                m_sDataString = Value
            End Set
        End Property

        Public Property DefaultInfoZoomColorScheme() As ColorSchemeTypes Implements IDataContainer.DefaultInfoZoomColorScheme
            Get
                Return m_DefaultInfoZoomColorScheme
            End Get
            Set(ByVal Value As ColorSchemeTypes)
                m_DefaultInfoZoomColorScheme = Value
            End Set
        End Property

        Public Property DefaultInfoZoomTable() As InfoZoomTables Implements IDataContainer.DefaultInfoZoomTable
            Get
                Return m_DefaultInfoZoomTable
            End Get
            Set(ByVal Value As InfoZoomTables)
                m_DefaultInfoZoomTable = Value
            End Set
        End Property

        Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes
            Dim CurrentDataSource As New DataSource(m_sSourceName, m_sSourceString, True)
            CurrentDataSource.Connect()
            Dim CurrentAttribute As Attribute
            Dim AllAttributes As New AttributeList
            If CurrentDataSource.Domains(m_Domain).Fields.Count <> 0 Then
                Dim CurrentField As Field
                With CurrentDataSource.Domains(m_Domain)
                    For Each CurrentField In .Fields
                        If (CurrentField.DataType <> FieldDataType.Symbol) And (CurrentField.DataType <> FieldDataType.SymbolBitmap) Then
                            CurrentAttribute = New Attribute
                            With CurrentAttribute
                                .ID = CurrentField.ID
                                .Name = CurrentField.DisplayName
                                .Format = CurrentField.InfoZoomAttributeFormat
                                .Selected = False
                                .Locked = False
                                .IsUnique = False
                            End With
                            Select Case CurrentField.Name
                                Case CurrentDataSource.Domains(m_Domain).MainTableKey
                                    CurrentAttribute.Locked = True
                                    CurrentAttribute.Selected = True
                                    CurrentAttribute.IsUnique = True
                                ' A matching field name that is also the main table key is handled
                                ' by the key branch above, so it is marked unique as well.
                                Case "KEYWORD0", "SUPERID"
                                    CurrentAttribute.Locked = True
                                    CurrentAttribute.Selected = True
                            End Select
                            If m_SelectedAttributes IsNot Nothing Then
                                If m_SelectedAttributes.Contains(CurrentAttribute) Then
                                    CurrentAttribute.Selected = True
                                End If
                            End If
                            AllAttributes.Add(CurrentAttribute)
                        End If
                    Next
                End With
            End If
            CurrentDataSource.Disconnect()
            Return AllAttributes
        End Function

        <CLSCompliant(False)> Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements IDataContainer.LoadInIZ
            ReadDataInIZControl(IZ)
        End Sub

        Public Property PUN() As String Implements IDataContainer.PUN
            Get
                Return String.Format(ResAdressPLUS.NodeTextMaskAdressPlus, m_sSourceName) & g_Separator & m_sDataName
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        Public Property SelectedAttributes() As AttributeList Implements IDataContainer.SelectedAttributes
            Get
                Return m_SelectedAttributes
            End Get
            Set(ByVal Value As AttributeList)
                m_SelectedAttributes = Value
            End Set
        End Property

        Public Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView) Implements IDataContainer.ShowInTreeView
            ' The icon is set before the tree insertion reads it.
            m_TreeViewIconLevel1 = IconTreeView.AP_Keyword
            AddContainerInTreeView(Tree, PUN)
        End Sub


        Public Property SourceName() As String Implements IDataContainer.SourceName
            Get
                Return m_sSourceName
            End Get
            Set(ByVal Value As String)
                m_sSourceName = Value
            End Set
        End Property

        Public Property SourceString() As String Implements IDataContainer.SourceString
            Get
                Return m_sSourceString
            End Get
            Set(ByVal Value As String)
                m_sSourceString = Value
            End Set
        End Property

        Public Property ExcelExporter() As ExcelExport.Manager Implements IDataContainer.ExcelExporter
            Get
                Return m_ExcelExporter
            End Get
            Set(ByVal Value As ExcelExport.Manager)
                m_ExcelExporter = Value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return PUN
        End Function

        <CLSCompliant(False)> Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements IDataContainer.GetInfoText
            Return String.Empty
        End Function

        Public ReadOnly Property DataMainType() As MainType Implements IDataContainer.DataMainType
            Get
                ' Keyword containers report the same main type as addresses and contacts.
                Return MainType.AdressPLUS
            End Get
        End Property


    End Class
End Namespace
