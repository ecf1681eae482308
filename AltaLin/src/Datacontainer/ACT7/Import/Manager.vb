' Imports rows of a source table into an ACT database, either updating or creating main records,
' or adding history and activity records to existing contacts. The constructor builds an
' ImportSetting from the two tables, the attribute links and the ACT domain. Start then picks one
' of two import loops by domain type. Both loops let the user edit the mappings, connect an
' ACTFrameworker, and build a lookup from prefixed key values to record GUIDs. They then import
' row by row and write result text back into two log attributes of the source table, and finally
' reopen the protocol form modally.
Imports ACTFieldDataType = Act.Framework.ACTField.ACTFieldDataType
Imports ACTDomainTypes = Act.Framework.ACTDBStructure.ACTDBDomains
Imports Act.Framework
Imports Act.Framework.ACTLabelTranslation
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports AltaLin.My.Resources
Namespace Datacontainer.ACT7.Import

    ''' <summary>
    ''' One Manager serves one import: the settings built in the constructor are reused by Start,
    ''' and m_Import.Edit may change the mappings before each run.
    ''' </summary>
    Public Class Manager
        ''' <summary>
        ''' Source and destination table controls; both must be set for the full constructor to
        ''' build m_Import.
        ''' </summary>
        Private m_IZSource As AxAxTable.AxCtrl = Nothing
        Private m_IZDestination As AxAxTable.AxCtrl = Nothing
        ''' <summary>
        ''' Identifiers compared against each link item's PUN in GetMapListFromContainerLinkList to
        ''' decide whether an attribute name belongs to the source or the destination table.
        ''' </summary>
        Private m_PUNSource As String
        Private m_PUNDestination As String
        Private m_AttributeLinks As ContainerLinkList
        Private m_Import As ImportSetting
        Private m_ACTDomain As ACTDomain
        Private m_ACTDatabaseName As String
        Private m_ACTHostName As String
        ''' <summary>
        ''' Prefix put in front of every link or reference value before it becomes a dictionary key,
        ''' both when the lookups are built and when rows are looked up, so keys match; messages
        ''' strip it again with Substring(m_sKeyPrefix.Length). Example: the value 4711 becomes the
        ''' key "k4711".
        ''' </summary>
        Private m_sKeyPrefix As String = "k"
        ''' <summary>
        ''' Names of the source-table attributes that receive per-row result text and error text;
        ''' GetAttribute creates them as String attributes when they are missing.
        ''' </summary>
        Private m_sLogAttributeName As String
        Private m_sLogErrorAttributeName As String
        ''' <summary>
        ''' Set at the end of a run when at least one value was changed or one record created; reset
        ''' to False when a run begins.
        ''' </summary>
        Private m_bDataChanged As Boolean = False
        ''' <summary>
        ''' Loads the log attribute names from the resources; the full constructor calls this first,
        ''' so the names are set even when it returns early.
        ''' </summary>
        Public Sub New()
            m_sLogAttributeName = ResImport.AttributeNameACTImportInfo
            m_sLogErrorAttributeName = ResImport.AttributeNameACTImportError
        End Sub
        ''' <summary>
        ''' Builds m_Import only for the six domain types that Start handles. If either table is
        ''' Nothing, or the domain type is another one, m_Import stays Nothing and the import loops
        ''' return at once.
        ''' </summary>
        <CLSCompliant(False)> _
        Public Sub New(ByVal Source As AxAxTable.AxCtrl, _
                       ByVal Destination As AxAxTable.AxCtrl, _
                       ByVal PUNSource As String, _
                       ByVal PUNDestination As String, _
                       ByVal Links As ContainerLinkList, _
                       ByVal Picture As Image, _
                       ByVal ACTHost As String, _
                       ByVal ACTDatabase As String, _
                       ByVal oACTDomain As ACTDomain)
            Me.New()
            If Source Is Nothing Then Return
            If Destination Is Nothing Then Return

            m_IZSource = Source
            m_IZDestination = Destination
            m_PUNSource = PUNSource
            m_PUNDestination = PUNDestination
            m_AttributeLinks = Links
            m_ACTHostName = ACTHost
            m_ACTDatabaseName = ACTDatabase
            m_ACTDomain = oACTDomain

            ' Main entities map table attributes to table attributes through the container links.
            ' History and activity import instead use a fixed list of ACT field names as
            ' destination and a link list built from the contact domain's fields.
            Select Case m_ACTDomain.DomainType
                Case _
                    ACTDomainTypes.Contact, _
                    ACTDomainTypes.Group, _
                    ACTDomainTypes.Company, _
                    ACTDomainTypes.OpportunityAll
                    m_Import = New ImportSetting

                    m_Import.SourceList = GetAttributeListFromSource(m_IZSource.Table)
                    m_Import.DestinationList = GetAttributeListFromDestinantion(m_IZDestination.Table)
                    ' DestinationID is the destination column of the domain's main table key, under
                    ' its display name. Each of its values must parse as a GUID when the link table is built.
                    m_Import.DestinationID = GetAttributeAtName(oACTDomain.Fields(oACTDomain.MainTableKey).DisplayName, m_IZDestination.Table)
                    ' Candidate attribute pairs; the selected link is later the key that joins
                    ' source rows to destination rows.
                    m_Import.Links = GetMapListFromContainerLinkList()
                    m_Import.Picture = Picture
                    ' The qualified subset is used only when its size differs from all records.
                    ' Example: 500 records with 120 qualified sets the flag; 500 and 500 clears
                    ' it.
                    m_Import.UseOnlyQualifiedDestinationData = (m_IZDestination.Table.GetAllRecords.Count <> m_IZDestination.Table.GetQualifiedRecords.Count)
                    m_Import.UseOnlyQualifiedSourceData = (m_IZSource.Table.GetAllRecords.Count <> m_IZSource.Table.GetQualifiedRecords.Count)
                    ' Demo licenses switch the import to test mode; the loops then write test-mode
                    ' log texts, and the main-entity loop creates no new records.
                    m_Import.IsTestMode = (g_Registrierung.License.Type = License.ApplicationType.Demo)
                    m_Import.DestinationIsMainEntitity = True
                Case _
                    ACTDomainTypes.ContactHistory, _
                    ACTDomainTypes.ContactActivity
                    m_Import = New ImportSetting

                    m_Import.SourceList = GetAttributeListFromSource(m_IZSource.Table)
                    m_Import.DestinationList = GetAttributeListFromACTDomain()
                    ' There is no destination ID column here: sub-entity rows are attached to main
                    ' records found through GetReferenceKeysAndUniqueIDsFromMainEntity, not
                    ' through GUIDs read from the destination table.
                    m_Import.DestinationID = Nothing
                    m_Import.Links = GetMapListFromACTDomain()
                    m_Import.Picture = Picture
                    m_Import.UseOnlyQualifiedDestinationData = (m_IZDestination.Table.GetAllRecords.Count <> m_IZDestination.Table.GetQualifiedRecords.Count)
                    m_Import.UseOnlyQualifiedSourceData = (m_IZSource.Table.GetAllRecords.Count <> m_IZSource.Table.GetQualifiedRecords.Count)
                    m_Import.IsTestMode = (g_Registrierung.License.Type = License.ApplicationType.Demo)
                    m_Import.DestinationIsMainEntitity = False
            End Select
        End Sub
        ''' <summary>
        ''' True after Start only if the last run changed at least one value or created a record.
        ''' </summary>
        Public ReadOnly Property DataChanged() As Boolean
            Get
                Return m_bDataChanged
            End Get
        End Property
        ''' <summary>
        ''' Dispatches on the same domain groups as the constructor; domain types outside both
        ''' groups only show a not-implemented message, and nothing is imported.
        ''' </summary>
        Public Sub Start()
            Select Case m_ACTDomain.DomainType
                Case _
                    ACTDomainTypes.Contact, _
                    ACTDomainTypes.Group, _
                    ACTDomainTypes.Company, _
                    ACTDomainTypes.OpportunityAll
                    StartImportMainEntities()

                Case _
                    ACTDomainTypes.ContactHistory, _
                    ACTDomainTypes.ContactActivity
                    StartImportSubEntities()

                Case Else
                    MsgBox(String.Format(ResImport.MsgImportNotImplementedFor, m_ACTDomain.DomainType))
            End Select

            Return
        End Sub
        ''' <summary>
        ''' Imports history or activity rows. Each source row names a main record through its value
        ''' mapped to REFERENCEFIELD. That value is looked up in a dictionary of main-entity field
        ''' values, and a single matching GUID becomes the parent of the new record. Rows whose
        ''' reference is ambiguous or unknown are logged and counted but not imported, with one
        ''' exception for activities.
        ''' </summary>
        Private Sub StartImportSubEntities()
            Dim iImport As Integer
            Dim iImportError As Integer
            Dim iImportNotChanged As Integer
            Dim iRecord As Integer
            Dim guidNewRecordID As Guid
            Dim Act As ACTFrameworker = Nothing
            Dim datDomain As ACTFrameworker.DataDomain
            Dim datStart As DateTime
            Dim fStatus As FormACTFrameworkerStatus = Nothing
            m_bDataChanged = False
            If m_Import Is Nothing Then Return
            ' The Do loop only repeats the mapping dialog. An incomplete mapping sends the user
            ' back to Edit through Continue Do, and an empty mapping returns without connecting.
            ' Every other path leaves with Exit Do after at most one import run.
            Do
                m_Import.Edit()
                ' Closing the mapping dialog with no mappings ends the import before the status
                ' form is created.
                If m_Import.Mappings.Count = 0 Then Return
                If Not IsFieldMappingValide() Then Continue Do
                '-------------Protocol--------------
                fStatus = New FormACTFrameworkerStatus()
                fStatus.Show()

                Act = New ACTFrameworker(fStatus.txbProtocol, fStatus.plStatus)
                Act.Connect(m_ACTHostName, m_ACTDatabaseName, g_Configuration.ACT.DefaultUserName, "", True)

                ' Without a connection the loop is left; the closing block still hides the form,
                ' calls Disconnect and shows the protocol modally.
                If Not Act.IsConnected Then Exit Do

                Act.PrintProtocol(ResImport.ProtocolDataImportToACT)
                datStart = Now
                Act.PrintProtocol(String.Format(ResImport.ProtocolExecutionDate, datStart.ToShortDateString & " " & datStart.ToLongTimeString))

                ' The framework's TestMode flag is set in this loop; the main-entity loop instead
                ' passes IsTestMode to each ImportData call.
                Act.TestMode = m_Import.IsTestMode
                If m_Import.IsTestMode Then Act.PrintProtocol(ResImport.ProtocolDemoExecution)


                ' Built once per run before the record loop. Keys are prefixed values of the
                ' reference field across all main records, and each value lists every record ID
                ' carrying that value, so a list longer than one marks an ambiguous reference.
                Dim hshReferenceKeysAndIDs As Collections.Generic.Dictionary(Of String, Collections.Generic.List(Of Guid)) = GetReferenceKeysAndUniqueIDsFromMainEntity(Act, fStatus.plStatus)
                datDomain = GetDataDomainFromACTDomainType(m_ACTDomain.DomainType)
                Dim guidNewRecords As Collections.Generic.List(Of Guid)
                Dim strKey As String
                Dim strREFERENCEFIELD As String = m_Import.Links.SelectedItem.Source.ID

                Act.PrintProtocol(String.Format(ResImport.ProtocolDomainToImportData, m_ACTDomain.DomainType.ToString))
                Act.PrintProtocol(String.Format(ResImport.ProtocolReferenceFieldInTheDataDomain, m_Import.Links.SelectedItem.ToString, datDomain))

                ' Fetched, or created as String attributes, before the loop starts;
                ' SetLogAttributes checks LogAttributesExist before writing to them.
                m_Import.LogAttribute = GetAttribute(m_IZSource.Table, m_sLogAttributeName, "String", True)
                m_Import.LogErrorAttribute = GetAttribute(m_IZSource.Table, m_sLogErrorAttributeName, "String", True)

                Dim Record As AxTable.IRecord
                Dim iCompared As Integer
                Dim iCreated As Integer
                Dim iDomainNotFound As Integer
                Dim IZSources As AxTable.IRecordIterator
                ' Same qualified-versus-all choice as set in the constructor. iCompared is read
                ' from the iterator before Start, and the loop calls MoveNext exactly that many
                ' times.
                If m_Import.UseOnlyQualifiedSourceData Then
                    IZSources = m_IZSource.Table.GetQualifiedRecords
                Else
                    IZSources = m_IZSource.Table.GetAllRecords
                End If
                iDomainNotFound = 0
                iCreated = 0
                iCompared = IZSources.Count
                IZSources.Start()
                Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfSourceDataRecords, iCompared.ToString))

                fStatus.Running = True
                For iRecord = 1 To iCompared
                    Record = IZSources.MoveNext
                    Select Case m_ACTDomain.DomainType
                        Case ACTDomainTypes.ContactActivity, _
                             ACTDomainTypes.GroupActivity, _
                             ACTDomainTypes.CompanyActivity, _
                             ACTDomainTypes.OpportunityAllActivity
                            ' The key is built as in GetReferenceKeysAndUniqueIDsFromMainEntity:
                            ' prefix plus the trimmed source value mapped to REFERENCEFIELD.
                            ' Example: the value " 4711 " gives "k4711", which matches a main
                            ' record whose field holds 4711.
                            strKey = m_sKeyPrefix & XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnREFERENCEFIELD).Attribute))
                            Dim oGuid As Guid
                            If hshReferenceKeysAndIDs.ContainsKey(strKey) Then
                                guidNewRecords = hshReferenceKeysAndIDs.Item(strKey)
                                ' Several main records share the reference value, so the row
                                ' cannot be assigned; it is logged as not created and counted as
                                ' an error. Example: two contacts both carry 4711, so the list
                                ' count is 2.
                                If guidNewRecords.Count <> 1 Then
                                    Act.PrintProtocol("(" + iRecord.ToString + "): " + String.Format(ResImport.ErrReferenceValueIsNotUniqueInDataDomain, strKey.Substring(m_sKeyPrefix.Length), datDomain.ToString))
                                    Me.SetLogAttributes(Record, _
                                                        ResImport.LogNotCreated, _
                                                        String.Format(ResImport.ErrReferenceValueIsNotUniqueInDataDomain, strKey.Substring(m_sKeyPrefix.Length), datDomain.ToString))
                                    iImportError += 1
                                    Continue For
                                End If
                                oGuid = guidNewRecords.Item(0)
                            Else
                                ' For activities an unknown reference is tolerated only when
                                ' SCHEDULEDFOR is filled, and the activity is then imported with
                                ' Guid.Empty as its parent ID. When SCHEDULEDFOR is empty, the row
                                ' is logged as not found, together with a hint about the missing
                                ' scheduled-for user.
                                If String.IsNullOrEmpty(XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnSCHEDULEDFOR).Attribute))) Then
                                    Me.SetLogAttributes(Record, _
                                                ResImport.LogNotFoundInDestinationData, _
                                                String.Format(ResImport.ErrReferenceValueNotFoundInDataDomain, strKey.Substring(m_sKeyPrefix.Length), datDomain.ToString) & vbCrLf & ResImport.errMissingUserActivityScheduledFor)
                                    iDomainNotFound += 1
                                    Continue For
                                Else
                                    oGuid = Guid.Empty
                                End If
                            End If

                            Act.PrintStatus(String.Format(ResImport.StatusImportingData2, iRecord, iCompared))
                            ' Each argument reads the source attribute mapped to a fixed ACT field
                            ' name. For the contact domain types, IsFieldMappingValide has already
                            ' required a mapping for every name used here before the run started.
                            guidNewRecordID = Act.ImportActivity(datDomain, _
                                                                 oGuid, _
                                                                 XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnACTIVITYTYPE).Attribute)), _
                                                                 XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnSTARTTIME).Attribute)), _
                                                                 XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnENDTIME).Attribute)), _
                                                                 XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnREGARDING).Attribute)), _
                                                                 XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnDETAILS).Attribute)), _
                                                                 XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnLOCATION).Attribute)), _
                                                                 XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnPRIORITY).Attribute)), _
                                                                 XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnSCHEDULEDFOR).Attribute)), _
                                                                 XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnFILENAME).Attribute)))

                        Case ACTDomainTypes.ContactHistory, _
                             ACTDomainTypes.GroupHistory, _
                             ACTDomainTypes.CompanyHistory, _
                             ACTDomainTypes.OpportunityAllHistory
                            strKey = m_sKeyPrefix & XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnREFERENCEFIELD).Attribute))
                            Dim oGuid As Guid
                            If hshReferenceKeysAndIDs.ContainsKey(strKey) Then
                                guidNewRecords = hshReferenceKeysAndIDs.Item(strKey)
                                If guidNewRecords.Count <> 1 Then
                                    Act.PrintProtocol("(" + iRecord.ToString + "): " + String.Format(ResImport.ErrReferenceValueIsNotUniqueInDataDomain, strKey.Substring(m_sKeyPrefix.Length), datDomain.ToString))
                                    Me.SetLogAttributes(Record, _
                                                        ResImport.LogNotCreated, _
                                                        String.Format(ResImport.ErrReferenceValueIsNotUniqueInDataDomain, strKey.Substring(m_sKeyPrefix.Length), datDomain.ToString))
                                    iImportError += 1
                                    Continue For
                                End If
                                oGuid = guidNewRecords.Item(0)
                            Else
                                ' Histories have no fallback: an unknown reference always skips
                                ' the row as not found.
                                Me.SetLogAttributes(Record, _
                                                 ResImport.LogNotFoundInDestinationData, _
                                                 String.Format(ResImport.ErrReferenceValueNotFoundInDataDomain, strKey.Substring(m_sKeyPrefix.Length), datDomain.ToString))
                                iDomainNotFound += 1
                                Continue For
                            End If
                            Act.PrintStatus(String.Format(ResImport.StatusImportingData2, iRecord, iCompared))
                            guidNewRecordID = Act.ImportHistory(datDomain, _
                                                                oGuid, _
                                                                XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnHISTORYTYPENAME).Attribute)), _
                                                                XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnSTARTTIME).Attribute)), _
                                                                XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnENDTIME).Attribute)), _
                                                                XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnREGARDING).Attribute)), _
                                                                XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnDETAILS).Attribute)), _
                                                                XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnMANAGER).Attribute)), _
                                                                XToString(Record.Value(m_Import.Mappings.GetSourceAttributeFromDestinationID(ResACTDomain.fdnFILENAME).Attribute)))
                    End Select
                    ' The outcome is read from the framework's counters for the last call. Error
                    ' messages are joined with pipes for the error attribute: "a; b" becomes
                    ' "|a|b|".
                    If Act.ImportErrors > 0 Then
                        SetLogAttributes(Record, _
                                         ResImport.LogNotCreated, _
                                         "|" & Act.ImportErrorMessage.Replace("; ", "|") & "|")
                        Act.PrintProtocol("(" + iRecord.ToString + "): " + Act.ImportErrorMessage)
                    Else
                        ' Outside test mode the error attribute receives the new record's GUID; in
                        ' test mode it is cleared and the log text names test mode.
                        If Not m_Import.IsTestMode Then
                            SetLogAttributes(Record, _
                                            String.Format(ResImport.LogCreated, String.Empty), _
                                            guidNewRecordID.ToString)
                        Else
                            SetLogAttributes(Record, _
                                            String.Format(ResImport.LogCreated, ResImport.TESTMODE), _
                                            String.Empty)
                        End If
                        iCreated += 1
                    End If
                    ' The framework counters of the last call are summed over the run;
                    ' iImportError also contains the ambiguous-reference rows counted above.
                    iImport += Act.ImportChangedValues
                    iImportNotChanged += Act.ImportNotChangedValues
                    iImportError += Act.ImportErrors
                    Act.PrintStatus(String.Format(ResImport.StatusImportingData2, iRecord.ToString, iCompared.ToString))
                    System.Threading.Thread.Sleep(50)
                    If Not fStatus.Running Then
                        Act.PrintProtocol(ResImport.ProtocolOperationAbortedByUser)
                        Exit For
                    End If
                    ' On every 100th row (100, 200, ...) the message loop is pumped, and a full
                    ' garbage collection runs with a short pause before waiting for finalizers;
                    ' every row already paused 50 ms above.
                    If iRecord Mod 100 = 0 Then
                        Application.DoEvents()
                        GC.Collect()
                        System.Threading.Thread.Sleep(100)
                        GC.WaitForPendingFinalizers()
                    End If
                Next
                fStatus.Running = False
                Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfCreatedRecords, iCreated.ToString))
                Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfNotFoundedReferences, iDomainNotFound, datDomain.ToString))
                ' The not-created count is derived rather than counted: rows minus created minus
                ' not found. Example: 10 rows, 6 created and 2 not found give 2, reported next to
                ' the summed error count.
                Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfNotCreatedBeacauseOfErrors, iCompared - iCreated - iDomainNotFound, iImportError.ToString))
                Act.PrintProtocol(String.Format(ResImport.ProtocolDurationOfOperation, Now.Subtract(datStart).ToString))
                Act.PrintStatus(String.Empty)

                ' Refreshing the source table makes it reflect the log values written during the
                ' run.
                m_bDataChanged = (iImport > 0 Or iCreated > 0)
                m_IZSource.Table.Refresh()
                Exit Do
            Loop While True

            ' Runs for every path that created the form: the form is hidden, the connection is
            ' closed, and the form is then shown modally so the protocol stays open until the user
            ' closes it.
            If fStatus IsNot Nothing Then
                fStatus.Running = False
                fStatus.Hide()
                If Act IsNot Nothing Then
                    Act.Disconnect()
                    Act.PrintStatus(String.Empty)
                End If
                fStatus.ShowDialog()
            End If
        End Sub

        ''' <summary>
        ''' Updates or creates main records. Each source row's link value is looked up among the
        ''' destination table rows, and every matching destination GUID receives all mapped field
        ''' values. Unmatched rows either create a new record from the prime attribute or are logged
        ''' as not found. Unlike the sub-entity loop, the mapping dialog is shown once and its
        ''' result is not checked by IsFieldMappingValide.
        ''' </summary>
        Public Sub StartImportMainEntities()
            Dim arrActFieldNames() As String
            Dim arrData() As String
            Dim iImport As Integer
            Dim iImportError As Integer
            Dim iImportNotChanged As Integer
            Dim iNotFound As Integer
            Dim iRecord As Integer
            Dim Act As ACTFrameworker = Nothing
            Dim datDomain As ACTFrameworker.DataDomain
            Dim hshLinkValuesAndIDs As Hashtable
            Dim datStart As DateTime
            Dim fStatus As FormACTFrameworkerStatus = Nothing

            m_bDataChanged = False

            If m_Import Is Nothing Then Return
            m_Import.Edit()
            If m_Import.Mappings.Count = 0 Then Return

            '-------------Protocol--------------
            fStatus = New FormACTFrameworkerStatus()
            fStatus.Show()

            Act = New ACTFrameworker(fStatus.txbProtocol, fStatus.plStatus)
            Act.Connect(m_ACTHostName, m_ACTDatabaseName, g_Configuration.ACT.DefaultUserName, "", True)

            ' A failed connection jumps past the import to the cleanup label.
            If Not Act.IsConnected Then GoTo CloseStatus

            Act.PrintProtocol(ResImport.ProtocolDataImportToACT)
            datStart = Now
            Act.PrintProtocol(String.Format(ResImport.ProtocolExecutionDate, datStart.ToShortDateString & " " & datStart.ToLongTimeString))

            If m_Import.IsTestMode Then Act.PrintProtocol(ResImport.ProtocolDemoExecution)


            ' Reads the whole destination table once before the loop; keys are prefixed link
            ' values, and values are the distinct destination GUIDs that carry that link value.
            hshLinkValuesAndIDs = GetLinkValuesAndIDsFromDestination(fStatus.plStatus)
            ' arrActFieldNames and arrData run parallel to the mappings: index i holds the ACT
            ' field name and, per row, the trimmed source value of mapping i. Both are sized once,
            ' and arrData is overwritten before each ImportData call.
            ReDim arrActFieldNames(m_Import.Mappings.Count - 1)

            Dim guidsDestinations As GUIDList
            Dim guidDestination As Guid
            Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfFieldMappings, m_Import.Mappings.Count.ToString))
            For i As Integer = 0 To m_Import.Mappings.Count - 1
                Act.PrintProtocol(String.Format(ResImport.ProtocolFieldMapping, (i + 1).ToString, m_Import.Mappings(i).ToString))
                arrActFieldNames(i) = m_Import.Mappings(i).Destination.Attribute.Name.Trim
            Next
            ReDim arrData(m_Import.Mappings.Count - 1)
            datDomain = GetDataDomainFromACTDomainType(m_ACTDomain.DomainType)

            Act.PrintProtocol(String.Format(ResImport.ProtocolDomainToImportData, m_ACTDomain.DomainType.ToString))
            Act.PrintProtocol(String.Format(ResImport.ProtocolAttributeLinkBetweenSourceAndDestination, m_Import.Links.SelectedItem.ToString))


            m_Import.LogAttribute = GetAttribute(m_IZSource.Table, m_sLogAttributeName, "String", True)
            m_Import.LogErrorAttribute = GetAttribute(m_IZSource.Table, m_sLogErrorAttributeName, "String", True)

            Dim Record As AxTable.IRecord
            Dim iCompared As Integer
            Dim iDestinationCount As Integer
            Dim iCreated As Integer
            Dim IZSources As AxTable.IRecordIterator
            If m_Import.UseOnlyQualifiedSourceData Then
                IZSources = m_IZSource.Table.GetQualifiedRecords
            Else
                IZSources = m_IZSource.Table.GetAllRecords
            End If
            iNotFound = 0
            iCreated = 0
            iCompared = IZSources.Count
            IZSources.Start()
            Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfSourceDataRecords, iCompared.ToString))
            If m_Import.UseOnlyQualifiedDestinationData Then
                iDestinationCount = m_IZDestination.Table.GetQualifiedRecords.Count
            Else
                iDestinationCount = m_IZDestination.Table.GetAllRecords.Count
            End If
            Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfDestinationDataRecords, iDestinationCount.ToString))

            fStatus.Running = True
            Dim strL As String
            For iRecord = 1 To iCompared
                Record = IZSources.MoveNext
                ' Same prefixing as in GetLinkValuesAndIDsFromDestination, so an empty link value
                ' still forms the key "k" and matches destination rows whose link value is empty.
                strL = m_sKeyPrefix & XToString(Record.Value(m_Import.Links.SelectedItem.Source.Attribute))
                If hshLinkValuesAndIDs.Contains(strL) Then
                    guidsDestinations = hshLinkValuesAndIDs.Item(strL)
                    ' One source row can update several destination records, because every GUID
                    ' stored for the key gets the same data. Example: 4711 on three destination
                    ' rows gives three ImportData calls, and the log attributes keep the messages
                    ' of the last one.
                    For n As Integer = 0 To guidsDestinations.Count - 1
                        For i As Integer = 0 To m_Import.Mappings.Count - 1
                            arrData(i) = XToString(Record.Value(m_Import.Mappings(i).Source.Attribute))
                        Next i
                        Act.PrintStatus(String.Format(ResImport.StatusImportingData4, iRecord.ToString, iCompared.ToString, (n + 1).ToString, guidsDestinations.Count.ToString))
                        Act.ImportData(datDomain, guidsDestinations(n), arrActFieldNames, arrData, m_Import.EmptyOverwrites, m_Import.DataOverwrites, m_Import.MergeCaseSensitive, m_Import.IsTestMode)
                        SetLogAttributes(Record, Act.ImportMessage, Act.ImportErrorMessage)
                        If Act.ImportErrors > 0 Then
                            Act.PrintProtocol(Act.ImportErrorMessage)
                        End If
                        iImport += Act.ImportChangedValues
                        iImportNotChanged += Act.ImportNotChangedValues
                        iImportError += Act.ImportErrors
                    Next
                ElseIf m_Import.CreateNewRecords And Not m_Import.Mappings.PrimeSourceAttribute Is Nothing Then
                    Dim sNewPrimeSourceAttribute As String
                    sNewPrimeSourceAttribute = XToString(Record.Value(m_Import.Mappings.PrimeSourceAttribute.Attribute))
                    ' A new record needs a prime value; an empty one is logged as an error naming
                    ' both prime attributes.
                    If sNewPrimeSourceAttribute.Equals(String.Empty) Then
                        SetLogAttributes(Record, _
                                        ResImport.LogNotCreated, _
                                        String.Format(ResImport.LogDetailNoDataInSourceAttributeForDestinationAttribute, m_Import.Mappings.PrimeDestinationAttribute.Attribute.Name, m_Import.Mappings.PrimeSourceAttribute.Attribute.Name))
                        iImportError += 1
                    Else
                        ' In test mode no record is created, and the row counts as created only if
                        ' the log attributes exist.
                        If m_Import.IsTestMode Then
                            If m_Import.LogAttributesExist Then
                                Record.Value(m_Import.LogAttribute) = ResImport.LogNotCreatedInDemo
                                Record.Value(m_Import.LogErrorAttribute) = String.Empty
                                iCreated = iCreated + 1
                            End If
                        Else
                            ' CreateNewRecord is given only the prime field name and value;
                            ' Guid.Empty signals failure, and the framework's messages then go to
                            ' the protocol and to the log.
                            guidDestination = Act.CreateNewRecord(datDomain, m_Import.Mappings.PrimeDestinationAttribute.Attribute.Name, sNewPrimeSourceAttribute)
                            If guidDestination.Equals(Guid.Empty) Then
                                Act.PrintProtocol(Act.ShortErrorMessage)
                                SetLogAttributes(Record, _
                                            ResImport.LogNotCreated, _
                                            Act.ErrorMessage)
                                iImportError += 1
                            Else
                                iCreated = iCreated + 1
                                ' Creation counts as one changed value; this pairs with the minus
                                ' one applied to the not-changed count after the following
                                ' ImportData.
                                iImport += 1
                                For i As Integer = 0 To m_Import.Mappings.Count - 1
                                    arrData(i) = XToString(Record.Value(m_Import.Mappings(i).Source.Attribute))
                                Next i
                                Act.PrintStatus(String.Format(ResImport.StatusImportingData2, iRecord.ToString, iCompared.ToString))
                                Act.ImportData(datDomain, guidDestination, arrActFieldNames, arrData, m_Import.EmptyOverwrites, m_Import.DataOverwrites, m_Import.MergeCaseSensitive, m_Import.IsTestMode)
                                SetLogAttributes(Record, _
                                            String.Format(ResImport.LogCreated, Act.ImportMessage), _
                                            Act.ImportErrorMessage)
                                If Act.ImportErrors > 0 Then
                                    Act.PrintProtocol(Act.ImportErrorMessage)
                                End If
                                iImport += Act.ImportChangedValues
                                '------Primäres Attribut wurde schon bei der Erstellung hochgesetzt-----
                                iImportNotChanged += (Act.ImportNotChangedValues - 1)
                                iImportError += Act.ImportErrors
                            End If
                        End If
                    End If
                Else
                    ' Reached by unmatched rows when creation is off or no prime source attribute
                    ' is mapped; they are logged as not found with an empty error text.
                    SetLogAttributes(Record, _
                                     ResImport.LogNotFoundInDestinationData, _
                                     String.Empty)
                    iNotFound += 1
                End If
                Act.PrintStatus(String.Format(ResImport.StatusImportingData2, iRecord.ToString, iCompared.ToString))
                ' The abort flag is checked once per source row, after all of that row's
                ' destination updates have run.
                If Not fStatus.Running Then
                    Act.PrintProtocol(ResImport.ProtocolOperationAbortedByUser)
                    Exit For
                End If

            Next
            fStatus.Running = False
            ' Reports the key count of the destination lookup, that is the number of distinct link
            ' values, not the number of destination rows.
            Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfDifferentDataInDestinationData, hshLinkValuesAndIDs.Count.ToString))
            ' Only one of the not-found and created counts is printed, chosen by CreateNewRecords.
            If Not m_Import.CreateNewRecords Then
                Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfNotFoundedRecords, iNotFound.ToString))
            Else
                Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfCreatedRecords, iCreated.ToString))
            End If
            Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfChangedFiledValues, iImport.ToString))
            Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfNotChangedFieldValues, iImportNotChanged.ToString))
            Act.PrintProtocol(String.Format(ResImport.ProtocolCountOfNotChangedBecauseOfAnError, iImportError.ToString))
            Act.PrintProtocol(String.Format(ResImport.ProtocolDurationOfOperation, Now.Subtract(datStart).ToString))
            Act.PrintStatus(String.Empty)

            m_bDataChanged = (iImport > 0 Or iCreated > 0)
            m_IZSource.Table.Refresh()

' Reached both after a completed run and from the failed-connection jump.
CloseStatus:
            If fStatus IsNot Nothing Then
                fStatus.Running = False
                fStatus.Hide()
                If Act IsNot Nothing Then
                    Act.Disconnect()
                    Act.PrintStatus(String.Empty)
                End If
                fStatus.ShowDialog()
            End If


        End Sub
        ''' <summary>
        ''' Writes both log columns of one source row; it does nothing when LogAttributesExist is
        ''' False, so callers need no check of their own.
        ''' </summary>
        Private Sub SetLogAttributes(ByVal IZRecord As AxTable.IRecord, ByVal sLogAttributeText As String, ByVal sLogAttributeErrorText As String)
            If Not m_Import.LogAttributesExist Then Return
            IZRecord.Value(m_Import.LogAttribute) = sLogAttributeText
            IZRecord.Value(m_Import.LogErrorAttribute) = sLogAttributeErrorText
        End Sub

        ''' <summary>
        ''' Converts a cell value to text: Nothing becomes an empty string, and anything else goes
        ''' through CStr and is trimmed, so keys and field values carry no surrounding blanks.
        ''' </summary>
        Private Function XToString(ByVal Value As Object) As String
            If Value Is Nothing Then Return String.Empty
            Return CStr(Value).Trim
        End Function
        ''' <summary>
        ''' Finds an attribute by name, case-insensitively, through GetAttributeAtName. When it is
        ''' missing and Create is set, the method adds it with the given format and refreshes the
        ''' table; if adding throws, it shows a message and returns Nothing. An existing attribute
        ''' has its Format overwritten with FormatString.
        ''' </summary>
        Private Function GetAttribute(ByVal IZTable As AxTable.ITable, ByVal Name As String, ByVal FormatString As String, ByVal Create As Boolean) As AxTable.IAttribute
            If IZTable Is Nothing Then Return Nothing
            Dim IZAttribute As AxTable.IAttribute
            IZAttribute = GetAttributeAtName(Name, IZTable)
            If IZAttribute Is Nothing And Create Then
                Try
                    IZAttribute = CType(IZTable.Attributes.AddAttribute(Name, FormatString), AxTable.IAttribute)
                    IZTable.Refresh()
                Catch e As Exception
                    MsgBox(String.Format(ResImport.ErrorWhileCreatingAttribute, Name, e.Message), MsgBoxStyle.Exclamation)
                    Return Nothing
                End Try
            Else
                IZAttribute.Format = FormatString
            End If
            Return IZAttribute
        End Function
        ''' <summary>
        ''' Builds the main-entity lookup from the destination table. For each row, the link
        ''' attribute value becomes a prefixed key, and the DestinationID value is parsed as a GUID.
        ''' A row whose ID cannot be parsed shows a message and ends the scan, so the table then
        ''' holds only the rows read before it.
        ''' </summary>
        Private Function GetLinkValuesAndIDsFromDestination(ByVal plStatus As System.Windows.Forms.StatusBarPanel) As Hashtable
            Dim IZAttributeKey As AxTable.IAttribute
            Dim IZAttributeID As AxTable.IAttribute
            Dim guidDestination As Guid
            Dim hshLinksList As New Hashtable
            Dim guidsDestinations As GUIDList
            IZAttributeKey = m_Import.Links.SelectedItem.Destination.Attribute
            IZAttributeID = m_Import.DestinationID
            ' Without a link attribute or an ID column the empty table is returned, and every
            ' source row then goes to the create-or-not-found branch.
            If IZAttributeKey Is Nothing Then Return hshLinksList
            If IZAttributeID Is Nothing Then GoTo ReturnList

            Dim iCompared As Integer
            Dim IZDestinations As AxTable.IRecordIterator
            If m_Import.UseOnlyQualifiedDestinationData Then
                IZDestinations = m_IZDestination.Table.GetQualifiedRecords
            Else
                IZDestinations = m_IZDestination.Table.GetAllRecords
            End If
            iCompared = IZDestinations.Count
            IZDestinations.Start()
            Dim Record As AxTable.IRecord
            Dim iDestination As Integer
            Dim strL As String
            For iDestination = 1 To iCompared
                Record = IZDestinations.MoveNext
                strL = CStr(Record.Value(IZAttributeKey))
                Try
                    guidDestination = New Guid(CStr(Record.Value(IZAttributeID)))
                Catch ex As Exception
                    MsgBox(String.Format(ResImport.CantConvertAttributeValueToGUID, IZAttributeID.Name))
                    Exit For
                End Try

                strL = m_sKeyPrefix & strL
                ' One GUIDList per key without duplicates: two rows with key "k4711" and the same
                ' ID add it once; with different IDs both are kept.
                If Not hshLinksList.ContainsKey(strL) Then
                    guidsDestinations = New GUIDList
                    guidsDestinations.Add(guidDestination)
                    hshLinksList.Add(strL, guidsDestinations)
                Else
                    guidsDestinations = hshLinksList.Item(strL)
                    If Not guidsDestinations.Contains(guidDestination) Then guidsDestinations.Add(guidDestination)
                End If
                ' Every 250th row (250, 500, ...) the status panel shows progress and the message
                ' loop is pumped.
                If iDestination Mod 250 = 0 Then
                    plStatus.Text = String.Format(ResImport.StatusReadingGUIDsFromDestinationData, iDestination.ToString, iCompared.ToString)
                    Application.DoEvents()
                End If
            Next
ReturnList:
            Return hshLinksList

        End Function


        ''' <summary>
        ''' Asks the framework for the reference field's value in every main record of the domain;
        ''' the field is identified by the selected link's source ID. Record IDs are grouped by
        ''' prefixed value, and null or empty values are skipped, so they never form a key. On a
        ''' framework error or when no values are found, the empty dictionary is returned.
        ''' </summary>
        Private Function GetReferenceKeysAndUniqueIDsFromMainEntity(ByVal ACT As ACTFrameworker, ByVal plStatus As System.Windows.Forms.StatusBarPanel) As Collections.Generic.Dictionary(Of String, Collections.Generic.List(Of Guid))
            Dim hshLinksList As New Collections.Generic.Dictionary(Of String, Collections.Generic.List(Of Guid))
            Dim guidsDestinations As Collections.Generic.List(Of Guid)
            Dim lstValues As Collections.Generic.List(Of ACTFrameworker.IDValuePair)
            Dim strValue As String
            Dim strFieldID As String

            strFieldID = m_Import.Links.SelectedItem.Source.ID
            lstValues = ACT.GetAllValuesOfMainEntityField(GetDataDomainFromACTDomainType(m_ACTDomain.DomainType), strFieldID)

            If ACT.HasAnError Then
                ACT.PrintProtocol(ACT.ErrorMessage)
                Return hshLinksList
            ElseIf lstValues Is Nothing OrElse lstValues.Count = 0 Then
                ACT.PrintProtocol(String.Format(ResImport.ProtocolNoValuesFoundForTheReferenceField, GetDataDomainFromACTDomainType(m_ACTDomain.DomainType).ToString, strFieldID))
                Return hshLinksList
            End If

            For i As Integer = 0 To lstValues.Count - 1
                If Not lstValues(i).Value Is Nothing AndAlso Not String.IsNullOrEmpty(lstValues(i).Value.ToString) Then
                    strValue = m_sKeyPrefix & lstValues(i).Value.ToString
                    ' Unlike the destination lookup, IDs are not deduplicated here, so two records
                    ' with the same value always give a list of two.
                    If hshLinksList.ContainsKey(strValue) Then
                        hshLinksList.Item(strValue).Add(lstValues(i).ID)
                    Else
                        guidsDestinations = New Collections.Generic.List(Of Guid)
                        guidsDestinations.Add(lstValues(i).ID)
                        hshLinksList.Add(strValue, guidsDestinations)
                    End If
                End If

                ' Status is written at i = 0, 125, 250, and so on; since 0 Mod 125 is 0, the first
                ' value already reports.
                If i Mod 125 = 0 Then
                    ACT.PrintStatus(String.Format(ResImport.StatusCreatingHashTableForReferenceField, strFieldID, i, lstValues.Count))
                End If
            Next

            Return hshLinksList
        End Function


#Region "liste der Attribute erstellen"
        ''' <summary>
        ''' Lists the source table's plain attributes as import candidates, skipping non-attribute
        ''' bases and cone leaf types. An attribute that AttributeList.Contains already reports
        ''' triggers a message and is left out, so the first one wins.
        ''' </summary>
        Private Function GetAttributeListFromSource(ByVal IZTable As AxTable.ITable) As AttributeList
            Dim Attribute As Attribute
            Dim lstAttributes As New AttributeList
            Dim IZAttribute As AxTable.IAttribute
            Dim IZAttributeBase As AxTable.IAttributeBase

            For i As Integer = 0 To IZTable.GetAllAttributes.Count - 1

                IZAttributeBase = IZTable.GetAttributeAtIndex(i)
                If IZAttributeBase.BaseType <> AxTable.AttributeBaseType.btAttribute Then Continue For
                IZAttribute = CType(IZAttributeBase, AxTable.IAttribute)
                If IZAttribute.LeafType = AxTable.AttributeLeafType.IZAttributeLeaftypeCone Then Continue For

                Attribute = New Attribute(IZAttribute)
                If lstAttributes.Contains(Attribute) Then
                    MsgBox(String.Format(ResImport.MultipleAttributeNameInSourceAttributes, IZAttribute.Name))
                    Continue For
                End If
                lstAttributes.Add(Attribute)
            Next
            Return lstAttributes
        End Function

        ''' <summary>
        ''' Lists the destination attributes that correspond to standard ACT fields: an attribute
        ''' qualifies only if its ImportName starts with g_IZAttributeIDPrefix and the rest is a
        ''' field GUID known to the domain.
        ''' </summary>
        Private Function GetAttributeListFromDestinantion(ByVal IZTable As AxTable.ITable) As AttributeList
            Dim ACTDatabaseField As ACTField
            Dim guidField As Guid
            Dim Attribute As Attribute
            Dim lstAttributes As New AttributeList
            Dim IZAttribute As AxTable.IAttribute
            Dim IZAttributeBase As AxTable.IAttributeBase

            For i As Integer = 0 To IZTable.GetAllAttributes.Count - 1
                IZAttributeBase = IZTable.GetAttributeAtIndex(i)
                If IZAttributeBase.BaseType <> AxTable.AttributeBaseType.btAttribute Then Continue For
                IZAttribute = CType(IZAttributeBase, AxTable.IAttribute)
                If IZAttribute.LeafType <> AxTable.AttributeLeafType.ltAttribute Then Continue For
                ' IndexOf must be 0, so the prefix has to open the import name, not merely occur
                ' somewhere in it.
                If IZAttribute.ImportName.IndexOf(g_IZAttributeIDPrefix) <> 0 Then Continue For
                ' The remainder after the prefix must be GUID text; New Guid throws a
                ' FormatException for anything else.
                guidField = New Guid(IZAttribute.ImportName.Substring(g_IZAttributeIDPrefix.Length))
                ACTDatabaseField = m_ACTDomain.Fields.Item(guidField)
                If ACTDatabaseField Is Nothing Then Continue For
                ' GUID-typed fields are excluded except COMPANYID for contacts and STAGEID for
                ' opportunities, compared case-insensitively. Example: a Contact field named
                ' CompanyID of type Guid stays, and any other Guid field in that domain is
                ' skipped.
                If ACTDatabaseField.Type = ACTFieldDataType.Guid And Not (m_ACTDomain.DomainType = ACTDomainTypes.Contact And (ACTDatabaseField.Name.ToLower = "COMPANYID".ToLower)) And Not (m_ACTDomain.DomainType = ACTDomainTypes.OpportunityAll And (ACTDatabaseField.Name.ToLower = "STAGEID".ToLower)) Then Continue For
                If ACTDatabaseField.IsCustom Then Continue For

                Attribute = New Attribute(IZAttribute)
                ' The ACT field's prime flag is carried over to the list entry.
                If ACTDatabaseField.IsPrimeField Then Attribute.IsPrimeAttribute = True
                If lstAttributes.Contains(Attribute) Then
                    MsgBox(String.Format(ResImport.MultipleAttributeNameInDestinationAttributes, IZAttribute.Name))
                    Continue For
                End If
                lstAttributes.Add(Attribute)
            Next
            Return lstAttributes
        End Function
        ''' <summary>
        ''' Wraps the fixed field names of the domain as name-only attributes; they serve as the
        ''' destination list for history and activity import.
        ''' </summary>
        Private Function GetAttributeListFromACTDomain() As AttributeList
            Dim arrFieldNames() As String
            Dim lstAttributes As New AttributeList
            arrFieldNames = GetACTFieldNamesFromACTDomain()
            For i As Integer = 0 To arrFieldNames.Length - 1
                lstAttributes.Add(New Attribute(arrFieldNames(i)))
            Next
            Return lstAttributes
        End Function

        ''' <summary>
        ''' Returns the fixed ACT field names per sub-entity domain: 10 for contact activities and 8
        ''' for contact histories; other types get Nothing. IsFieldMappingValide requires a mapping
        ''' for each of them, and StartImportSubEntities reads exactly these names.
        ''' </summary>
        Private Function GetACTFieldNamesFromACTDomain() As String()
            Dim arrFieldNames() As String = Nothing
            Select Case m_ACTDomain.DomainType
                Case ACTDomainTypes.ContactActivity
                    ReDim arrFieldNames(9)
                    arrFieldNames(0) = ResACTDomain.fdnACTIVITYTYPE
                    arrFieldNames(1) = ResACTDomain.fdnPRIORITY
                    arrFieldNames(2) = ResACTDomain.fdnREGARDING
                    arrFieldNames(3) = ResACTDomain.fdnDETAILS
                    arrFieldNames(4) = ResACTDomain.fdnLOCATION
                    arrFieldNames(5) = ResACTDomain.fdnSTARTTIME
                    arrFieldNames(6) = ResACTDomain.fdnENDTIME
                    arrFieldNames(7) = ResACTDomain.fdnSCHEDULEDFOR
                    arrFieldNames(8) = ResACTDomain.fdnREFERENCEFIELD
                    arrFieldNames(9) = ResACTDomain.fdnFILENAME
                Case ACTDomainTypes.ContactHistory
                    ReDim arrFieldNames(7)
                    arrFieldNames(0) = ResACTDomain.fdnHISTORYTYPENAME
                    arrFieldNames(1) = ResACTDomain.fdnREGARDING
                    arrFieldNames(2) = ResACTDomain.fdnDETAILS
                    arrFieldNames(3) = ResACTDomain.fdnSTARTTIME
                    arrFieldNames(4) = ResACTDomain.fdnENDTIME
                    arrFieldNames(5) = ResACTDomain.fdnREFERENCEFIELD
                    arrFieldNames(6) = ResACTDomain.fdnMANAGER
                    arrFieldNames(7) = ResACTDomain.fdnFILENAME
                Case Else

            End Select
            Return arrFieldNames
        End Function
#End Region

#Region "Mapping"
        ''' <summary>
        ''' Turns container links into source-to-destination maps. Within each link, items whose PUN
        ''' equals m_PUNSource name the source attribute and items equal to m_PUNDestination name
        ''' the destination; a later matching item replaces an earlier one. Links lacking either
        ''' side, or naming an attribute absent from its table, are dropped.
        ''' </summary>
        Private Function GetMapListFromContainerLinkList() As MapList
            Dim IZSourceAttribute As AxTable.IAttribute
            Dim IZDestinationAttribute As AxTable.IAttribute
            Dim Item As PUNItem
            Dim Mapping As Map
            Dim MapList As New MapList

            For iLink As Integer = 0 To m_AttributeLinks.Count - 1
                IZSourceAttribute = Nothing
                IZDestinationAttribute = Nothing
                For ipunItem As Integer = 0 To m_AttributeLinks.Item(iLink).PUNList.Count - 1
                    Item = m_AttributeLinks.Item(iLink).PUNList.Item(ipunItem)
                    ' Because of the ElseIf, an item is only ever taken as the source when both
                    ' PUN fields hold the same value.
                    If m_PUNSource = Item.PUN Then
                        IZSourceAttribute = GetAttributeAtName(Item.IAttributeName, m_IZSource.Table)
                    ElseIf m_PUNDestination = Item.PUN Then
                        IZDestinationAttribute = GetAttributeAtName(Item.IAttributeName, m_IZDestination.Table)
                    End If
                Next
                If IZSourceAttribute Is Nothing Or IZDestinationAttribute Is Nothing Then Continue For
                Mapping = New Map(New Attribute(IZSourceAttribute), New Attribute(IZDestinationAttribute))
                MapList.Add(Mapping)
            Next
            Return MapList
        End Function
        ''' <summary>
        ''' For history and activity import, builds the link list from the contact domain's fields.
        ''' Each field of a character, email, GUID, case, number or URL type becomes a map from its
        ''' display name to an attribute named after its type. Any exception while reading the
        ''' contact fields shows its message and returns an empty list.
        ''' </summary>
        Private Function GetMapListFromACTDomain() As MapList
            Dim ACTContactFieldList As ACTFieldList = Nothing  'Bei Dokumenten, Schwerpunkten etc
            Dim Mapping As Map
            Dim MapList As New MapList

            Select Case m_ACTDomain.DomainType
                Case _
                    ACTDomainTypes.ContactHistory, _
                    ACTDomainTypes.ContactActivity
                    Try
                        ACTContactFieldList = m_ACTDomain.ACTDatabase.Domains.Item(ACTDomainTypes.Contact).Fields
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Exit Select
                    End Try

                    If ACTContactFieldList Is Nothing OrElse ACTContactFieldList.Count = 0 Then Exit Select
                    For i As Integer = 0 To ACTContactFieldList.Count - 1
                        If Not (ACTContactFieldList(i).Type = ACTFieldDataType.Character Or _
                                ACTContactFieldList(i).Type = ACTFieldDataType.Email Or _
                                ACTContactFieldList(i).Type = ACTFieldDataType.Guid Or _
                                ACTContactFieldList(i).Type = ACTFieldDataType.InitialCaps Or _
                                ACTContactFieldList(i).Type = ACTFieldDataType.Lowercase Or _
                                ACTContactFieldList(i).Type = ACTFieldDataType.Number Or _
                                ACTContactFieldList(i).Type = ACTFieldDataType.Uppercase Or _
                                ACTContactFieldList(i).Type = ACTFieldDataType.Url _
                                ) Then Continue For
                        Mapping = New Map(New Attribute(ACTContactFieldList.Item(i).DisplayName), New Attribute(ACTContactFieldList(i).Type.ToString))
                        MapList.Add(Mapping)
                    Next
                Case Else
                    'nothing
            End Select

            Return MapList
        End Function
        ''' <summary>
        ''' Linear search over all attributes that returns the first plain attribute whose name
        ''' matches case-insensitively, or Nothing. Example: "city" finds an attribute named "City".
        ''' </summary>
        Private Function GetAttributeAtName(ByVal AttributeName As String, ByVal IZTable As AxTable.ITable) As AxTable.IAttribute
            Dim IZAttributeBase As AxTable.IAttributeBase
            For i As Integer = 0 To IZTable.GetAllAttributes.Count - 1
                IZAttributeBase = IZTable.GetAttributeAtIndex(i)
                If IZAttributeBase.BaseType = AxTable.AttributeBaseType.btAttribute Then
                    If String.Compare(IZAttributeBase.Name, AttributeName, True) = 0 Then
                        Return CType(IZAttributeBase, AxTable.IAttribute)
                    End If
                End If
            Next
            Return Nothing
        End Function

#End Region

#Region "Prüfungen"
        ''' <summary>
        ''' Collapses each detailed domain type to one of the framework's four data domains by its
        ''' main entity. Example: ContactActivity and ContactHistory both map to Contact.
        ''' </summary>
        Private Function GetDataDomainFromACTDomainType(ByVal ACTDomain As ACTDomainTypes) As ACTFrameworker.DataDomain
            Select Case ACTDomain
                Case ACTDomainTypes.Contact, ACTDomainTypes.ContactHistory, ACTDomainTypes.ContactNote, ACTDomainTypes.ContactActivity, ACTDomainTypes.ContactOpportunity
                    Return ACTFrameworker.DataDomain.Contact
                Case ACTDomainTypes.Company, ACTDomainTypes.CompanyHistory, ACTDomainTypes.CompanyNote, ACTDomainTypes.CompanyActivity, ACTDomainTypes.CompanyOpportunity
                    Return ACTFrameworker.DataDomain.Company
                Case ACTDomainTypes.Group, ACTDomainTypes.GroupHistory, ACTDomainTypes.GroupNote, ACTDomainTypes.GroupActivity, ACTDomainTypes.GroupOpportunity
                    Return ACTFrameworker.DataDomain.Group
                Case ACTDomainTypes.OpportunityAll, ACTDomainTypes.OpportunityAllHistory, ACTDomainTypes.OpportunityAllNote, ACTDomainTypes.OpportunityAllActivity
                    Return ACTFrameworker.DataDomain.Opportunity
            End Select
        End Function
        ''' <summary>
        ''' Checks that every fixed field name of the domain has a mapped source attribute. Missing
        ''' names are collected one per line and shown in a single message, and a False result sends
        ''' StartImportSubEntities back to the mapping dialog.
        ''' </summary>
        Private Function IsFieldMappingValide() As Boolean
            Dim arrFieldIDs() As String
            Dim sFields As String = String.Empty

            If m_Import.Mappings.Count = 0 Then Return False
            arrFieldIDs = GetACTFieldNamesFromACTDomain()

            For i As Integer = 0 To arrFieldIDs.Length - 1
                If m_Import.Mappings.GetSourceAttributeFromDestinationID(arrFieldIDs(i)) Is Nothing Then
                    sFields &= arrFieldIDs(i) & vbCrLf
                End If
            Next
            If Not String.IsNullOrEmpty(sFields) Then
                MsgBox(ResImport.MsgPleaseMapFields & vbCrLf & sFields, MsgBoxStyle.Information)
                Return False
            End If
            Return True
        End Function
#End Region

    End Class
End Namespace
