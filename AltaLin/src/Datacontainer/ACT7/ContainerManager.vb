' Registers one ACT database as a set of data containers plus the links between them, and later
' tops up existing projects with containers that newer databases support. AddToDataContainerList
' reads the host, database and version from a dialog. It then builds the Contact, Company and
' Group root containers, each followed by its History, Note, Activity and Opportunity children,
' and links every child to its root by an ID column. ValidateDataContainerList walks an existing
' list, collects each distinct host/database pair, and adds the OpportunityAll and Accessor
' containers where they are missing. The private helpers communicate only through the m_ fields,
' so the list references, names, m_ACTDatabase and the root container fields must be set before
' AddACT12Container or AddACTAccessorContainer runs.
Imports Microsoft.Win32


Imports APUtil.modRegistry
Imports APSecurityManagerModuleLib.SPSPropertyRightConstants
Imports APDatabaseManagerModuleLib.AddressPLUS_DatabaseManagerConstants

Imports APModuleManagerModuleLib
Imports APDatabaseLib

Imports System.Windows.Forms

Imports AltaLin.MSMatchingIntern
Imports Excel = Microsoft.Office.Interop.Excel

Namespace Datacontainer.ACT7
''' <summary>
''' Error state comes from BaseErrorMessage; EditDataSource clears it with ClearError and sets it
''' with SetError, and the two properties below only pass the base values through.
''' </summary>
Public Class ContainerManager
    Inherits BaseErrorMessage
    Implements IDataContainerManager

    ''' <summary>
    ''' Both lists belong to the caller and arrive ByRef. Each public entry method stores them here
    ''' so that the private helpers add containers and links straight into the caller's collections.
    ''' </summary>
    Private m_DataContainers As DataContainerList
    Private m_LinkList As ContainerLinkList

    'Datacontainer
    Private m_DC_ContactData As IDataContainer
    Private m_DC_ContactHistory As IDataContainer
    Private m_DC_ContactNote As IDataContainer
    Private m_DC_ContactActivity As IDataContainer
    Private m_DC_ContactOpportunity As IDataContainer
    Private m_DC_ContactAccessor As IDataContainer

    ''' <summary>
    ''' The root fields (ContactData, CompanyData, GroupData, OpportunityAllData) are the parent
    ''' side of every link. They must be non-Nothing before their children are linked, because the
    ''' link constructor reads their PUN.
    ''' </summary>
    Private m_DC_CompanyData As IDataContainer
    Private m_DC_CompanyHistory As IDataContainer
    Private m_DC_CompanyNote As IDataContainer
    Private m_DC_CompanyActivity As IDataContainer
    Private m_DC_CompanyOpportunity As IDataContainer
    Private m_DC_CompanyAccessor As IDataContainer

    Private m_DC_GroupData As IDataContainer
    Private m_DC_GroupHistory As IDataContainer
    Private m_DC_GroupNote As IDataContainer
    Private m_DC_GroupActivity As IDataContainer
    Private m_DC_GroupOpportunity As IDataContainer
    Private m_DC_GroupAccessor As IDataContainer

    ''' <summary>
    ''' The OpportunityAll fields are assigned only in AddACT12Container. The OpportunityAll root
    ''' may also be looked up from the list in AddACTAccessorContainer.
    ''' </summary>
    Private m_DC_OpportunityAllData As IDataContainer
    Private m_DC_OpportunityAllHistory As IDataContainer
    Private m_DC_OpportunityAllNote As IDataContainer
    Private m_DC_OpportunityAllActivity As IDataContainer
    Private m_DC_OpportunityAllAccessor As IDataContainer

    ''' <summary>
    ''' Host, database and version describe the database currently being processed.
    ''' ValidateDataContainerList overwrites host and database for each database it visits.
    ''' </summary>
    Private m_sHostName As String = String.Empty
    Private m_sDatabaseName As String = String.Empty
    Private m_sDatabaseVersion As String = String.Empty
    ''' <summary>
    ''' One ACTDatabase object is handed to every container created in a pass, so all containers of
    ''' one database share it. ValidateDataContainerList replaces it before each version check.
    ''' </summary>
    Private m_ACTDatabase As ACTDatabase
  
    ' Property used for reading the ErrorMessage
    ' returns the error message.
    Public ReadOnly Property ErrorMessage() As String Implements IDataContainerManager.ErrorMessage
        Get
            Return MyBase.ErrorMessage
        End Get
    End Property

    Public ReadOnly Property HasAnError() As Boolean Implements IDataContainerManager.HasAnError
        Get
            Return MyBase.HasAnError()
        End Get
    End Property

    ' This function is used for adding a new datasource.
    ' The first thing that it has to do is to open the dialog
    ' that asks for the name of the new datasource.
    Public Sub AddToDataContainerList(ByRef DataContainers As DataContainerList, ByRef LinkList As ContainerLinkList) Implements IDataContainerManager.AddToDataContainerList

        ' Stored first so that AddACT12Container and AddACTAccessorContainer, which take no
        ' parameters, add into the same lists.
        m_DataContainers = DataContainers
        m_LinkList = LinkList

        ' The Using block disposes the dialog on every exit, including the Exit Sub on Cancel.
        Using l_Form As FormDataSource = New FormDataSource()
            With l_Form
                'default UserName
                .txbUserName.Text = g_Configuration.ACT.DefaultUserName
                .ShowDialog()
                ' On Cancel the method returns before any container or link is added, so the
                ' caller's lists stay as they were.
                If .DialogResult = DialogResult.Cancel Then
                    Exit Sub
                Else
                    'Save the default user
                    g_Configuration.ACT.DefaultUserName = .txbUserName.Text

                    'set datasourcename
                    m_sHostName = .txbHostName.Text
                    ' The version is kept as typed text and is not checked here; only the
                    ' comparison further down uses it.
                    m_sDatabaseName = .txbDatabaseName.Text
                    m_sDatabaseVersion = .txbDatabaseVersion.Text
                End If

                ' The database object is created from the dialog values without calling Connect.
                ' ValidateDataContainerList, by contrast, connects before reading the version.
                m_ACTDatabase = New ACTDatabase(m_sHostName, m_sDatabaseName)

                ' Pumps pending window messages so the closed dialog disappears from screen, then
                ' pauses half a second before the containers are built.
                Application.DoEvents()
                Threading.Thread.Sleep(500)
            End With
        End Using

        'Add the datacontainers
        m_DC_ContactData = New ContainerContact(m_sHostName, m_sDatabaseName, ACTDomainTypes.Contact, m_ACTDatabase)

        ' The PUN of the contact root acts as the key for the whole database. If it is already in
        ' the project, a message is shown and nothing at all is added, so a database is never
        ' registered twice.
        Dim l_sUnique As String = m_DC_ContactData.PUN
        If m_DataContainers.Contains(l_sUnique) Then
            MsgBox(String.Format(ResACTContainerManager.MessageACTDatabaseAlreadyInProject, m_sDatabaseName), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The contact root is added before its children so that every following link can name it
        ' as the parent.
        m_DataContainers.Add(m_DC_ContactData)

        'History
        m_DC_ContactHistory = New ContainerHistory(m_sHostName, m_sDatabaseName, ACTDomainTypes.ContactHistory, m_ACTDatabase)
        ' Each container is announced through PrintStatus before it is added, and each call costs
        ' at least 100 ms of sleep.
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_ContactHistory.PUN)
        m_DataContainers.Add(m_DC_ContactHistory)
        ' The link takes the parent PUN and column, the child PUN and column, a caption from the
        ' resources, and a True flag. Here both sides join on CONTACTID.
        m_LinkList.Add(New ContainerLink(m_DC_ContactData.PUN, "CONTACTID", m_DC_ContactHistory.PUN, "CONTACTID", _
                ResACTContainerManager.ContainerLinkContactHistory, True))

        'Note
        m_DC_ContactNote = New ContainerNote(m_sHostName, m_sDatabaseName, ACTDomainTypes.ContactNote, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_ContactNote.PUN)
        m_DataContainers.Add(m_DC_ContactNote)
        m_LinkList.Add(New ContainerLink(m_DC_ContactData.PUN, "CONTACTID", m_DC_ContactNote.PUN, "CONTACTID", _
                ResACTContainerManager.ContainerLinkContactNote, True))

        'Activity
        m_DC_ContactActivity = New ContainerActivity(m_sHostName, m_sDatabaseName, ACTDomainTypes.ContactActivity, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_ContactActivity.PUN)
        m_DataContainers.Add(m_DC_ContactActivity)
        m_LinkList.Add(New ContainerLink(m_DC_ContactData.PUN, "CONTACTID", m_DC_ContactActivity.PUN, "CONTACTID", _
                ResACTContainerManager.ContainerLinkContactActivity, True))

        'Opportunity
        m_DC_ContactOpportunity = New ContainerOpportunity(m_sHostName, m_sDatabaseName, ACTDomainTypes.ContactOpportunity, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_ContactOpportunity.PUN)
        m_DataContainers.Add(m_DC_ContactOpportunity)

        ' The contact opportunity child follows the same pattern as History, Note and Activity: it
        ' is joined to the contact root on CONTACTID.
        m_LinkList.Add(New ContainerLink(m_DC_ContactData.PUN, "CONTACTID", m_DC_ContactOpportunity.PUN, "CONTACTID", _
             ResACTContainerManager.ContainerLinkContactOpportunity, True))

        'company

        m_DC_CompanyData = New ContainerCompany(m_sHostName, m_sDatabaseName, ACTDomainTypes.Company, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_CompanyData.PUN)
        ' The company root is added before its link and children, just as the contact root was.
        m_DataContainers.Add(m_DC_CompanyData)

        'add Link to be backward compatible <= ACT11
        m_LinkList.Add(New ContainerLink(m_DC_CompanyData.PUN, "CONTACTID", m_DC_ContactData.PUN, "CONTACTID", _
                ResACTContainerManager.ContainerLinkContactCompanyLinked, True))

        'History
        m_DC_CompanyHistory = New ContainerHistory(m_sHostName, m_sDatabaseName, ACTDomainTypes.CompanyHistory, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_CompanyHistory.PUN)
        m_DataContainers.Add(m_DC_CompanyHistory)
        ' Company children join their root on COMPANYID rather than CONTACTID.
        m_LinkList.Add(New ContainerLink(m_DC_CompanyData.PUN, "COMPANYID", m_DC_CompanyHistory.PUN, "COMPANYID", _
                ResACTContainerManager.ContainerLinkCompanyHistory, True))

        'Note
        m_DC_CompanyNote = New ContainerNote(m_sHostName, m_sDatabaseName, ACTDomainTypes.CompanyNote, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_CompanyNote.PUN)
        m_DataContainers.Add(m_DC_CompanyNote)
        m_LinkList.Add(New ContainerLink(m_DC_CompanyData.PUN, "COMPANYID", m_DC_CompanyNote.PUN, "COMPANYID", _
                ResACTContainerManager.ContainerLinkCompanyNote, True))

        'Activity
        m_DC_CompanyActivity = New ContainerActivity(m_sHostName, m_sDatabaseName, ACTDomainTypes.CompanyActivity, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_CompanyActivity.PUN)
        m_DataContainers.Add(m_DC_CompanyActivity)
        m_LinkList.Add(New ContainerLink(m_DC_CompanyData.PUN, "COMPANYID", m_DC_CompanyActivity.PUN, "COMPANYID", _
                ResACTContainerManager.ContainerLinkCompanyActivity, True))

        'Opportunity
        m_DC_CompanyOpportunity = New ContainerOpportunity(m_sHostName, m_sDatabaseName, ACTDomainTypes.CompanyOpportunity, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_CompanyOpportunity.PUN)
        m_DataContainers.Add(m_DC_CompanyOpportunity)
        m_LinkList.Add(New ContainerLink(m_DC_CompanyData.PUN, "COMPANYID", m_DC_CompanyOpportunity.PUN, "COMPANYID", _
                ResACTContainerManager.ContainerLinkCompanyOpportunity, True))

        'Group

        m_DC_GroupData = New ContainerGroup(m_sHostName, m_sDatabaseName, ACTDomainTypes.Group, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_GroupData.PUN)
        m_DataContainers.Add(m_DC_GroupData)

        'add Link to be backward compatible <= ACT11
        m_LinkList.Add(New ContainerLink(m_DC_GroupData.PUN, "CONTACTID", m_DC_ContactData.PUN, "CONTACTID", _
            ResACTContainerManager.ContainerLinkContactGroup, True))

        'History
        m_DC_GroupHistory = New ContainerHistory(m_sHostName, m_sDatabaseName, ACTDomainTypes.GroupHistory, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_GroupHistory.PUN)
        m_DataContainers.Add(m_DC_GroupHistory)
        ' Group children join their root on GROUPID.
        m_LinkList.Add(New ContainerLink(m_DC_GroupData.PUN, "GROUPID", m_DC_GroupHistory.PUN, "GROUPID", _
            ResACTContainerManager.ContainerLinkGroupHistory, True))

        'Note
        m_DC_GroupNote = New ContainerNote(m_sHostName, m_sDatabaseName, ACTDomainTypes.GroupNote, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_GroupNote.PUN)
        m_DataContainers.Add(m_DC_GroupNote)
        m_LinkList.Add(New ContainerLink(m_DC_GroupData.PUN, "GROUPID", m_DC_GroupNote.PUN, "GROUPID", _
            ResACTContainerManager.ContainerLinkGroupNote, True))

        'Activity
        m_DC_GroupActivity = New ContainerActivity(m_sHostName, m_sDatabaseName, ACTDomainTypes.GroupActivity, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_GroupActivity.PUN)
        m_DataContainers.Add(m_DC_GroupActivity)
        m_LinkList.Add(New ContainerLink(m_DC_GroupData.PUN, "GROUPID", m_DC_GroupActivity.PUN, "GROUPID", _
            ResACTContainerManager.ContainerLinkGroupActivity, True))

        'Opportunity
        m_DC_GroupOpportunity = New ContainerOpportunity(m_sHostName, m_sDatabaseName, ACTDomainTypes.GroupOpportunity, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_GroupOpportunity.PUN)
        m_DataContainers.Add(m_DC_GroupOpportunity)
        m_LinkList.Add(New ContainerLink(m_DC_GroupData.PUN, "GROUPID", m_DC_GroupOpportunity.PUN, "GROUPID", _
            ResACTContainerManager.ContainerLinkGroupOpportunity, True))

        ' Both operands are strings, so VB compares them as text, not as numbers. "12" itself
        ' fails the test, while "12.0" or "13" pass. At this point all three roots are set, which
        ' both helpers require.
        If m_sDatabaseVersion > "12" Then
            'those datacontainer are only present for ACT12 and later
            AddACT12Container()

            'Accessor is also only present in ACT 12 and later
            AddACTAccessorContainer()
        End If

    End Sub

    ' This function is used for editing the datasource.
    <CLSCompliant(False)> _
    Public Sub EditDataSource(ByVal Containers As DataContainerList, ByVal Container As IDataContainer, _
        ByRef NewSourceName As String, ByRef NewSourceString As String, ByRef NewDataName As String, _
        ByRef NewDataString As String, ByRef PUNChanged As Boolean) Implements IDataContainerManager.EditDataSource

        ' Clears any earlier error so that HasAnError reflects only this edit attempt.
        ClearError()

        Using l_Form As FormDataSource = New FormDataSource()
            With l_Form
                'default UserName
                .txbUserName.Text = g_Configuration.ACT.DefaultUserName

                .ShowDialog()
                If .DialogResult = DialogResult.Cancel Then
                    Exit Sub
                Else
                    'Save the default user
                    g_Configuration.ACT.DefaultUserName = .txbUserName.Text

                    ' Only host and database are read back here, and the m_ fields are overwritten
                    ' before the duplicate check below. A rejected edit still leaves them changed.
                    m_sDatabaseName = .txbDatabaseName.Text
                    m_sHostName = .txbHostName.Text
                End If

            End With
        End Using

        ' The host comparison ignores case but the database comparison does not. For example,
        ' "Srv" against "SRV" with the same database counts as unchanged. Or is not
        ' short-circuited, so both comparisons are always evaluated.
        If String.Compare(Container.SourceName, m_sHostName, True) <> 0 Or _
            String.Compare(Container.SourceString, m_sDatabaseName) <> 0 Then
            ' A temporary contact container is built without a database object only to compute the
            ' PUN that the new source would have. That PUN is then checked against the project for
            ' a clash.
            Dim l_DC_ContactData As IDataContainer = New ContainerContact(m_sHostName, m_sDatabaseName, ACTDomainTypes.Contact)
            If Containers.Contains(l_DC_ContactData.PUN) Then
                MsgBox(String.Format(ResACTContainerManager.MessageACTDatabaseAlreadyInProject, m_sDatabaseName), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' This repeats the condition already tested above, so inside this branch PUNChanged is
            ' always set to True.
            PUNChanged = (String.Compare(Container.SourceName, m_sHostName, True) <> 0 Or _
                String.Compare(Container.SourceString, m_sDatabaseName) <> 0)
            ' The new host and database name go back to the caller through the ByRef parameters.
            ' No container in the list is changed here.
            NewSourceName = m_sHostName
            NewSourceString = m_sDatabaseName

        Else
            ' Choosing the same host and database (case-insensitive host, exact database) is
            ' reported as an error rather than treated as a no-op.
            SetError(String.Format(ResACTContainer.MessageACTDatabaseAlreadyInProject, m_sDatabaseName, m_sHostName))
        End If

    End Sub

    ''' <summary>
    ''' Adds the OpportunityAll root and its History, Note and Activity children for the current
    ''' database. m_DC_ContactData, m_DC_CompanyData and m_DC_GroupData must already be set, because
    ''' their PUNs are read for the three parent links.
    ''' </summary>
    Private Sub AddACT12Container()

        'OpportunityAll Data

        m_DC_OpportunityAllData = New ContainerOpportunityAll(m_sHostName, m_sDatabaseName, ACTDomainTypes.OpportunityAll, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_OpportunityAllData.PUN)
        m_DataContainers.Add(m_DC_OpportunityAllData)
        ' The OpportunityAll root is linked to all three roots, on CONTACTID, COMPANYID and
        ' GROUPID, with itself as the first party each time.
        m_LinkList.Add(New ContainerLink(m_DC_OpportunityAllData.PUN, "CONTACTID", m_DC_ContactData.PUN, "CONTACTID", _
            ResACTContainerManager.ContainerLinkOpportunityAllContact, True))
        m_LinkList.Add(New ContainerLink(m_DC_OpportunityAllData.PUN, "COMPANYID", m_DC_CompanyData.PUN, "COMPANYID", _
            ResACTContainerManager.ContainerLinkOpportunityAllCompany, True))
        m_LinkList.Add(New ContainerLink(m_DC_OpportunityAllData.PUN, "GROUPID", m_DC_GroupData.PUN, "GROUPID", _
            ResACTContainerManager.ContainerLinkOpportunityAllGroup, True))


        'OpportunityAll History

        m_DC_OpportunityAllHistory = New ContainerHistory(m_sHostName, m_sDatabaseName, ACTDomainTypes.OpportunityAllHistory, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_OpportunityAllHistory.PUN)
        m_DataContainers.Add(m_DC_OpportunityAllHistory)
        ' The children join their OpportunityAll root on OPPORTUNITYID.
        m_LinkList.Add(New ContainerLink(m_DC_OpportunityAllData.PUN, "OPPORTUNITYID", m_DC_OpportunityAllHistory.PUN, "OPPORTUNITYID", _
            ResACTContainerManager.ContainerLinkOpportunityAllHistory, True))

        'OpportunityAll Note

        m_DC_OpportunityAllNote = New ContainerNote(m_sHostName, m_sDatabaseName, ACTDomainTypes.OpportunityAllNote, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_OpportunityAllNote.PUN)
        m_DataContainers.Add(m_DC_OpportunityAllNote)
        m_LinkList.Add(New ContainerLink(m_DC_OpportunityAllData.PUN, "OPPORTUNITYID", m_DC_OpportunityAllNote.PUN, "OPPORTUNITYID", _
            ResACTContainerManager.ContainerLinkOpportunityAllNote, True))

        'Opportunity All activity

        m_DC_OpportunityAllActivity = New ContainerActivity(m_sHostName, m_sDatabaseName, ACTDomainTypes.OpportunityAllActivity, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_OpportunityAllActivity.PUN)
        m_DataContainers.Add(m_DC_OpportunityAllActivity)
        m_LinkList.Add(New ContainerLink(m_DC_OpportunityAllData.PUN, "OPPORTUNITYID", m_DC_OpportunityAllActivity.PUN, "OPPORTUNITYID", _
            ResACTContainerManager.ContainerLinkOpportunityAllActivity, True))
    End Sub

    ''' <summary>
    ''' Adds one Accessor container for each of the four roots. Before each one, if the root field
    ''' is still Nothing, the root is fetched from the list by rebuilding its PUN.
    ''' </summary>
    Private Sub AddACTAccessorContainer()
        'Accessor is also only present in ACT 12 and later

        Dim l_sPUN As String

        'if contact is not already created, make us of it instead of adding a new container
        If m_DC_ContactData Is Nothing Then
            ' The PUN is built from the node mask filled with database and host, then the
            ' separator, the category, the separator again, and the root data name. This is the
            ' same key the other lookups in this class rebuild.
            l_sPUN = String.Format(ResACTContainer.NodeTextMaskACT, m_sDatabaseName, m_sHostName) & ModMain.g_Separator & ResACTContainer.CategoryACTContact & ModMain.g_Separator & ResACTContainer.DataNameACTRootData
            m_DC_ContactData = m_DataContainers.Item(l_sPUN)
        End If


        ' The contact accessor joins the contact root on CONTACTID. Its presence is what
        ' ValidateDataContainerList checks to decide whether accessors still need adding.
        m_DC_ContactAccessor = New ContainerAccessor(m_sHostName, m_sDatabaseName, ACTDomainTypes.ContactAccessor, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_ContactAccessor.PUN)
        m_DataContainers.Add(m_DC_ContactAccessor)
        m_LinkList.Add(New ContainerLink(m_DC_ContactData.PUN, "CONTACTID", m_DC_ContactAccessor.PUN, "CONTACTID", _
                      ResACTContainerManager.ContainerLinkContactAccessor, True))

        'if group is not already created, make us of it instead of adding a new container
        If m_DC_GroupData Is Nothing Then
            l_sPUN = String.Format(ResACTContainer.NodeTextMaskACT, m_sDatabaseName, m_sHostName) & ModMain.g_Separator & ResACTContainer.CategoryACTGroup & ModMain.g_Separator & ResACTContainer.DataNameACTRootData
            m_DC_GroupData = m_DataContainers.Item(l_sPUN)
        End If

        ' The group accessor is linked on GROUPID to the group root, which is fetched from the
        ' list just above if it was not already set.
        m_DC_GroupAccessor = New ContainerAccessor(m_sHostName, m_sDatabaseName, ACTDomainTypes.GroupAccessor, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_GroupAccessor.PUN)
        m_DataContainers.Add(m_DC_GroupAccessor)
        m_LinkList.Add(New ContainerLink(m_DC_GroupData.PUN, "GROUPID", m_DC_GroupAccessor.PUN, "GROUPID", _
                      ResACTContainerManager.ContainerLinkGroupAccessor, True))


        'if company is not already created, make us of it instead of adding a new container
        If m_DC_CompanyData Is Nothing Then
            l_sPUN = String.Format(ResACTContainer.NodeTextMaskACT, m_sDatabaseName, m_sHostName) & ModMain.g_Separator & ResACTContainer.CategoryACTCompany & ModMain.g_Separator & ResACTContainer.DataNameACTRootData
            m_DC_CompanyData = m_DataContainers.Item(l_sPUN)
        End If

        ' The company accessor is linked on COMPANYID to the company root, which is fetched from
        ' the list just above if it was not already set.
        m_DC_CompanyAccessor = New ContainerAccessor(m_sHostName, m_sDatabaseName, ACTDomainTypes.CompanyAccessor, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_CompanyAccessor.PUN)
        m_DataContainers.Add(m_DC_CompanyAccessor)
        m_LinkList.Add(New ContainerLink(m_DC_CompanyData.PUN, "COMPANYID", m_DC_CompanyAccessor.PUN, "COMPANYID", _
                      ResACTContainerManager.ContainerLinkCompanyAccessor, True))

        'if opportunity data is not already created, make us of it instead of adding a new container
        If m_DC_OpportunityAllData Is Nothing Then
            l_sPUN = String.Format(ResACTContainer.NodeTextMaskACT, m_sDatabaseName, m_sHostName) & ModMain.g_Separator & ResACTContainer.CategoryACTOpportunityAll & ModMain.g_Separator & ResACTContainer.DataNameACTRootData
            m_DC_OpportunityAllData = m_DataContainers.Item(l_sPUN)
        End If

        ' The OpportunityAll accessor joins on OPPORTUNITYID, so an OpportunityAll root must be
        ' set or present in the list by this point.
        m_DC_OpportunityAllAccessor = New ContainerAccessor(m_sHostName, m_sDatabaseName, ACTDomainTypes.OpportunityAllAccessor, m_ACTDatabase)
        PrintStatus(ResAltaLin.StatusAddingDataContainer & " " & m_DC_OpportunityAllAccessor.PUN)
        m_DataContainers.Add(m_DC_OpportunityAllAccessor)
        m_LinkList.Add(New ContainerLink(m_DC_OpportunityAllData.PUN, "OPPORTUNITYID", m_DC_OpportunityAllAccessor.PUN, "OPPORTUNITYID", _
                      ResACTContainerManager.ContainerLinkOpportunityAllAccessor, True))

    End Sub

    ''' <summary>
    ''' Writes the text to the global status control, pumps messages so the label repaints during a
    ''' long loop, and sleeps 100 ms. A full pass therefore takes at least a couple of seconds.
    ''' </summary>
    Private Sub PrintStatus(ByVal Text As String)
        g_Status.Text = Text
        Application.DoEvents()
        System.Threading.Thread.Sleep(100)
    End Sub

    ''' <summary>
    ''' Holds one host/database pair so that ValidateDataContainerList can process each ACT database
    ''' once, however many containers it has.
    ''' </summary>
    Private Class ACTDatabaseInfo
        Public HostName As String = String.Empty
        Public DatabaseName As String = String.Empty

        Public Sub New()
        End Sub
        Public Sub New(Host As String, Database As String)
            ' Chains to the empty constructor before assigning the two fields.
            Me.New()
            HostName = Host
            DatabaseName = Database
        End Sub
    End Class

    ''' <summary>
    ''' Upgrades an existing project by adding OpportunityAll and Accessor containers to every ACT
    ''' database that lacks them and reports a version above "12". It first gathers the distinct
    ''' databases, then handles them one by one.
    ''' </summary>
    Public Sub ValidateDataContainerList(ByRef DataContainers As DataContainerList, ByRef LinkList As ContainerLinkList)

        m_DataContainers = DataContainers
        m_LinkList = LinkList

        ' Resets the names so that nothing from an earlier dialog carries into this pass.
        m_sDatabaseName = String.Empty
        m_sHostName = String.Empty

        'get all ACT database in container list
        '+ add OpportunityAll datacontainer for ACT12 database
        '+ add Account(ContactAccessor) datacontainer for ACT12 database if isn't done before
        Dim l_ACTDatabases As New List(Of ACTDatabaseInfo)
        l_ACTDatabases.Clear()
        For Each l_DC As IDataContainer In m_DataContainers

            ' Only containers whose PUN begins exactly with "ACT! (" at position 0 count as ACT
            ' containers. For those, SourceString holds the database name and SourceName the host.
            If l_DC.PUN.IndexOf("ACT! (") = 0 Then
                m_sDatabaseName = l_DC.SourceString
                m_sHostName = l_DC.SourceName
                'check if this database is already in our list
                Dim l_bFound As Boolean = False
                Dim l_iCount As Integer = 0
                ' A linear search over the pairs found so far. For example, twenty containers from
                ' one database produce a single entry. And is not short-circuited, so both fields
                ' are compared on every item.
                For l_iCount = 0 To l_ACTDatabases.Count - 1
                    If m_sDatabaseName = l_ACTDatabases.Item(l_iCount).DatabaseName And _
                        m_sHostName = l_ACTDatabases.Item(l_iCount).HostName Then
                        l_bFound = True
                        Exit For
                    End If
                Next l_iCount
                If l_bFound = False Then
                    Dim l_ADI As New ACTDatabaseInfo(m_sHostName, m_sDatabaseName)
                    Call l_ACTDatabases.Add(l_ADI)
                End If
            End If
        Next

        'let follows add OpportunityAll datacontainer
        Dim l_iCurrent As Integer
        ' Each iteration loads that database's names into the shared fields, which the helper
        ' methods then read.
        For l_iCurrent = 0 To l_ACTDatabases.Count - 1
            m_sDatabaseName = l_ACTDatabases.Item(l_iCurrent).DatabaseName
            m_sHostName = l_ACTDatabases.Item(l_iCurrent).HostName
            'check if is already created
            Dim l_sPUN As String = String.Format(ResACTContainer.NodeTextMaskACT, m_sDatabaseName, m_sHostName) & ModMain.g_Separator & ResACTContainer.CategoryACTOpportunityAll & ModMain.g_Separator & ResACTContainer.DataNameACTRootData
            ' A database counts as already upgraded when its OpportunityAll root PUN is present in
            ' the caller's list.
            If DataContainers.Contains(l_sPUN) = False Then
                'check if version of database is 12 or plus in order to add datacontainer
                m_ACTDatabase = New ACTDatabase(m_sHostName, m_sDatabaseName)
                m_ACTDatabase.Connect()
                If m_ACTDatabase.IsConnected Then
                    ' This is a text comparison, as in AddToDataContainerList, so a version
                    ' reading "12" is not upgraded.
                    If m_ACTDatabase.GetDBVersion > "12" Then
                        'In first create the contact, company and group container that are needed 
                        'for ACTE 12 OpportunityAll, Accessor link
                        CreateDatacontainerNeededForACT12Links()
                        AddACT12Container()
                    End If
                End If
            End If

            'check accessor data container
            l_sPUN = String.Format(ResACTContainer.NodeTextMaskACT, m_sDatabaseName, m_sHostName) & ModMain.g_Separator & ResACTContainer.CategoryACTContact & ModMain.g_Separator & ResACTContainer.DataNameACTAccessor
            ' Only the contact accessor is checked. If it exists, all four accessors are assumed
            ' present and none are added.
            If DataContainers.Contains(l_sPUN) = False Then
                'check if version of database is 12 or plus in order to add datacontainer
                m_ACTDatabase = New ACTDatabase(m_sHostName, m_sDatabaseName)
                m_ACTDatabase.Connect()
                If m_ACTDatabase.IsConnected Then
                    If m_ACTDatabase.GetDBVersion > "12" Then
                        AddACTAccessorContainer()
                    End If
                End If
            End If

        Next

    End Sub

    'create datacontainer needed for ACT 12 links
    Private Sub CreateDatacontainerNeededForACT12Links()

        ' Despite the name, nothing new is created. The three existing root containers are looked
        ' up in the list by PUN and stored in the root fields for the link-building helpers.
        Dim l_sPUN As String

        'contact
        l_sPUN = String.Format(ResACTContainer.NodeTextMaskACT, m_sDatabaseName, m_sHostName) & ModMain.g_Separator & ResACTContainer.CategoryACTContact & ModMain.g_Separator & ResACTContainer.DataNameACTRootData
        m_DC_ContactData = m_DataContainers.Item(l_sPUN)

        'company
        l_sPUN = String.Format(ResACTContainer.NodeTextMaskACT, m_sDatabaseName, m_sHostName) & ModMain.g_Separator & ResACTContainer.CategoryACTCompany & ModMain.g_Separator & ResACTContainer.DataNameACTRootData
        m_DC_CompanyData = m_DataContainers.Item(l_sPUN)

        'group
        l_sPUN = String.Format(ResACTContainer.NodeTextMaskACT, m_sDatabaseName, m_sHostName) & ModMain.g_Separator & ResACTContainer.CategoryACTGroup & ModMain.g_Separator & ResACTContainer.DataNameACTRootData
        m_DC_GroupData = m_DataContainers.Item(l_sPUN)

    End Sub

End Class
End Namespace
