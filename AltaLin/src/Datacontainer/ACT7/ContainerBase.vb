' Serves as the abstract base for data containers bound to one ACT domain of a database on a
' server. It holds the server and database names, the domain, the user's attribute list and the
' tree-view icon settings. ReadACTDataInIZControl fills the table of an AxCtrl in two passes. The
' first pass matches each selected Attribute to a table column and to a field of the domain. The
' second runs one query over those fields and copies each row into a new record, converting dates,
' memo text, base64 values and lookup values on the way. The public methods go the other way: they
' collect the distinct GUIDs of the container's main entities from the table and hand them to a
' running ACT application to build a lookup list, or to ACTFrameworker to set accessors or delete
' activities. Each of these is gated by the license type, and the frameworker paths also by an
' administrator check.
Imports Excel = Microsoft.Office.Interop.Excel
Imports AxAxTable
Imports AxTable
Imports DalraRel.ACTRemote.Remote

Imports AltaLin.Datacontainer.ACT7.ACTFramework
Imports AltaLin.My.Resources


Namespace Datacontainer.ACT7

    ''' <summary>
    ''' Base class for all containers base on an ACT! domain
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    <Serializable()> _
    Public MustInherit Class ContainerBase

#Region "--- member ---"

        ''' <summary>
        ''' Database and server names used by every connection made here. CreateACTLookup also
        ''' compares them with the database and server of the running ACT application before it
        ''' builds a list.
        ''' </summary>
        Protected m_sDatabase As String
        Protected m_sServer As String

        ''' <summary>
        ''' Domain of the container. It selects the field set that is queried and the name of the
        ''' main key column. For the accessor variants it also decides which entity list
        ''' EditAccessors and CreateACTLookup act on.
        ''' </summary>
        Protected m_ACTDomain As ACTDomainTypes
        ''' <summary>
        ''' Optional pre-opened database passed to the four-argument constructor.
        ''' GetACTDatabaseObject hands it out once and then clears it, so every later read builds a
        ''' fresh ACTDatabase from the stored names.
        ''' </summary>
        Protected m_ACTDatabase As ACTDatabase

        ''' <summary>
        ''' Attribute list iterated by every read, key lookup and GUID collection here, so it must
        ''' be set before those methods run. ReadACTDataInIZControl may deselect, unlock, rename or
        ''' re-key its entries while matching them with the table and the domain's fields.
        ''' </summary>
        Protected m_SelectedAttributes As AttributeList

        ''' <summary>
        ''' Starts at the zero date defined in ModMain and is set to the current time at the end of
        ''' each data read.
        ''' </summary>
        Protected m_CreationDate As Date = CDate(ModMain.g_sZeroDate)
        ''' <summary>
        ''' Image indexes given to new tree nodes at path depth 0, 1 and 2 by
        ''' AddACTContainerInTreeView. Nodes deeper than that get no image index set here.
        ''' </summary>
        Protected m_TreeViewIconLevel0 As Integer = IconTreeView.ACT7
        Protected m_TreeViewIconLevel1 As Integer = 0
        Protected m_TreeViewIconLevel2 As Integer = 0

        Protected m_DefaultInfoZoomTable As InfoZoomTables

        Protected m_DefaultInfoZoomColorScheme As ColorSchemeTypes
        Protected m_MainKeyFieldName As String

        'Integrating Microsoft Excel for export fetures
        <NonSerialized()> Protected m_ExcelExporter As New ExcelExport.Manager

        ''' <summary>
        ''' A rich text box to convert values from rich text format to simple text.
        ''' </summary>
        <NonSerialized()> Protected m_RichTextFilter As New RichTextBox

        ''' <summary>
        ''' Counts memo values longer than 9999 characters that were replaced by a notice during the
        ''' current read. It is reset when a read starts and reported in one warning when the read
        ''' ends.
        ''' </summary>
        Private m_lCountValueToLong As Integer

#End Region

        ''' <summary>
        ''' No database is preset, so the first read will build one from the server and database
        ''' names.
        ''' </summary>
        Public Sub New()
            m_ACTDatabase = Nothing
        End Sub

        ''' <summary>
        ''' Only stores the names and the domain; no connection is made until a method needs one.
        ''' </summary>
        Public Sub New(ByVal Server As String, ByVal Database As String, ByVal ACTDomain As ACTDomainTypes)
            Me.New()

            m_sServer = Server
            m_sDatabase = Database
            m_ACTDomain = ACTDomain

        End Sub

        ''' <summary>
        ''' The database given here is reused by the next data read only; see GetACTDatabaseObject.
        ''' </summary>
        Public Sub New(ByVal Server As String, ByVal Database As String, ByVal ACTDomain As ACTDomainTypes, ByVal ACTDB As ACTDatabase)
            Me.New(Server, Database, ACTDomain)

            m_ACTDatabase = ACTDB

        End Sub

        ''' <summary>
        ''' Changing the domain after construction changes the fields, the key column and the entity
        ''' list type used by every later call.
        ''' </summary>
        Public Property ACTDomain() As ACTDomainTypes
            Get
                Return m_ACTDomain
            End Get
            Set(ByVal Value As ACTDomainTypes)
                m_ACTDomain = Value
            End Set
        End Property

        ''' <summary>
        ''' Edits accessors.
        ''' </summary>
        ''' <returns>
        '''	<c>true</c> if any values has been changed, otherwise <c>false</c>.
        ''' </returns>
        ''' <remarks>
        ''' </remarks>
        <CLSCompliant(False)> _
        Public Function EditAccessors(ByVal CurrentIZ As AxCtrl) As Boolean

            Dim Framework As ACTFrameworker = Nothing
            Dim Status As FormACTFrameworkerStatus = Nothing
            Dim bReturnValue As Boolean = False

            ' The status form is shown modelessly first, so the frameworker can write to its
            ' protocol text box and progress panel while it works.
            Status = New FormACTFrameworkerStatus
            Status.Show()
            Status.Running = True

            Framework = New ACTFrameworker(Status.txbProtocol, Status.plStatus)
            Status.ACTFrameworker = Framework

            ' Connects with the configured default user name and an empty password. If the
            ' connection fails, control jumps to the cleanup, which still shows the status dialog
            ' with the protocol and then returns False.
            Framework.Connect(Me.m_sServer, Me.m_sDatabase, g_Configuration.ACT.DefaultUserName, String.Empty, True)
            If Not Framework.IsConnected Then
                GoTo CloseStatus
            End If

            ' Keys come from the column of the container's main entity. A missing column or an
            ' empty result means there is nothing to change, and the method returns False.
            Dim KeyArray() As System.Guid = GetGUIDsFromMainEntities(CurrentIZ)

            If KeyArray Is Nothing OrElse KeyArray.Length = 0 Then
                GoTo CloseStatus
            End If

            ' Only ACT administrators may set accessors. Any other user gets a protocol line, and
            ' the method returns False.
            If Not Framework.IsAdministrator Then
                Framework.PrintProtocol(ResACTContainer.ProtocolOnlyAdminsCanSetAccessors)
                GoTo CloseStatus
            End If

            ' A demo license runs the frameworker in test mode; every other license type clears
            ' test mode.
            If g_Registrierung.License.Type = license.ApplicationType.Demo Then
                Framework.TestMode = True
            Else
                Framework.TestMode = False
            End If

            ' Only the four accessor domains reach SetAccessors. A plain domain falls to Case Else
            ' and returns False, after the connection and the status form were already opened.
            Select Case m_ACTDomain

                Case ACTDomainTypes.ContactAccessor
                    Framework.SetAccessors(ACTFrameworker.DataDomain.Contact, KeyArray)
                    bReturnValue = True

                Case ACTDomainTypes.CompanyAccessor
                    Framework.SetAccessors(ACTFrameworker.DataDomain.Company, KeyArray)
                    bReturnValue = True

                Case ACTDomainTypes.GroupAccessor
                    Framework.SetAccessors(ACTFrameworker.DataDomain.Group, KeyArray)
                    bReturnValue = True

                Case ACTDomainTypes.OpportunityAllAccessor
                    Framework.SetAccessors(ACTFrameworker.DataDomain.Opportunity, KeyArray)
                    bReturnValue = True

                Case Else
                    bReturnValue = False

            End Select

' Every path after the status form is created ends here. The form is hidden and then reopened
' modally so the user can read the protocol. The frameworker disconnects only after that dialog is
' closed.
CloseStatus:
            If Not Status Is Nothing Then
                Status.Running = False
                Status.Hide()

                Framework.PrintStatus(String.Empty)

                'message about ram size
                Status.ShowDialog()

                Framework.Disconnect()
            End If

            ' True means SetAccessors was called for an accessor domain, not that any accessor
            ' actually changed.
            Return bReturnValue
        End Function

        ''' <summary>
        ''' Create the lookup table in the ACT application for the container
        ''' </summary>
        ''' <param name="CurrentIZ">IZe(!) - Control that holds the key values</param>
        ''' <remarks>
        ''' </remarks>
        <CLSCompliant(False)> _
        Public Sub CreateACTLookup(ByVal CurrentIZ As AxCtrl)

            'update status
            Select Case g_Registrierung.License.Type
                ' Demo and viewer licenses get a notice naming the basic edition and stop before
                ' any table work. The status line is still cleared on the way out.
                Case license.ApplicationType.Demo
                    MsgBox(ResAltaLin.VersionMsgNoACTLookupInDemoMode & vbCrLf & _
                    String.Format(ResAltaLin.VersionRestriction, license.ApplicationType.AltaLin_Basic.ToString), _
                    MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)

                    GoTo ClearStatus

                Case license.ApplicationType.AltaLin_Viewer
                    MsgBox(String.Format(ResAltaLin.VersionRestriction, license.ApplicationType.AltaLin_Basic.ToString), _
                    MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)

                    GoTo ClearStatus
            End Select

            ' DoEvents after each status message lets the table repaint before the next long step
            ' runs on the UI thread.
            CurrentIZ.Table.ShowStatusMessage(String.Format(ResACTContainer.StatusCreatingACTLookup, String.Empty))
            System.Windows.Forms.Application.DoEvents()

            ' An empty or missing key set ends the method before any connection to the ACT
            ' application is made.
            Dim KeyArray() As System.Guid = GetGUIDsFromMainEntities(CurrentIZ)

            If KeyArray Is Nothing OrElse KeyArray.Length = 0 Then
                GoTo ClearStatus
            End If

            ' ACTApplication connects to the running ACT program. A connection error is only shown
            ' to the user. If there is neither an error nor a connection, nothing further happens.
            Dim appACT As New ACTApplication()

            CurrentIZ.Table.ShowStatusMessage(String.Format(ResACTContainer.StatusCreatingACTLookup, "ACTRemote..."))
            System.Windows.Forms.Application.DoEvents()

            appACT.Connect()
            If (appACT.HasAnError) Then
                ' there is an error 
                MsgBox(appACT.ErrorMessage, MsgBoxStyle.Exclamation)
            ElseIf (appACT.IsConnected()) Then
                ' A list can only be built in a database that is open in the running program.
                ' Otherwise the user is told so, and any error reported while checking is shown as
                ' well.
                If Not appACT.IsDatabaseOpen Then
                    MsgBox(ResACTContainer.MessageNoDatabaseOpen, MsgBoxStyle.OkOnly)
                    If (appACT.HasAnError) Then
                        'there is an error
                        MsgBox(appACT.ErrorMessage, MsgBoxStyle.Exclamation)
                    End If

                    GoTo ClearStatus
                End If

                ' The comparison ignores case and treats a leading "localhost\" as this machine's
                ' name. So "LocalHost\ACT7" and "PC1\act7" match on a machine named PC1. The
                ' database names must also match, case-insensitively. On a mismatch the user can
                ' still choose to build the list in the open database.
                If String.Compare(m_sDatabase, appACT.Database, True) <> 0 _
                Or String.Compare(m_sServer.ToLower.Replace("localhost\", System.Environment.MachineName & "\"), _
                                   appACT.Server.ToLower.Replace("localhost\", System.Environment.MachineName & "\"), _
                                   True) <> 0 Then

                    If MsgBox(String.Format(ResACTContainer.MessageDatabaseServerMismatch, _
                       Me.m_sDatabase, Me.m_sServer, appACT.Database, appACT.Server) & vbCrLf & _
                       ResACTContainer.MessageShouldTryToCreateACTLookup, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then

                        GoTo ClearStatus
                    End If

                End If

                ' The plain and the accessor variant of a domain build the same list type from the
                ' key GUIDs. Any other domain builds no list.
                Select Case Me.m_ACTDomain
                    Case ACTDomainTypes.Contact, ACTDomainTypes.ContactAccessor
                        appACT.CreateContactList(KeyArray)

                    Case ACTDomainTypes.Company, ACTDomainTypes.CompanyAccessor
                        appACT.CreateCompanyList(KeyArray)

                    Case ACTDomainTypes.Group, ACTDomainTypes.GroupAccessor
                        appACT.CreateGroupList(KeyArray)

                    Case ACTDomainTypes.OpportunityAll, ACTDomainTypes.OpportunityAllAccessor
                        appACT.CreateOpportunityList(KeyArray)
                End Select

                If appACT.HasAnError Then
                    'there is an error
                    MsgBox(appACT.ErrorMessage, MsgBoxStyle.Exclamation)
                End If

            End If

' Every exit after the license check, including early ones, clears the status line here.
ClearStatus:
            CurrentIZ.Table.ShowStatusMessage(String.Empty)
            System.Windows.Forms.Application.DoEvents()

        End Sub

        ''' <summary>
        ''' Delete the activities records related to the container in the ACT! database
        ''' </summary>
        ''' <returns>
        '''		<c>true</c> if any values has been changed, otherwise <c>false</c>.
        ''' </returns>
        ''' <param name="CurrentIZ">IZe(!) - Control that holds the key values</param>
        ''' <remarks>
        ''' </remarks>
        <CLSCompliant(False)> _
        Public Function DeleteActivities(ByVal CurrentIZ As AxCtrl) As Boolean
            Dim Framework As ACTFrameworker = Nothing
            Dim Status As FormACTFrameworkerStatus = Nothing
            Dim bReturnValue As Boolean = False

            Dim iAll As Integer
            Dim iActual As Integer
            ' The key column is the first attribute marked unique that maps to a table column.
            ' Without such a column the method returns False silently.
            Dim KeyAttribute As IAttribute = GetKeyIAttribute(CurrentIZ)

            Dim Records As IRecordIterator
            Dim Record As IRecord
            Dim listActivities As New List(Of System.Guid)
            Dim PrimaryKeyGuid As System.Guid

            ' Viewer and basic licenses may not delete activities; the message names the
            ' professional edition.
            Select Case g_Registrierung.License.Type
                Case license.ApplicationType.AltaLin_Viewer, license.ApplicationType.AltaLin_Basic
                    MsgBox(String.Format(ResAltaLin.VersionRestriction, license.ApplicationType.AltaLin_Professional.ToString), _
                    MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)

                    Exit Function

                Case Else

            End Select

            If CObj(KeyAttribute) Is Nothing Then
                Exit Function
            End If

            ' Only the table's qualified records are read. An empty set returns False before any
            ' prompt.
            Records = CurrentIZ.Table.GetQualifiedRecords
            iAll = Records.Count
            If iAll = 0 Then
                Exit Function
            End If

            Records.Start()
            ' Each record's key value is parsed as a GUID and added once, so records with keys A,
            ' A and B yield two GUIDs. A value that is not a valid GUID, an empty one included,
            ' stops the whole method with a message, and nothing is deleted.
            For iActual = 0 To iAll - 1
                Record = Records.MoveNext

                Try
                    PrimaryKeyGuid = New System.Guid(CStr(Record.Value(KeyAttribute)))
                    If Not listActivities.Contains(PrimaryKeyGuid) Then
                        listActivities.Add(PrimaryKeyGuid)
                    End If
                Catch ex As Exception
                    MsgBox(ResACTContainer.MessageErrorCollectingGUIDs & vbCrLf & ex.Message)
                    Exit Function
                End Try

                ' Records 0, 100, 200 and so on update the status line. They also force a garbage
                ' collection, wait for finalizers and pause 100 ms.
                If iActual Mod 100 = 0 Then
                    CurrentIZ.Table.ShowStatusMessage(ResACTContainer.StatusCollectingGUIDs & String.Format(" ({0}/{1})", iActual, iAll))
                    System.Windows.Forms.Application.DoEvents()

                    'DEBUG-Code für Verdacht auf Speicher- und System-Leak
                    System.GC.Collect()
                    System.Threading.Thread.Sleep(100)
                    System.GC.WaitForPendingFinalizers()
                End If

            Next

            CurrentIZ.Table.ShowStatusMessage(String.Empty)

            ' The count in the prompt is the number of distinct GUIDs. Answering No leaves the
            ' database untouched and returns False.
            If MsgBox(String.Format(ResACTContainer.MessageShouldDeleteActivities, listActivities.Count) & vbCrLf & _
            ResACTContainer.MessageCantUndoProcedure & vbCrLf & _
            ResACTContainer.MessageMakeABackupFirst, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                Exit Function
            End If

            Status = New FormACTFrameworkerStatus
            Status.Show()
            Status.Running = True

            Framework = New ACTFrameworker(Status.txbProtocol, Status.plStatus)
            Status.ACTFrameworker = Framework

            ' Same connection, cleanup and administrator pattern as in EditAccessors. All
            ' collected GUIDs are passed to the frameworker together in one array.
            Framework.Connect(Me.m_sServer, Me.m_sDatabase, g_Configuration.ACT.DefaultUserName, String.Empty, True)
            If Not Framework.IsConnected Then
                GoTo CloseStatus
            End If

            If Not Framework.IsAdministrator Then
                Framework.PrintProtocol(ResACTContainer.ProtocolOnlyACTAdminsCanDeleteHistories)
                GoTo CloseStatus
            End If

            ' A demo license runs the deletion in test mode.
            If g_Registrierung.License.Type = license.ApplicationType.Demo Then
                Framework.TestMode = True
            Else
                Framework.TestMode = False
            End If

            Framework.RemoveActivities(listActivities.ToArray, True)
            bReturnValue = True

' Hides the form, shows the protocol modally, then disconnects. Every path after the form is
' created passes through here.
CloseStatus:
            If Not Status Is Nothing Then
                Status.Running = False
                Status.Hide()

                Framework.PrintStatus(String.Empty)

                'message about ram size
                Status.ShowDialog()

                Framework.Disconnect()
            End If

            Return bReturnValue

        End Function

        ''' <summary>
        ''' Connects briefly to build an ACTDomain for the container's domain, then disconnects. It
        ''' hands that domain, together with the host and database names, to an import manager that
        ''' works on the Source and Destination controls. It returns False only when the connection
        ''' fails; otherwise it returns the manager's DataChanged flag.
        ''' </summary>
        <CLSCompliant(False)> _
        Public Function ImportDataFromIZ(ByVal Source As AxCtrl, ByVal Destination As AxCtrl, ByVal PUNSource As String, ByVal PUNDestination As String, ByVal Links As ContainerLinkList, ByVal Picture As Image) As Boolean
            Dim Importer As ACT7.Import.Manager
            Dim Database As New ACTDatabase(m_sServer, m_sDatabase)
            Database.Connect()
            If Not Database.IsConnected Then
                Return False
            End If
            Dim Domain As New ACTDomain(Database, m_ACTDomain)
            Database.Disconnect()
            Importer = New ACT7.Import.Manager(Source, Destination, PUNSource, PUNDestination, Links, Picture, Database.Host, Database.Database, Domain)
            Importer.Start()
            Return Importer.DataChanged
        End Function

        ''' <summary>
        ''' Builds an attribute group named by the AttributeNameUnique resource and places it after
        ''' a counter attribute. The group holds a count summary over that attribute and the main
        ''' key attribute, plus an expression that compares the counter with the summary. The rows
        ''' where the expression is "yes" are selected and zoomed in. The method stops with a
        ''' message if the group already exists or if either attribute is missing.
        ''' </summary>
        <CLSCompliant(False)> _
        Public Sub CreateUniqueAttributeGroup(ByRef IZ As AxCtrl)

            Dim Attribut As AxTable.IAttribute = Nothing
            Dim CurrentAttribut As AxTable.IAttribute
            Dim Attributgruppe As AxTable.IAttributeGroup
            Dim MainTableKeyAttribute As AxTable.IAttributeBase = Nothing
            Dim IsUnique As AxTable.IAttributeBase
            Dim iActual As Integer
            Dim iAll As Integer

            ' One scan does three things. It keeps the last INTEGER attribute whose import name
            ' starts with the IZAttributeNameKennung resource, since later matches overwrite
            ' earlier ones. It finds the main key attribute by case-insensitive name. It exits at
            ' once if a group with the target name already exists.
            iAll = IZ.Table.GetAllAttributes.Count
            For iActual = 0 To iAll - 1
                Select Case IZ.Table.GetAttributeAtIndex(iActual).BaseType
                    Case AxTable.AttributeBaseType.btAttribute
                        CurrentAttribut = CType(IZ.Table.GetAttributeAtIndex(iActual), AxTable.IAttribute)
                        If CurrentAttribut.ImportName.IndexOf(ResAltaLin.IZAttributeNameKennung) = 0 And CurrentAttribut.DataType = "INTEGER" Then
                            Attribut = CurrentAttribut
                        End If
                        If String.Compare(CurrentAttribut.Name, ACT7.ACTDomain.GetMainTableKey(Me.m_ACTDomain), True) = 0 Then
                            MainTableKeyAttribute = CurrentAttribut
                        End If

                    Case AxTable.AttributeBaseType.btAttributeGroup
                        Attributgruppe = CType(IZ.Table.GetAttributeAtIndex(iActual), AxTable.IAttributeGroup)
                        If String.Compare(Attributgruppe.Name, ResACTContainer.AttributeNameUnique, True) = 0 Then
                            MsgBox(String.Format(ResACTContainer.MessageAttributeGroupAlreadyExist, ResACTContainer.AttributeNameUnique))
                            Exit Sub
                        End If

                End Select

            Next

            If Attribut Is Nothing Then
                MsgBox(String.Format(ResACTContainer.MessageCantFindAttribute, ResAltaLin.IZAttributeNameKennung))
                Exit Sub
            End If

            If MainTableKeyAttribute Is Nothing Then
                MsgBox(String.Format(ResACTContainer.MessageCantFindAttribute, ACT7.ACTDomain.GetMainTableKey(Me.m_ACTDomain)))
                Exit Sub
            End If

            Dim OverviewAttribute As AxTable.IAttributeBase

            IZ.Table.ShowAll()

            ' The group is created and moved right after the counter attribute before its children
            ' are added.
            Attributgruppe = CType(IZ.Table.Attributes.AddAttributeGroup(ResACTContainer.AttributeNameUnique), _
            AxTable.IAttributeGroup)
            IZ.Table.Attributes.MoveAfter(CType(Attributgruppe, AxTable.IAttributeBase), Attribut)

            ' The count summary uses the counter attribute and the main key attribute, with empty
            ' name and format arguments. It is shown on a single line.
            OverviewAttribute = Attributgruppe.Attributes.AddSummary( _
                                AxTable.FunctionType.ftCount, _
                                Attribut, _
                                MainTableKeyAttribute, _
                                String.Empty, _
                                String.Empty)
            CType(OverviewAttribute, AxTable.IAttribute).NrOfLines = 1

            ' The expression text is "[counter]=[summary]", built from the two attribute names,
            ' and it is named by the AttributeNameIsUnique resource.
            IsUnique = Attributgruppe.Attributes.AddExpression(String.Format( _
                       "[{0}]=[{1}]", _
                       Attribut.Name, CType(OverviewAttribute, AxTable.IAttribute).Name), _
                       ResACTContainer.AttributeNameIsUnique, String.Empty)

            IZ.Table.Attributes.MoveAfter( _
                       CType(OverviewAttribute, AxTable.IAttributeBase), _
                       CType(IsUnique, AxTable.IAttributeBase))


            ' The group is opened and the table refreshed so the new expression has values before
            ' they are read below.
            Attributgruppe.Opened = True
            IZ.Table.Refresh()

            Dim Values As AxTable.IAttrValueIterator = _
            CType(IsUnique, AxTable.IAttribute).GetQualifiedValues
            Dim Value As AxTable.IAttrValue
            ' If Start returns False, no values are selected. Otherwise each value whose text is
            ' exactly "yes" is selected before ZoomIn, and the group is closed again afterwards.
            If Values.Start Then
                For iActual = 1 To Values.Count
                    Value = Values.MoveNext
                    If Value.Value.ToString = "yes" Then
                        Value.Selected = True
                    End If
                Next
            End If


            CType(IsUnique, AxTable.IAttribute).NrOfLines = 1

            IZ.Table.ZoomIn()
            Attributgruppe.Opened = False
            IZ.Table.Refresh()

        End Sub

#Region "--- Protected member ---"

        ''' <summary>
        ''' Scans only plain attributes, not groups, for the one whose import name starts with
        ''' ModMain's ID prefix and also equals the Attribute's IZID. Both conditions must hold, so
        ''' an IZID without the prefix never matches. It returns Nothing when no column matches.
        ''' </summary>
        <CLSCompliant(False)> _
        Protected Function GetIAttributeFromAttribute(ByVal CurrentAttribute As Attribute, ByVal CurrentIZ As AxCtrl) As AxTable.IAttribute
            Dim Attribut As AxTable.IAttribute
            Dim iActual As Integer
            Dim iAll As Integer

            iAll = CurrentIZ.Table.GetAllAttributes.Count
            For iActual = 0 To iAll - 1
                If CurrentIZ.Table.GetAttributeAtIndex(iActual).BaseType = AxTable.AttributeBaseType.btAttribute Then
                    Attribut = CType(CurrentIZ.Table.GetAttributeAtIndex(iActual), AxTable.IAttribute)

                    If Attribut.ImportName.IndexOf(ModMain.g_IZAttributeIDPrefix) = 0 AndAlso _
                    Attribut.ImportName = CurrentAttribute.IZID Then
                        GetIAttributeFromAttribute = Attribut
                        Exit Function
                    End If
                End If
            Next

            GetIAttributeFromAttribute = Nothing
        End Function

        ''' <summary>
        ''' Reads the ACT! datacontainer depended data into the Infozoom table object.
        ''' </summary>
        ''' <param name="IZ">IZe(!) - Control that holds the data</param>
        ''' <remarks>
        ''' </remarks>
        <CLSCompliant(False)> _
        Protected Sub ReadACTDataInIZControl(ByRef IZ As AxCtrl)
            Dim Table As AxTable.ITable = IZ.Table

            Dim Attributes As AttributeList = m_SelectedAttributes
            Dim Attribute As Attribute
            Dim Database As ACTDatabase
            Dim Fields As New ACTFieldList
            Dim Field As ACTField
            Dim Source As System.Data.SqlClient.SqlDataReader = Nothing
            Dim IZAttributeIndexes As New Hashtable
            Dim AttributeIndex As Integer
            Dim lAll As Integer
            Dim lActual As Integer

            Dim StartTimeOnTimer As Date
            Dim dtTime As TimeSpan
            Dim iCycleCount As Integer = 500

            Dim sACTValueAsString As String
            Dim dtmACTValue As Date

            Dim Record As AxTable.IRecord
            Dim ValueKey As String
            Dim FieldType As ACTFieldDataType
            Dim IZAttribute As AxTable.IAttribute

            ' Attribute ID whose values are stored base64-encoded. They are decoded instead of
            ' being converted by field type.
            Const BackOfficeIDFieldGuid As String = "c9b9326d-6bc3-43f7-8191-e2981b2481d3"

            m_lCountValueToLong = 0

            ' Uses the database preset by the constructor if there is one, otherwise a new one
            ' from the stored names.
            Database = Me.GetACTDatabaseObject()

            IZ.Table.ShowStatusMessage(ResACTContainer.StatusQueryData)
            System.Windows.Forms.Application.DoEvents()

            ' A failed connection ends the read without a message and without changing the table.
            Database.Connect()
            If Not Database.IsConnected Then
                Exit Sub
            End If

            ' First pass. Each selected Attribute is matched to a table column and a domain field.
            ' This fills Fields for the single query and IZAttributeIndexes, a map from attribute
            ' name to column index, for the copy pass. An attribute that cannot be matched is
            ' deselected and unlocked, so the copy pass ignores it.
            For Each Attribute In Attributes
                If Not Attribute.Selected Then
                    Continue For
                End If

                ' An attribute without a column carrying its IZID is dropped from the selection
                ' for good.
                IZAttribute = GetIAttributeFromAttribute(Attribute, IZ)
                If CObj(IZAttribute) Is Nothing Then
                    MsgBox(String.Format(ResACTContainer.MessageAttributeNotInAttributeListOFDataContainer, Attribute.Name))

                    Attribute.IsUnique = False
                    Attribute.Locked = False
                    Attribute.Selected = False
                    Continue For

                End If

                ' The field is looked up by the stored ID first and then by name. As a last step
                ' the user picks one from a dialog. Only the last two paths rewrite Attribute.ID.
                Field = Database.Domains(m_ACTDomain).Fields(New Guid(Attribute.ID))

                If Field Is Nothing Then
                    Field = Database.Domains(m_ACTDomain).Fields(Attribute.Name, True)

                    If Field Is Nothing Then
                        ' This should not happen because the attribute list window doesn't show 
                        ' attributes without appropriate field.
                        Field = SelectFieldFromFieldList(Attribute.Name, IZAttribute.DataType.ToString, Database.Domains(m_ACTDomain).Fields, IZAttributeIndexes)

                        ' If the user cancels or picks nothing, the column is unbound: its import
                        ' name is cleared and delete and rename are allowed again, so the user can
                        ' remove it later.
                        If Field Is Nothing Then
                            MsgBox(String.Format(ResACTContainer.MessageNoMoreACTDomainFieldForAttribute, Attribute.Name, Me.m_ACTDomain.ToString) & vbCrLf & _
                                String.Format(ResACTContainer.MessageAttributeWontBeFilledWithValues, Attribute.Name))

                            Attribute.IsUnique = False
                            Attribute.Locked = False
                            Attribute.Selected = False

                            IZAttribute.AllowDelete = True
                            IZAttribute.AllowRename = True
                            IZAttribute.ImportName = String.Empty

                            MsgBox(String.Format(ResACTContainer.MessageCanDeleteAttributeLater, Attribute.Name))

                            Continue For

                        Else
                            ' The chosen field supplies the attribute's name, ID and format. The
                            ' column takes the field's display name and is locked against delete
                            ' and rename again.
                            Attribute.Selected = True
                            Attribute.Name = Field.DisplayName
                            Attribute.ID = Field.ID.ToString
                            Attribute.Format = Field.InfoZoomAttributeFormat

                            IZAttribute.Name = Field.DisplayName

                            IZAttribute.AllowDelete = False
                            IZAttribute.AllowRename = False
                            IZAttribute.ImportName = Attribute.IZID

                            Fields.Add(Field)

                        End If
                    Else
                        ' Field recreate.
                        Attribute.ID = Field.ID.ToString

                        ' Found by name: the stored ID is refreshed to the field's current ID, and
                        ' the column is rebound to the IZID and locked.
                        IZAttribute.AllowDelete = False
                        IZAttribute.AllowRename = False
                        IZAttribute.ImportName = Attribute.IZID

                        Fields.Add(Field)
                    End If
                Else
                    ' Found by ID: the column and the attribute follow the field's current display
                    ' name when it differs by more than case.
                    Fields.Add(Field)

                    If String.Compare(IZAttribute.Name, Field.DisplayName, True) <> 0 Then
                        IZAttribute.Name = Field.DisplayName
                        Attribute.Name = Field.DisplayName
                    End If
                End If


                ' The column index is looked up by the attribute's current name among leaf columns
                ' only. If the name is already in the map, two attributes resolve to the same
                ' column, and the later one is deselected. A field added to Fields above stays
                ' there in both failure cases and is still queried.
                If Not IZAttributeIndexes.ContainsKey(Attribute.Name) Then
                    AttributeIndex = GetIndexFromAttributeName(Table, Attribute.Name)

                    If AttributeIndex >= 0 Then
                        IZAttributeIndexes.Add(Attribute.Name, AttributeIndex)
                    Else
                        MsgBox(String.Format(ResACTContainer.MessageCantFindAttributeForACTField, Attribute.Name) & vbCrLf & _
                            ResACTContainer.MessageSettingAttributeErasableAndNameable)

                        Attribute.IsUnique = False
                        Attribute.Locked = False
                        Attribute.Selected = False

                        If IZAttribute IsNot Nothing Then
                            IZAttribute.AllowDelete = True
                            IZAttribute.AllowRename = True
                        End If
                    End If
                Else
                    ' There are two attributes with the same field. Bad situation. Is
                    ' normally not possible. 
                    MsgBox(String.Format(ResACTContainer.MessageMultipleAttributesForOneACTField, Attribute.Name) & vbCrLf & _
                        ResACTContainer.MessageSettingAttributeErasableAndNameable)

                    Attribute.IsUnique = False
                    Attribute.Locked = False
                    Attribute.Selected = False

                    If IZAttribute IsNot Nothing Then
                        IZAttribute.AllowDelete = True
                        IZAttribute.AllowRename = True
                    End If
                End If
            Next Attribute

            ' With no usable field there is nothing to query, and the read ends with a message.
            If Fields.Count = 0 Then
                MsgBox(ResACTContainer.MessageNoAttributeSelected)
                Exit Sub
            End If


            ' One query returns all rows for the collected fields, and lAll receives the row
            ' total. Progress text includes the total only when it is positive.
            Source = Database.Domains(m_ACTDomain).QueryFields(Fields, lAll)

            ' A null reader ends the read with an error status. A reader with no rows disconnects
            ' and shows a no-data status.
            If Source Is Nothing Then
                IZ.Table.ShowStatusMessage(ResACTContainer.StatusErrorCantQueryData)
                Exit Sub

            ElseIf Not Source.HasRows Then
                Database.Disconnect()
                IZ.Table.ShowStatusMessage(ResACTContainer.StatusErrorNoData)
                Exit Sub
            End If

            IZ.Table.ShowStatusMessage(ResACTContainer.StatusReadingData)
            System.Windows.Forms.Application.DoEvents()

            'Timer
            lActual = 0
            ' Until the first 100 rows are timed, progress is shown every 500 rows.
            iCycleCount = 500
            StartTimeOnTimer = Now
            '/Timer


            g_Job.Begin()

            ' Second pass. Each row becomes a new record. Every still-selected attribute that has
            ' a column index takes its value from the reader column named after the attribute.
            While Source.Read()
                Record = Table.GetAllRecords.AddNew

' When a conversion fails, the attribute is deselected and control jumps back here. The attribute
' loop then restarts for the same record: values already written are written again, and the failed
' attribute is skipped for this row and all later rows.
ReadRecordValues:
                For Each Attribute In Attributes
                    If Not Attribute.Selected Then

                        Continue For
                    End If
                    If Not IZAttributeIndexes.ContainsKey(Attribute.Name) Then
                        Continue For
                    End If

                    Try
                        ' If the stored index cannot be turned into a column, the attribute is
                        ' skipped for this row only.
                        IZAttribute = CType(Table.GetAttributeAtIndex(IZAttributeIndexes(Attribute.Name)), AxTable.IAttribute)

                    Catch ex As Exception
                        Continue For
                    End Try

                    ' Pictures? 
                    Select Case Attribute.ID
                        ' Values of this one field ID are base64-decoded text. A decode error
                        ' deselects the attribute, as in the branches below.
                        Case BackOfficeIDFieldGuid
                            Try
                                Record.Value(IZAttribute) = DecodeBase64(Source.Item(Attribute.Name).ToString)

                            Catch exImage As Exception
                                MsgBox(String.Format(ResACTContainer.MessageErrorWhileVerifingAttribute, Attribute.Name) & _
                                    vbCrLf & exImage.Message)

                                IZAttribute.AllowDelete = True
                                Attribute.Locked = False
                                Attribute.Selected = False
                                GoTo ReadRecordValues

                            End Try
                            Continue For

                        Case Else

                    End Select

                    ' Attributes without a lookup table are converted by the field's data type,
                    ' found in Fields by the attribute's ID.
                    If Attribute.ValueLookupTable.Count = 0 Then
                        ' No lookup table.
                        FieldType = Fields(New Guid(Attribute.ID)).Type
                        Select Case FieldType
                            ' A null value, or a year outside 1000 to 9000, becomes empty text.
                            ' Other dates are shifted by the local UTC offset at that moment, so a
                            ' stored 08:00 becomes 10:00 where the offset is two hours. The result
                            ' is written as text in the current culture.
                            Case ACTFieldDataType.DateTime, ACTFieldDataType.SmallDateTime, ACTFieldDataType.Date
                                Try
                                    If IsDBNull(Source.Item(Attribute.Name)) Then
                                        Record.Value(IZAttribute) = String.Empty

                                    Else
                                        dtmACTValue = CDate(Source.Item(Attribute.Name))

                                        If dtmACTValue.Year > 9000 Or dtmACTValue.Year < 1000 Then
                                            Record.Value(IZAttribute) = String.Empty

                                        Else
                                            dtmACTValue = dtmACTValue.Add(TimeZone.CurrentTimeZone.GetUtcOffset(dtmACTValue))
                                            Record.Value(IZAttribute) = dtmACTValue.ToString

                                        End If

                                    End If

                                Catch exDateTime As Exception
                                    MsgBox(String.Format(ResACTContainer.MessageErrorWhileVerifingAttribute, Attribute.Name) & _
                                        vbCrLf & exDateTime.Message)

                                    IZAttribute.AllowDelete = True
                                    Attribute.Locked = False
                                    Attribute.Selected = False
                                    GoTo ReadRecordValues

                                End Try

                            ' Memo text in RTF becomes plain text. A result over 9999 characters
                            ' is replaced by a notice giving its length, so a 12000-character memo
                            ' shows the notice, and it is counted for the final warning.
                            Case ACTFieldDataType.Memo
                                Try
                                    sACTValueAsString = Me.RichtextToAscii(Source.Item(Attribute.Name).ToString)

                                    If sACTValueAsString.Length > 9999 Then
                                        sACTValueAsString = String.Format(ResACTContainer.MessageAltaLinValueToLongX, sACTValueAsString.Length)
                                        m_lCountValueToLong += 1
                                    End If

                                    Record.Value(IZAttribute) = sACTValueAsString

                                Catch exMemo As Exception
                                    MsgBox(String.Format(ResACTContainer.MessageErrorWhileVerifingAttribute, Attribute.Name) & _
                                        vbCrLf & exMemo.Message)

                                    IZAttribute.AllowDelete = True
                                    Attribute.Locked = False
                                    Attribute.Selected = False
                                    GoTo ReadRecordValues

                                End Try

                            ' Other types are stored as their text form; a database null gives an
                            ' empty string.
                            Case Else
                                Try

                                    Record.Value(IZAttribute) = Source.Item(Attribute.Name).ToString

                                Catch exOther As Exception
                                    MsgBox(String.Format(ResACTContainer.MessageErrorWhileVerifingAttribute, Attribute.Name) & _
                                        vbCrLf & exOther.Message)

                                    IZAttribute.AllowDelete = True
                                    Attribute.Locked = False
                                    Attribute.Selected = False
                                    GoTo ReadRecordValues

                                End Try
                        End Select

                    Else
                        ' Lookup table.
                        Try
                            ' The raw value, as a string, is the key into the attribute's lookup
                            ' table. A null raw value fails CStr and deselects the attribute.
                            ValueKey = CStr(Source.Item(Attribute.Name))
                            Record.Value(IZAttribute) = Attribute.ValueLookupTable(ValueKey)

                        Catch exLookup As Exception
                            MsgBox(String.Format(ResACTContainer.MessageErrorWhileVerifingAttribute, Attribute.Name) & _
                                vbCrLf & exLookup.Message)

                            IZAttribute.AllowDelete = True
                            Attribute.Locked = False
                            Attribute.Selected = False
                            GoTo ReadRecordValues

                        End Try
                    End If

                Next

                ' lActual counts rows written so far and drives the timing, progress and demo
                ' limit below.
                lActual += 1

                'Schleifenzeit messen
                If lActual = 100 Then
                    ' After the first 100 rows, the elapsed ticks T set the number of rows between
                    ' progress updates: 10,000,000 \ (T \ 100) \ 2, which is half the rows per
                    ' second. The result is kept between 100 and 1000. For example, 100 rows in
                    ' 0.2 s give T = 2,000,000, and 10,000,000 \ 20,000 \ 2 = 250.
                    dtTime = Now - StartTimeOnTimer

                    If dtTime.Ticks <= 0 Then
                        dtTime.Add(New System.TimeSpan(100))
                    End If

                    'Zykluszähler ermitteln
                    If dtTime.Ticks > 200 Then
                        iCycleCount = CInt((10 * 1000 * 1000) \ (dtTime.Ticks \ 100) \ 2)
                    Else
                        iCycleCount = 100
                    End If

                    If iCycleCount < 100 Then
                        iCycleCount = 100
                    End If

                    If iCycleCount > 1000 Then
                        iCycleCount = 1000
                    End If
                End If

                ' Every iCycleCount rows the status shows progress, and a 10 ms pause plus
                ' DoEvents keeps the window responsive.
                If lActual Mod iCycleCount = 0 Then

                    If lAll > 0 Then
                        IZ.Table.ShowStatusMessage(ResACTContainer.StatusReadingData & " " & lActual.ToString & "/" & lAll.ToString)
                    Else
                        IZ.Table.ShowStatusMessage(ResACTContainer.StatusReadingData & " " & lActual.ToString)
                    End If

                    Threading.Thread.Sleep(10)
                    System.Windows.Forms.Application.DoEvents()

                End If

                ' Under a demo license the contact domain stops after its 1000th row with a
                ' notice; other domains are not limited here.
                If lActual = 1000 Then
                    If Me.ACTDomain = ACTDomainTypes.Contact AndAlso g_Registrierung.License.Type = license.ApplicationType.Demo Then
                        MsgBox(ResAltaLin.VersionMsgOnly1000ACTContactsInDemoMode & vbCrLf & _
                        String.Format(ResAltaLin.VersionRestriction, license.ApplicationType.AltaLin_Basic.ToString), _
                        MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)

                        Exit While
                    End If
                End If

                ' Cancellation is checked after every row, so a cancel keeps the records already
                ' added.
                If g_Job.ShouldCancel Then
                    Exit While
                End If
            End While

            ' A completed read closes the reader. A cancelled read closes the domain's connection
            ' instead and shows how far it got.
            If Not g_Job.ShouldCancel Then
                Source.Close()
            Else
                IZ.Table.ShowStatusMessage(ResACTContainer.StatusClosingConnection & " " & lActual.ToString & "/" & lAll.ToString)
                Database.Domains(m_ACTDomain).CloseConnection()
            End If

            ' The creation date records when this read ended, whether it completed or was
            ' cancelled.
            m_CreationDate = Now


            'DEBUG-Code für Verdacht auf Speicher- und System-Leak
            dtTime = Now - StartTimeOnTimer
            ' A forced collection runs only when the whole read took longer than 15 seconds.
            If dtTime.TotalSeconds > 15 Then

                IZ.Table.ShowStatusMessage("GarbageCollection ...")
                GC.Collect()

            End If

            ' One warning reports how many memo values were too long and were replaced by the
            ' notice.
            If m_lCountValueToLong > 0 Then
                MsgBox(String.Format(ResACTContainer.MessageXValuesToLong, m_lCountValueToLong) & vbCrLf & _
                       ResACTContainer.MessageSearchForAltaLinToFindThem, MsgBoxStyle.Exclamation)
            End If
            IZ.Table.ShowStatusMessage(String.Empty)

            If Not Source Is Nothing Then
                Source = Nothing
                Database = Nothing
            End If

            ' Errors from Refresh and Overview are ignored, so g_Job.End always runs after a
            ' started job.
            Try
                Table.Refresh()
                Table.Overview()

            Catch exError As Exception

            End Try


            g_Job.End()
            Table = Nothing

        End Sub

        ''' <summary>
        ''' fügt eine Datenbank in einem des Navigations-Controls ein
        ''' </summary>
        ''' <param name="Tree"></param>
        ''' <param name="PUN"></param>
        ''' <remarks>
        '''</remarks>
        Protected Sub AddACTContainerInTreeView(ByRef Tree As TreeView, ByVal PUN As String)
            ' Splits the PUN on the separator and walks down from the tree's first root node,
            ' which must exist. At each level it reuses a child whose text matches the part
            ' exactly, or adds a new one. For "A", "B" and "C" it ensures the nodes A, A/B and
            ' A/B/C below that root. New nodes at depth 0, 1 and 2 get the level icons, for both
            ' the normal and the selected image.
            Dim Path() As String
            Dim NodeActual As System.Windows.Forms.TreeNode = Tree.Nodes(0)
            Dim NewNode As System.Windows.Forms.TreeNode
            Dim i As Integer
            Dim bolExisting As Boolean

            NewNode = Nothing
            Path = PUN.Split(ModMain.g_Separator)

            For i = 0 To Path.Length - 1
                bolExisting = False
                ' NewNode also serves as the loop variable. If no child matches, it is replaced by
                ' the added node before the walk moves down.
                For Each NewNode In NodeActual.Nodes
                    If NewNode.Text = Path(i) Then
                        bolExisting = True
                        Exit For
                    End If
                Next
                If Not bolExisting Then
                    NewNode = NodeActual.Nodes.Add(Path(i))
                    Select Case i
                        Case 0
                            NewNode.ImageIndex = m_TreeViewIconLevel0
                        Case 1
                            NewNode.ImageIndex = m_TreeViewIconLevel1
                        Case 2
                            NewNode.ImageIndex = m_TreeViewIconLevel2
                    End Select
                    NewNode.SelectedImageIndex = NewNode.ImageIndex
                End If
                ' Each parent on the path is expanded, so the final node is visible.
                NodeActual.Expand()

                NodeActual = NewNode
            Next


        End Sub


        ''' <summary>
        ''' Hands out the preset database once and clears the field. Every later call gets a new,
        ''' unconnected ACTDatabase built from the server and database names.
        ''' </summary>
        Protected Function GetACTDatabaseObject() As ACTDatabase
            Dim TmpACTDB As ACTDatabase

            If m_ACTDatabase Is Nothing Then
                Return New ACTDatabase(Me.m_sServer, Me.m_sDatabase)
            Else
                TmpACTDB = m_ACTDatabase
                m_ACTDatabase = Nothing
                Return TmpACTDB
            End If

        End Function

        ''' <summary>
        ''' Counts the qualified values of the main key column and names them in the domain's
        ''' singular or plural form, for example "0 &lt;plural&gt;", "1 &lt;single&gt;" or "1,234
        ''' &lt;plural&gt;". The group separator follows the current culture. An exception returns
        ''' its message, and a missing column returns an empty string.
        ''' </summary>
        <CLSCompliant(False)> _
        Protected Function GetInfoTextBase(ByRef IZ As AxCtrl) As String
            Dim Attributes As IAttribute
            Dim iCount As Integer

            Try
                Attributes = GetIAttributeFromAttributeName(IZ.Table, ACT7.ACTDomain.GetMainTableKey(Me.m_ACTDomain))

            Catch ex As Exception
                Return ex.Message

            End Try

            If Not CObj(Attributes) Is Nothing Then
                iCount = Attributes.GetQualifiedValues.Count

                Select Case iCount
                    Case 0
                        Return iCount.ToString & " " & ACT7.ACTDomain.GetDataNamePlural(Me.m_ACTDomain)

                    Case 1
                        Return iCount.ToString & " " & ACT7.ACTDomain.GetDataNameSingle(Me.m_ACTDomain)

                    Case Else
                        Return iCount.ToString("#,###") & " " & ACT7.ACTDomain.GetDataNamePlural(Me.m_ACTDomain)
                End Select
            End If

            Return String.Empty

        End Function

        ''' <summary>
        ''' Replaces the path separator with "_" so the value can serve as a single PUN segment.
        ''' </summary>
        Protected Function GetFilteredNameForPUN(ByVal sValue As String) As String
            Return sValue.Replace(CStr(g_Separator), "_")
        End Function

#End Region

#Region "--- Private member ---"

        ''' <summary>
        ''' Return the ACT! IDs of the main datacontainer entities.
        ''' </summary>
        ''' <returns>
        ''' </returns>
        ''' <param name="CurrentIZ">IZe(!) - Control data source</param>
        ''' <remarks>It assumes that for the main entities of a container there is only
        ''' one attribute that holds the ACT! ID.
        ''' </remarks>
        <CLSCompliant(False)> _
        Private Function GetGUIDsFromMainEntities(ByVal CurrentIZ As AxCtrl) As System.Guid()
            Dim GuidArray() As System.Guid = Nothing
            Dim AttributKey As AxTable.IAttribute = Nothing
            Dim Attribute As Attribute
            Dim GuidHashtable As Hashtable
            Dim iAll As Integer
            Dim iActual As Integer
            Dim GuidString As String


            ' Searches every attribute in the list, whether selected or not. For plain domains it
            ' takes the first one marked unique that has a table column. For accessor domains it
            ' takes the first one whose name matches any of the four key field names, ignoring
            ' case.
            For Each Attribute In m_SelectedAttributes

                Select Case m_ACTDomain
                    Case ACTDomainTypes.Contact, _
                         ACTDomainTypes.Group, _
                         ACTDomainTypes.Company, _
                         ACTDomainTypes.OpportunityAll

                        If Attribute.IsUnique Then
                            AttributKey = GetIAttributeFromAttribute(Attribute, CurrentIZ)

                            If Not CObj(AttributKey) Is Nothing Then
                                Exit For
                            End If
                        End If

                    Case ACTDomainTypes.ContactAccessor, _
                         ACTDomainTypes.GroupAccessor, _
                         ACTDomainTypes.CompanyAccessor, _
                         ACTDomainTypes.OpportunityAllAccessor
                        ' Fieldames for the main entities are ResACTDomain.kfContact, 
                        ' ResACTDomain.kfCompany etc.

                        If String.Compare(Attribute.Name, ResACTDomain.kfContact, True) = 0 Or _
                           String.Compare(Attribute.Name, ResACTDomain.kfCompany, True) = 0 Or _
                           String.Compare(Attribute.Name, ResACTDomain.kfGroup, True) = 0 Or _
                           String.Compare(Attribute.Name, ResACTDomain.kfOpportunity, True) = 0 Then

                            AttributKey = GetIAttributeFromAttribute(Attribute, CurrentIZ)

                            If Not CObj(AttributKey) Is Nothing Then
                                Exit For
                            End If
                        End If
                End Select
            Next


            ' Callers treat Nothing as "no keys" and stop without doing any work.
            If CObj(AttributKey) Is Nothing Then
                Return Nothing
            End If

            ' Reads all values of the key column, not just the qualified ones. Empty strings are
            ' skipped and duplicates are dropped through the hashtable keys, so A, empty, A and B
            ' yield A and B. A non-empty value that is not a GUID throws to the caller.
            Dim Values As AxTable.IAttrValueIterator = AttributKey.GetValues
            GuidHashtable = New Hashtable
            iAll = Values.Count
            Values.Start()
            For iActual = 1 To iAll
                GuidString = CStr(Values.MoveNext.Value)

                If GuidString <> String.Empty Then
                    Dim MyGuid As New System.Guid(GuidString)
                    If Not GuidHashtable.Contains(MyGuid) Then
                        GuidHashtable.Add(MyGuid, True)
                    End If
                End If

                ' Progress appears every 100 values and once more with the total after the loop.
                If iActual Mod 100 = 0 Then
                    CurrentIZ.Table.ShowStatusMessage(String.Format(ResACTContainer.StatusCreatingACTLookup, iActual.ToString))
                    System.Windows.Forms.Application.DoEvents()
                End If

            Next
            Values = Nothing

            CurrentIZ.Table.ShowStatusMessage(String.Format(ResACTContainer.StatusCreatingACTLookup, iAll.ToString))
            System.Windows.Forms.Application.DoEvents()


            ' The array has one slot per distinct GUID, in the hashtable's key order rather than
            ' table order.
            GuidArray = CType(System.Array.CreateInstance(GetType(System.Guid), GuidHashtable.Count), System.Guid())
            GuidHashtable.Keys.CopyTo(GuidArray, 0)

            Return GuidArray

        End Function


        ''' <summary>
        ''' Shows a modal dialog over the domain's fields, along with the attribute's name and data
        ''' type. BlackList is the map of names already matched in this read. The method returns the
        ''' field at the chosen index, or Nothing on cancel or when no index is chosen. The form is
        ''' disposed by Using.
        ''' </summary>
        Private Function SelectFieldFromFieldList(ByVal AttributeName As String, ByVal AttributeFormat As String, _
        ByVal Fields As ACTFieldList, ByVal BlackList As Hashtable) As ACTField

            Using FormSelectField As New FormSelectFieldForAttribute(Fields, AttributeName, AttributeFormat, BlackList)

                FormSelectField.ShowDialog()

                If FormSelectField.DialogResult = DialogResult.Cancel Then
                    SelectFieldFromFieldList = Nothing
                ElseIf FormSelectField.SelectedIndex >= 0 Then
                    Return Fields(FormSelectField.SelectedIndex)
                Else
                    Return Nothing
                End If
            End Using
        End Function

        ''' <summary>
        ''' In each container exists an ACT! ID that corresponds to the unique entity of the domain,
        ''' or contact entity. To get the GUIDs of the ACT! unique entities at runtime call this 
        ''' function.
        ''' </summary>
        ''' <returns>
        ''' </returns>
        ''' <param name="CurrentIZ">IZe(!) - Control data source</param>
        ''' <remarks>
        ''' </remarks>
        <CLSCompliant(False)> _
        Private Function GetKeyIAttribute(ByVal CurrentIZ As AxCtrl) As IAttribute
            ' Returns the first attribute in the list, selected or not, that is marked unique and
            ' has a table column; returns Nothing if none does.
            Dim Attribute As Attribute
            Dim IAttribut As AxTable.IAttribute
            For Each Attribute In m_SelectedAttributes
                If Attribute.IsUnique Then
                    IAttribut = GetIAttributeFromAttribute(Attribute, CurrentIZ)

                    If Not CObj(IAttribut) Is Nothing Then
                        Return IAttribut
                    End If
                End If
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Get the index of the attribute with the passed name in the IZe(!)
        ''' data container. 
        ''' </summary>
        ''' <returns>
        ''' </returns>
        ''' <param name="IZTable"></param>
        ''' <param name="Name">The attribute name to search</param>
        ''' <remarks>If the name doesn't exists the function returns -1.
        ''' </remarks>
        <CLSCompliant(False)> _
        Private Function GetIndexFromAttributeName(ByVal IZTable As AxTable.ITable, ByVal Name As String) As Integer
            ' Only plain leaf attributes are compared, by case-insensitive name. The index
            ' returned counts all attributes, groups included, so it can be passed straight to
            ' GetAttributeAtIndex.
            Dim Attribute As AxTable.IAttribute
            Dim AttributeBase As AxTable.IAttributeBase
            Dim iActual As Integer
            Dim iAll As Integer

            iAll = IZTable.GetAllAttributes.Count

            For iActual = 0 To iAll - 1
                AttributeBase = IZTable.GetAttributeAtIndex(iActual)
                If AttributeBase.BaseType = AxTable.AttributeBaseType.btAttribute Then
                    Attribute = CType(AttributeBase, AxTable.IAttribute)

                    If Attribute.LeafType = AxTable.AttributeLeafType.ltAttribute Then

                        If String.Compare(Attribute.Name, Name, True) = 0 Then

                            Return iActual
                        End If
                    End If
                End If
            Next

            Return -1

        End Function

        <CLSCompliant(False)> _
        Private Function GetIAttributeFromAttributeName(ByVal IZTable As AxTable.ITable, ByVal Name As String) As AxTable.IAttribute
            Dim AttributeIndex As Integer

            ' Returns Nothing when no leaf attribute has the name.
            AttributeIndex = GetIndexFromAttributeName(IZTable, Name)

            If AttributeIndex >= 0 Then
                Return CType(IZTable.GetAttributeAtIndex(AttributeIndex), AxTable.IAttribute)
            Else
                Return Nothing
            End If
        End Function


        ''' <summary>
        ''' Decodes a base-64 string from Act var binary.
        ''' </summary>
        ''' <param name="strID">The string as base 64.</param>
        ''' <returns>The decoded value as string.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function DecodeBase64(ByVal strID As String) As String
            Dim bytTemp() As Byte
            Dim bytValue() As Byte
            Dim byteLenght As Integer
            Dim i As Integer

            ' Text shorter than four characters cannot hold a full base64 group and yields empty
            ' text. Invalid base64 throws FormatException to the caller.
            If strID.Length < 4 Then Return String.Empty

            bytTemp = System.Convert.FromBase64String(strID)
            ' The buffer is one byte longer than the decoded data. The extra byte stays zero, and
            ' the buffer, cut to an even length, is read as UTF-16 (little endian) text, then trimmed.
            ReDim bytValue(bytTemp.Length)

            i = 0
            byteLenght = bytTemp.Length
            While i < byteLenght
                bytValue(i) = bytTemp(i)
                i += 1
            End While

            bytValue(i) = CByte(0)

            Dim enc As System.Text.UnicodeEncoding
            Dim StrValue As String

            enc = New System.Text.UnicodeEncoding
            ' The byte count is rounded down to an even number. So 4 decoded bytes give a 5-byte
            ' buffer read as 4 bytes, which is 2 characters. 3 decoded bytes give a 4-byte buffer,
            ' which is also 2 characters, the second built from the last byte and the zero.
            StrValue = enc.GetString(bytValue, 0, bytValue.Length - (bytValue.Length Mod 2))

            Return StrValue.Trim

        End Function


        ''' <summary>
        ''' Konvertiert als Richtext formatierte Nodetexte in reine Textnodes.
        ''' </summary>
        ''' <param name="sText">Der Text als Richtext.</param>
        ''' <returns>Der Text als reiner Text.</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function RichtextToAscii(ByVal sText As String) As String
            ' Text that does not start with "{\rtf1\" is returned unchanged; the prefix check
            ' ignores case.
            RichtextToAscii = sText

            If sText = String.Empty Then
                Return String.Empty
            End If

            ' Text of seven characters or fewer is returned unchanged, even if it equals the RTF
            ' prefix itself.
            If sText.Length <= 7 Then Exit Function

            If String.Compare(sText.Substring(0, 7), "{\rtf1\", True) = 0 Then
                ' The shared box is recreated when it is Nothing. This happens after
                ' deserialization, because field initializers do not run then.
                If m_RichTextFilter Is Nothing Then
                    m_RichTextFilter = New RichTextBox
                End If

                m_RichTextFilter.Rtf = sText
                ' Line feeds in the box's plain text become CR LF pairs, so memo lines break as
                ' Windows text.
                Return m_RichTextFilter.Text.Replace(vbLf, vbCrLf)
            End If


        End Function


#End Region

    End Class

End Namespace
