' Exposes the histories of one ACT! domain (contact, group, company or opportunity) as a data
' container that can be listed in a tree view, loaded into an InfoZoom control and bulk-deleted.
' m_ACTDomain, set through the base constructor, drives almost every member: which fields are
' locked or selected, which toolbar buttons appear, which tree icons and category text are used,
' and which owner column a delete needs. GetAllAttributes builds the attribute list that the
' constructors reduce to m_SelectedAttributes. DeleteHistories later depends on that selection
' still holding the unique history key and the locked owner-id column. PUN combines database,
' server, category and DataName into the path used as toolbar tag, tree entry and ToString result.
Imports AltaLin.Actor.ActorShared
Imports AltaLin.ExcelExport
Imports AltaLin.System.Windows.Forms
Imports AltaLin.Untility.Enums
Imports AltaLin.Datacontainer.Interfaces
Imports System.Windows.Forms
Imports AltaLin.Actor
Imports AltaLin.Datacontainer
Imports Interfaces = AltaLin.Datacontainer
Imports ResourceStrings = AltaLin.Datacontainer.ACT7

Namespace Datacontainer.ACT7
    <Serializable()> _
    Public Class ContainerHistory
        Inherits ContainerBase
        Implements IDataContainer

#Region "Constructor"
        ''' <summary>
        ''' Unlike the other constructors, this one sets no selected attributes and no InfoZoom
        ''' table or colour defaults; they keep whatever the base leaves.
        ''' </summary>
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(ByVal Server As String, ByVal Database As String, ByVal ACTDomain As ACTDomainTypes)
            MyBase.New(Server, Database, ACTDomain)
            ' Runs after the base constructor because GetAllAttributes reads the domain and
            ' database it stored. The default selection is taken from the full list, where the
            ' key, owner and fixed columns are already marked selected.
            Me.m_SelectedAttributes = Me.GetAllAttributes.GetSelectedAttributes()
            Me.m_DefaultInfoZoomTable = InfoZoomTables.Bottom
            Me.m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Orange
        End Sub
        ''' <summary>
        ''' Same as the previous constructor, but the base receives an existing ACTDatabase object
        ''' as well.
        ''' </summary>
        Public Sub New(ByVal Server As String, ByVal Database As String, ByVal ACTDomain As ACTDomainTypes, ByVal ACTDB As ACTDatabase)
            MyBase.New(Server, Database, ACTDomain, ACTDB)
            Me.m_SelectedAttributes = Me.GetAllAttributes.GetSelectedAttributes()
            Me.m_DefaultInfoZoomTable = InfoZoomTables.Bottom
            Me.m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Orange
        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' Only the four history domains get buttons; the listed non-history domains exit, and any
        ''' other domain falls through with nothing added. Each button's Tag is PUN, which lets a
        ''' handler relate the click to this container.
        ''' </summary>
        Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements Interfaces.IDataContainer.AddCommandButtons
            Select Case Me.m_ACTDomain
                Case ACTDomainTypes.ContactHistory, ACTDomainTypes.GroupHistory, ACTDomainTypes.CompanyHistory, ACTDomainTypes.OpportunityAllHistory
                    Dim toolbarBtn As System.Windows.Forms.ToolStripButton
                    toolbarBtn = New ToolStripButton
                    With toolbarBtn
                        Select Case Me.m_ACTDomain
                            Case ACTDomainTypes.ContactHistory
                                .Image = ResourceStrings.ResACTCmdImage.DeleteContactHistories
                                .Name = ResourceStrings.ResACTCmdName.DeleteContactHistories
                                .Text = ResourceStrings.ResACTCmdText.DeleteContactHistories
                            Case ACTDomainTypes.CompanyHistory
                                .Image = ResourceStrings.ResACTCmdImage.DeleteCompanyHistories
                                .Name = ResourceStrings.ResACTCmdName.DeleteCompanyHistories
                                .Text = ResourceStrings.ResACTCmdText.DeleteCompanyHistories
                            Case ACTDomainTypes.GroupHistory
                                .Image = ResourceStrings.ResACTCmdImage.DeleteGroupHistories
                                .Name = ResourceStrings.ResACTCmdName.DeleteGroupHistories
                                .Text = ResourceStrings.ResACTCmdText.DeleteGroupHistories
                            Case ACTDomainTypes.OpportunityAllHistory
                                .Image = ResourceStrings.ResACTCmdImage.DeleteOpportunityHistories
                                .Name = ResourceStrings.ResACTCmdName.DeleteOpportunityHistories
                                .Text = ResourceStrings.ResACTCmdText.DeleteOpportunityHistories
                        End Select
                        .Enabled = True
                        .Visible = True
                        .Tag = Me.PUN
                        ' Text has already been set by the inner Select, which always matches
                        ' because the outer Case admits only these four domains.
                        .ToolTipText = toolbarBtn.Text
                        .DisplayStyle = ToolStripItemDisplayStyle.Image
                    End With
                    CurrentToolbar.Items.Add(toolbarBtn)

                    ' Only ContactHistory gets an import button; for the other three history
                    ' domains this button is created but never added to the toolbar.
                    toolbarBtn = New ToolStripButton
                    With toolbarBtn
                        Select Case Me.m_ACTDomain
                            Case ACTDomainTypes.ContactHistory
                                .Image = ResourceStrings.ResACTCmdImage.ImportContactHistories
                                .Name = ResourceStrings.ResACTCmdName.ImportContactHistory
                                .Text = ResourceStrings.ResACTCmdText.ImportContactHistory
                                .Enabled = True
                                .Visible = True
                                .Tag = Me.PUN
                                .ToolTipText = toolbarBtn.Text
                                .DisplayStyle = ToolStripItemDisplayStyle.Image
                                CurrentToolbar.Items.Add(toolbarBtn)
                            Case ACTDomainTypes.ContactNote
                            Case ACTDomainTypes.ContactActivity
                            Case ACTDomainTypes.ContactOpportunity
                            Case ACTDomainTypes.GroupHistory
                            Case ACTDomainTypes.GroupNote
                            Case ACTDomainTypes.GroupActivity
                            Case ACTDomainTypes.GroupOpportunity
                            Case ACTDomainTypes.CompanyHistory
                            Case ACTDomainTypes.CompanyNote
                            Case ACTDomainTypes.CompanyActivity
                        End Select
                    End With

                    ' Every history domain gets the create-unique-attribute-group button, placed
                    ' after the delete (and, for contacts, import) buttons.
                    toolbarBtn = New ToolStripButton
                    With toolbarBtn
                        .Image = ResourceStrings.ResACTCmdImage.CreateUniqueAttributeGroup
                        .Name = ResourceStrings.ResACTCmdName.CreateUniqueAttributeGroup
                        .Text = ResourceStrings.ResACTCmdText.CreateUniqueAttributeGroup
                        .Enabled = True
                        .Visible = True
                        .Tag = Me.PUN
                        .ToolTipText = toolbarBtn.Text
                        .DisplayStyle = ToolStripItemDisplayStyle.Image
                    End With
                    CurrentToolbar.Items.Add(toolbarBtn)

                Case ACTDomainTypes.ContactNote, ACTDomainTypes.ContactActivity, ACTDomainTypes.ContactOpportunity, ACTDomainTypes.GroupNote, ACTDomainTypes.GroupActivity, ACTDomainTypes.GroupOpportunity, ACTDomainTypes.CompanyNote, ACTDomainTypes.CompanyActivity, ACTDomainTypes.CompanyOpportunity, ACTDomainTypes.OpportunityAll
                    Exit Sub

            End Select
        End Sub

        ''' <summary>
        ''' Deletes the histories of the records in the table from the ACT! database, after asking.
        ''' As for activities: not with a Viewer or Basic licence, only by an ACT! administrator, and
        ''' in test mode (nothing written) with the demo licence.
        ''' </summary>
        ''' <returns><c>true</c> if the histories have been handed to ACT! for deleting.</returns>
        <CLSCompliant(False)> _
        Public Function DeleteHistories(ByVal CurrentIZ As AxAxTable.AxCtrl) As Boolean
            Dim Framework As ACTFrameworker
            Dim Status As FormACTFrameworkerStatus
            Dim Domain As ACTFrameworker.DataDomain
            Dim sOwnerKey As String
            Dim Fields As ACTFieldList
            Dim KeyAttribute As AxTable.IAttribute = Nothing
            Dim OwnerAttribute As AxTable.IAttribute = Nothing
            Dim Records As AxTable.IRecordIterator
            Dim Record As AxTable.IRecord
            Dim HistoryGuid As System.Guid
            Dim listHistories As New List(Of System.Guid)
            Dim listOwners As New List(Of System.Guid)

            ' The licence check comes first, so Viewer and Basic users see the restriction message
            ' before any table or database access.
            Select Case g_Registrierung.License.Type
                Case License.ApplicationType.AltaLin_Viewer, License.ApplicationType.AltaLin_Basic
                    MsgBox(String.Format(ResAltaLin.VersionRestriction, License.ApplicationType.AltaLin_Professional.ToString), _
                    MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
                    Return False
            End Select

            ' ACT! finds a history only through the record it belongs to.
            Select Case m_ACTDomain
                ' Domain tells the framework which kind of record owns each history, and sOwnerKey
                ' is the internal field name of that owner's id column. For example,
                ' ContactHistory maps to Contact and "CONTACTID".
                Case ACTDomainTypes.ContactHistory
                    Domain = ACTFrameworker.DataDomain.Contact
                    sOwnerKey = "CONTACTID"
                Case ACTDomainTypes.GroupHistory
                    Domain = ACTFrameworker.DataDomain.Group
                    sOwnerKey = "GROUPID"
                Case ACTDomainTypes.CompanyHistory
                    Domain = ACTFrameworker.DataDomain.Company
                    sOwnerKey = "COMPANYID"
                Case ACTDomainTypes.OpportunityAllHistory
                    Domain = ACTFrameworker.DataDomain.Opportunity
                    sOwnerKey = "OPPORTUNITYID"
                Case Else
                    Return False
            End Select

            ' The history key is the unique attribute, the owner key a locked one (GetAllAttributes).
            Fields = GetACTDatabaseObject.Domains(m_ACTDomain).Fields
            ' Only selected attributes are searched, and if several are unique the last one wins.
            ' The main-table key is also locked, but the IsUnique branch catches it first, so it
            ' never counts as the owner.
            For Each Attribute As Attribute In m_SelectedAttributes
                If Attribute.IsUnique Then
                    KeyAttribute = GetIAttributeFromAttribute(Attribute, CurrentIZ)
                ElseIf Attribute.Locked AndAlso Fields(New System.Guid(Attribute.ID)).Name = sOwnerKey Then
                    OwnerAttribute = GetIAttributeFromAttribute(Attribute, CurrentIZ)
                End If
            Next
            ' Both columns must be in the selection and resolvable in the table, otherwise nothing
            ' is deleted. CObj makes the Is Nothing test work on the interface references.
            If CObj(KeyAttribute) Is Nothing OrElse CObj(OwnerAttribute) Is Nothing Then Return False

            ' Only the records the table currently qualifies are collected, so the user's filter
            ' decides which histories are deleted.
            Records = CurrentIZ.Table.GetQualifiedRecords
            Records.Start()
            ' Start positions the iterator and each MoveNext returns the next record, so the loop
            ' runs exactly Count times.
            For iActual As Integer = 1 To Records.Count
                Record = Records.MoveNext
                Try
                    ' Both cells are read as text and parsed as Guids. An empty or malformed value
                    ' throws, and the whole delete is then abandoned with a message, before
                    ' anything reaches ACT!.
                    HistoryGuid = New System.Guid(CStr(Record.Value(KeyAttribute)))
                    ' Duplicate rows are skipped, and listOwners stays parallel to listHistories.
                    ' For rows with history ids A, A, B, the lists become A, B, with the owners
                    ' taken from the first A row and the B row.
                    If Not listHistories.Contains(HistoryGuid) Then
                        listOwners.Add(New System.Guid(CStr(Record.Value(OwnerAttribute))))
                        listHistories.Add(HistoryGuid)
                    End If
                Catch ex As Exception
                    MsgBox(ResACTContainer.MessageErrorCollectingGUIDs & vbCrLf & ex.Message)
                    Return False
                End Try
            Next
            ' With no qualified rows there is nothing to confirm or delete.
            If listHistories.Count = 0 Then Return False

            ' The confirmation shows the count of distinct histories; answering No stops before
            ' any connection is made.
            If MsgBox(String.Format(ResACTContainer.MessageShouldDeleteHistories, listHistories.Count) & vbCrLf & _
            ResACTContainer.MessageCantUndoProcedure & vbCrLf & _
            ResACTContainer.MessageMakeABackupFirst, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                Return False
            End If

            ' The status window is shown modelessly while running, so the framework can write its
            ' protocol into txbProtocol and its progress into plStatus during the delete.
            Status = New FormACTFrameworkerStatus
            Status.Show()
            Status.Running = True

            Framework = New ACTFrameworker(Status.txbProtocol, Status.plStatus)
            Status.ACTFrameworker = Framework

            ' Connects with the configured default user name and an empty string in the following
            ' argument.
            Framework.Connect(Me.m_sServer, Me.m_sDatabase, g_Configuration.ACT.DefaultUserName, String.Empty, True)
            If Framework.IsConnected Then
                ' A non-administrator gets only a protocol entry; the function result then stays
                ' False.
                If Not Framework.IsAdministrator Then
                    Framework.PrintProtocol(ResACTContainer.ProtocolOnlyACTAdminsCanDeleteHistories)
                Else
                    ' A demo licence switches the framework to test mode, so the call runs but
                    ' nothing is written.
                    Framework.TestMode = (g_Registrierung.License.Type = License.ApplicationType.Demo)
                    ' Both arrays are passed in the same order, so index i of the owners belongs
                    ' to index i of the histories.
                    Framework.RemoveHistories(listHistories.ToArray, Domain, listOwners.ToArray)
                    ' The result is True once RemoveHistories returns; how many histories it
                    ' actually removed is not checked here.
                    DeleteHistories = True
                End If
            End If

            ' The protocol stays readable until the user closes the status window.
            Status.Running = False
            ' Hide is required first, because WinForms refuses ShowDialog on a form that is
            ' already visible.
            Status.Hide()
            Framework.PrintStatus(String.Empty)
            Status.ShowDialog()
            ' Disconnect runs only after the user closes the dialog, and it runs even when the
            ' connection failed.
            Framework.Disconnect()
        End Function

        ''' <summary>
        ''' Builds one Attribute per usable field of the domain, marking which fields are fixed
        ''' (Locked), preselected (Selected) and the record key (IsUnique). A domain with no fields
        ''' yields an empty list.
        ''' </summary>
        Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes
            Dim MyACTDatabase As ACTDatabase
            Dim ActField As ACTField
            Dim ACTDomain As ACTDomain
            Dim OneAttribute As Attribute
            Dim AllAttributes As New AttributeList

            MyACTDatabase = Me.GetACTDatabaseObject
            If MyACTDatabase.Domains.Item(Me.m_ACTDomain).Fields.Count = 0 Then
                Return AllAttributes
            End If
            ACTDomain = MyACTDatabase.Domains.Item(Me.m_ACTDomain)
            For Each ActField In ACTDomain.Fields
                ' Calculated and picture fields are skipped. So is any field named like the
                ' main-table key that belongs to another table, so only the main table's key
                ' column can become the unique attribute.
                If ActField.Type <> ACTFieldDataType.Calculated And ActField.Type <> ACTFieldDataType.Picture And Not (ActField.Name = MyACTDatabase.Domains.Item(Me.m_ACTDomain).MainTableKey And ActField.Table <> MyACTDatabase.Domains.Item(Me.m_ACTDomain).MainTableName) Then
                    OneAttribute = New Attribute
                    With OneAttribute
                        .ID = ActField.ID.ToString
                        .Name = ActField.DisplayName
                        .Format = ActField.InfoZoomAttributeFormat
                        .Selected = False
                        .Locked = False
                        .IsUnique = False
                    End With
                    ' The id of the record that owns the history is locked and selected, which is
                    ' the column DeleteHistories later looks up through sOwnerKey.
                    Select Case Me.m_ACTDomain
                        Case ACTDomainTypes.ContactHistory
                            If ActField.Name = "CONTACTID" Then
                                OneAttribute.Locked = True
                                OneAttribute.Selected = True
                            End If
                        Case ACTDomainTypes.GroupHistory
                            If ActField.Name = "GROUPID" Then
                                OneAttribute.Locked = True
                                OneAttribute.Selected = True
                            End If
                        Case ACTDomainTypes.CompanyHistory
                            If ActField.Name = "COMPANYID" Then
                                OneAttribute.Locked = True
                                OneAttribute.Selected = True
                            End If
                        Case ACTDomainTypes.OpportunityAllHistory
                            If ActField.Name = "OPPORTUNITYID" Then
                                OneAttribute.Locked = True
                                OneAttribute.Selected = True
                            End If
                    End Select
                    ' The first Case compares against the domain's main-table key at run time. A
                    ' field matching it becomes the unique key; the named history columns below
                    ' are only locked and selected.
                    Select Case ActField.Name
                        Case MyACTDatabase.Domains.Item(Me.m_ACTDomain).MainTableKey
                            OneAttribute.Locked = True
                            OneAttribute.Selected = True
                            OneAttribute.IsUnique = True
                        Case "REGARDING"
                            OneAttribute.Locked = True
                            OneAttribute.Selected = True
                        Case "STARTTIME"
                            OneAttribute.Locked = True
                            OneAttribute.Selected = True
                        Case "NAME"
                            OneAttribute.Locked = True
                            OneAttribute.Selected = True
                        Case "ACTIVITYTYPEID"
                            OneAttribute.Locked = True
                            OneAttribute.Selected = True
                        Case ""
                    End Select
                    ' When no selection exists yet, this check is skipped. Otherwise earlier
                    ' selections carry over, while locked fields stay selected whatever the stored
                    ' selection says.
                    If Not IsNothing(Me.m_SelectedAttributes) Then
                        If Me.m_SelectedAttributes.Contains(OneAttribute) Then OneAttribute.Selected = True
                    End If
                    AllAttributes.Add(OneAttribute)
                End If
            Next
            ACTDomain = Nothing
            Return AllAttributes
        End Function

        ''' <summary>
        ''' Loading is left entirely to the base class, which uses this container's domain, server
        ''' and database.
        ''' </summary>
        <CLSCompliantAttribute(False)> _
        Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements Interfaces.IDataContainer.LoadInIZ
            Me.ReadACTDataInIZControl(IZ)
        End Sub
#End Region

#Region "Properties"

        ''' <summary>
        ''' Returns the formatted database and server text, then the category, then DataName, joined
        ''' by g_Separator. For ContactHistory the middle part is CategoryACTContact. Domains other
        ''' than the four history domains get the unknown category. The setter ignores its value.
        ''' </summary>
        Public Overloads Property PUN() As String Implements Interfaces.IDataContainer.PUN
            Get
                Dim strCategory As String
                Select Case m_ACTDomain
                    Case ACTDomainTypes.ContactHistory
                        strCategory = ResACTContainer.CategoryACTContact
                    Case ACTDomainTypes.GroupHistory
                        strCategory = ResACTContainer.CategoryACTGroup
                    Case ACTDomainTypes.CompanyHistory
                        strCategory = ResACTContainer.CategoryACTCompany
                    Case ACTDomainTypes.OpportunityAllHistory
                        strCategory = ResACTContainer.CategoryACTOpportunityAll
                    Case Else
                        strCategory = ResACTContainer.CategoryACTUnknown
                End Select
                Return String.Format(ResACTContainer.NodeTextMaskACT, GetFilteredNameForPUN(Me.m_sDatabase), GetFilteredNameForPUN(Me.m_sServer)) & g_Separator & strCategory & g_Separator & Me.DataName
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        Public Property CreationDate() As Date Implements Interfaces.IDataContainer.CreationDate
            Get
                Return m_CreationDate
            End Get
            Set(ByVal Value As Date)
                m_CreationDate = Value
            End Set
        End Property

        ''' <summary>
        ''' Always returns the same history resource text, whatever the domain; the setter ignores
        ''' its value.
        ''' </summary>
        Public Property DataName() As String Implements Interfaces.IDataContainer.DataName
            Get
                Return ResACTContainer.DataNameACTHistory
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        ''' <summary>
        ''' Returns the enum member name of the domain, for example ContactHistory; the setter
        ''' ignores its value.
        ''' </summary>
        Public Property DataString() As String Implements Interfaces.IDataContainer.DataString
            Get
                Return Me.m_ACTDomain.ToString
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        ''' <summary>
        ''' Both history constructors default this to the bottom table and the orange colour scheme.
        ''' </summary>
        Public Property DefaultInfoZoomTable() As InfoZoomTables Implements Interfaces.IDataContainer.DefaultInfoZoomTable
            Get
                Return Me.m_DefaultInfoZoomTable
            End Get
            Set(ByVal Value As InfoZoomTables)
                Me.m_DefaultInfoZoomTable = Value
            End Set
        End Property
        Public Property DefaultInfoZoomColorScheme() As ColorSchemeTypes Implements Interfaces.IDataContainer.DefaultInfoZoomColorScheme
            Get
                Return Me.m_DefaultInfoZoomColorScheme
            End Get
            Set(ByVal Value As ColorSchemeTypes)
                Me.m_DefaultInfoZoomColorScheme = Value
            End Set
        End Property
        Public Property ExcelExporter() As Manager Implements Interfaces.IDataContainer.ExcelExporter
            Get
                Return Me.m_ExcelExporter
            End Get
            Set(ByVal Value As Manager)
                Me.m_ExcelExporter = Value
            End Set
        End Property

        ''' <summary>
        ''' This is the list DeleteHistories searches for the key and owner columns, so replacing it
        ''' can make deletes return False.
        ''' </summary>
        Public Property SelectedAttributes() As AttributeList Implements Interfaces.IDataContainer.SelectedAttributes
            Get
                Return m_SelectedAttributes
            End Get
            Set(ByVal Value As AttributeList)
                m_SelectedAttributes = Value
            End Set
        End Property

        ''' <summary>
        ''' The icon fields are set per domain before the base adds the entry under PUN; other
        ''' domains keep whatever icons were set before.
        ''' </summary>
        Public Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView) Implements Interfaces.IDataContainer.ShowInTreeView
            Select Case Me.m_ACTDomain
                Case ACTDomainTypes.ContactHistory
                    m_TreeViewIconLevel1 = IconTreeView.ACT7_Contact
                    m_TreeViewIconLevel2 = IconTreeView.ACT7_Contact_History
                Case ACTDomainTypes.GroupHistory
                    m_TreeViewIconLevel1 = IconTreeView.ACT7_Group
                    m_TreeViewIconLevel2 = IconTreeView.ACT7_Group_History
                Case ACTDomainTypes.CompanyHistory
                    m_TreeViewIconLevel1 = IconTreeView.ACT7_Company
                    m_TreeViewIconLevel2 = IconTreeView.ACT7_Company_History
                Case ACTDomainTypes.OpportunityAllHistory
                    m_TreeViewIconLevel1 = IconTreeView.ACT7_OpportunityAll
                    m_TreeViewIconLevel2 = IconTreeView.ACT7_OpportunityAll_History
            End Select
            Me.AddACTContainerInTreeView(Tree, Me.PUN)
        End Sub

        ''' <summary>
        ''' Holds the server name, which feeds PUN and the connection made in DeleteHistories.
        ''' </summary>
        Public Property SourceName() As String Implements Interfaces.IDataContainer.SourceName
            Get
                Return Me.m_sServer
            End Get
            Set(ByVal Value As String)
                Me.m_sServer = Value
            End Set
        End Property

        ''' <summary>
        ''' Holds the database name, used the same way as the server name.
        ''' </summary>
        Public Property SourceString() As String Implements Interfaces.IDataContainer.SourceString
            Get
                Return Me.m_sDatabase
            End Get
            Set(ByVal Value As String)
                Me.m_sDatabase = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the same path text as PUN, so lists and trees that call ToString display it.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.PUN
        End Function


        <CLSCompliantAttribute(False)> _
        Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements Interfaces.IDataContainer.GetInfoText
            ' The info text comes entirely from the base class.
            Return GetInfoTextBase(IZ)
        End Function

        Public ReadOnly Property DataMainType() As MainType Implements Interfaces.IDataContainer.DataMainType
            Get
                ' This container always reports ACT7, whatever its domain.
                Return MainType.ACT7
            End Get
        End Property
#End Region

    End Class
End Namespace
