' Wraps one ACT activity domain (contact, group, company or opportunity activities) of an ACT
' database as a data container. It builds the attribute list from the domain's fields and decides
' which attributes are locked and preselected. It also supplies the toolbar buttons, tree-view
' node, info text and InfoZoom loading that IDataContainer requires. GetAllAttributes runs inside
' the constructors, right after the base constructor, so it relies on the server, database and
' domain passed there. PUN combines database, server, domain category and data name into one
' identifying string, which also tags the toolbar buttons, identifies the tree node and serves as
' ToString.
Imports AltaLin.Util
Imports AltaLin.My.Resources
Imports Act.Framework
Imports APDatabaseManagerModuleLib.APDatabaseManagerModule
Imports APDatabaseLib
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Namespace Datacontainer.ACT7

    ''' <summary>
    ''' VerteilerContainer für Aktivitaeten
    ''' </summary>
    <Serializable()> _
    Public Class ContainerActivity : Inherits ContainerBase : Implements IDataContainer

#Region "Konstruktoren"

        ''' <summary>
        ''' Leaves the selected attributes and InfoZoom defaults unset; only the parameterized
        ''' constructors fill them.
        ''' </summary>
        Sub New()
            'Konstruktor
        End Sub
        ''' <summary>
        ''' Konstruktor
        ''' </summary>
        Sub New(ByVal Server As String, ByVal Database As String, ByVal ACTDomain As ACTDomainTypes)
            ' The base constructor must run first, because GetAllAttributes below reads the
            ' domain's fields through GetACTDatabaseObject and m_ACTDomain.
            MyBase.New(Server, Database, ACTDomain)

            'Hier kann die Initialisierung der Standardeigenschaften durchgeführt werden.
            Me.m_SelectedAttributes = Me.GetAllAttributes.GetSelectedAttributes
            ' Bottom table and the Plum scheme are the starting defaults for activity containers;
            ' callers can replace them through the DefaultInfoZoomTable and
            ' DefaultInfoZoomColorScheme properties.
            Me.m_DefaultInfoZoomTable = InfoZoomTables.Bottom
            Me.m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Plum

        End Sub
        ''' <summary>
        ''' Konstruktor
        ''' </summary>
        Sub New(ByVal Server As String, ByVal Database As String, ByVal ACTDomain As ACTDomainTypes, ByVal ACTDB As ACTDatabase)
            ' Same initialization as the other constructor, except that an ACTDatabase object is
            ' handed to the base as well.
            MyBase.New(Server, Database, ACTDomain, ACTDB)

            'Hier kann die Initialisierung der Standardeigenschaften durchgeführt werden.
            Me.m_SelectedAttributes = Me.GetAllAttributes.GetSelectedAttributes
            Me.m_DefaultInfoZoomTable = InfoZoomTables.Bottom
            Me.m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Plum

        End Sub

#End Region

#Region "Methoden iDataContainer"

        ''' <summary>
        ''' Adds up to three buttons: delete and import only for the ContactActivity domain, and the
        ''' unique-attribute-group button for every domain. Each button's Tag holds the PUN, which
        ''' ties it to this container.
        ''' </summary>
        Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements IDataContainer.AddCommandButtons

            Dim objButton1 As ToolStripButton = New ToolStripButton
            With objButton1
                ' Only the ContactActivity branch adds the button; the other listed domains have
                ' empty branches, so for them the created button is dropped.
                Select Case Me.m_ACTDomain
                    Case ACTDomainTypes.ContactActivity
                        .Image = ResACTCmdImage.DeleteContactActivities
                        .Name = ResACTCmdName.DeleteContactActivities
                        .Text = ResACTCmdText.DeleteContactActivities
                        .Enabled = True
                        .Visible = True
                        .Tag = Me.PUN
                        .ToolTipText = .Text
                        .DisplayStyle = ToolStripItemDisplayStyle.Image
                        CurrentToolbar.Items.Add(objButton1)
                    Case ACTDomainTypes.CompanyActivity
                    Case ACTDomainTypes.CompanyOpportunity
                    Case ACTDomainTypes.OpportunityAll
                    Case ACTDomainTypes.OpportunityAllHistory
                    Case ACTDomainTypes.OpportunityAllNote
                    Case ACTDomainTypes.OpportunityAllActivity

                End Select
            End With

            'Command Import Activity
            Dim objButton2 As ToolStripButton = New ToolStripButton
            With objButton2
                ' As with the delete button, listing more domains here changes nothing until their
                ' branches add objButton2 to the toolbar.
                Select Case Me.m_ACTDomain
                    Case ACTDomainTypes.ContactActivity
                        .Image = ResACTCmdImage.ImportContactActivities
                        .Name = ResACTCmdName.ImportContactActivity
                        .Text = ResACTCmdText.ImportContactActivity
                        .Enabled = True
                        .Visible = True
                        .Tag = Me.PUN
                        .ToolTipText = .Text
                        .DisplayStyle = ToolStripItemDisplayStyle.Image
                        CurrentToolbar.Items.Add(objButton2)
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

            'Eindeutige Auswahlliste erstellen
            Dim objButton3 As ToolStripButton = New ToolStripButton
            With objButton3
                .Image = ResACTCmdImage.CreateUniqueAttributeGroup
                .Name = ResACTCmdName.CreateUniqueAttributeGroup
                .Text = ResACTCmdText.CreateUniqueAttributeGroup
                .Enabled = True
                .Visible = True
                .Tag = Me.PUN
                .ToolTipText = .Text
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            ' Added outside any Select, so this button appears whatever the domain is.
            CurrentToolbar.Items.Add(objButton3)

        End Sub

        ''' <summary>
        ''' Erzeugungsdatum d. Datensatzes im Quellsystem
        ''' </summary>
        Public Property CreationDate() As Date Implements IDataContainer.CreationDate
            Get
                Return m_CreationDate
            End Get
            Set(ByVal Value As Date)
                m_CreationDate = Value
            End Set
        End Property

        ''' <summary>
        ''' Name des Containers
        ''' </summary>
        Public Property DataName() As String Implements IDataContainer.DataName
            Get
                ' Fixed resource text; the setter discards assignments, so DataName, and with it
                ' the last PUN segment, never changes.
                Return ResACTContainer.DataNameACTActivity
            End Get
            Set(ByVal Value As String)
                'Read only, Wert kann nicht geändert werden!
            End Set
        End Property

        ''' <summary>
        ''' Bezeichnung des Containers
        ''' </summary>
        Public Property DataString() As String Implements IDataContainer.DataString
            Get
                ' The domain enum name, e.g. "ContactActivity", serves as the container label;
                ' assignments are ignored.
                Return m_ACTDomain.ToString
            End Get
            Set(ByVal Value As String)
                'Bleibt erstmal Readonly, da dies sequentiell aufgebaut ist!
            End Set
        End Property

        ''' <summary>
        ''' Standardvorgabe für die in der InfoZoomTabelle anzuzeigenden Daten
        ''' </summary>
        Public Property DefaultInfoZoomTable() As InfoZoomTables Implements IDataContainer.DefaultInfoZoomTable
            Get
                Return Me.m_DefaultInfoZoomTable
            End Get
            Set(ByVal value As InfoZoomTables)
                Me.m_DefaultInfoZoomTable = value
            End Set
        End Property
        ''' <summary>
        ''' Standardvorgabe für die InfoZoomFarbeinstellung
        ''' </summary>
        Public Property DefaultInfoZoomColorScheme() As ColorSchemeTypes Implements IDataContainer.DefaultInfoZoomColorScheme
            Get
                Return Me.m_DefaultInfoZoomColorScheme
            End Get
            Set(ByVal value As ColorSchemeTypes)
                Me.m_DefaultInfoZoomColorScheme = value
            End Set
        End Property
        ''' <summary>
        ''' Der ExcelExporter stellt die Funktion zum Export der Daten zur Verfügung
        ''' </summary>
        Public Property ExcelExporter() As AltaLin.ExcelExport.Manager Implements IDataContainer.ExcelExporter
            Get
                Return Me.m_ExcelExporter
            End Get
            Set(ByVal Value As AltaLin.ExcelExport.Manager)
                m_ExcelExporter = Value
            End Set
        End Property

        ''' <summary>
        ''' Liefert alle in der ACT-Daten DB zur Verfügung stehenden Attribute zurück
        ''' </summary>
        Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes
            ' Builds a fresh list from the domain's field definitions on every call, so repeated
            ' calls do not share Attribute objects.
            Dim tmpAttr As Attribute
            Dim objDatabase As ACTDatabase
            Dim objField As ACTField

            objDatabase = Me.GetACTDatabaseObject()
            Dim oAllAttributes As AttributeList = New AttributeList
            ' A domain with no fields yields an empty list rather than Nothing.
            If objDatabase.Domains(m_ACTDomain).Fields.Count = 0 Then Return oAllAttributes

            With objDatabase.Domains(m_ACTDomain)

                For Each objField In .Fields

                    ' Skips calculated and picture fields, and any field that has the main table
                    ' key's name but sits in another table. For example, if the key is named X, a
                    ' field X from a joined table is dropped, while X in MainTableName passes.
                    If Not objField.Type = ACTFieldDataType.Calculated And Not objField.Type = ACTFieldDataType.Picture And Not (objField.Name = objDatabase.Domains(m_ACTDomain).MainTableKey And Not objField.Table = objDatabase.Domains(m_ACTDomain).MainTableName) Then

                        ' Every attribute starts unselected, unlocked and not unique; the rules
                        ' below only ever switch these to True, so their order does not matter for
                        ' Locked and Selected.
                        tmpAttr = New Attribute
                        With tmpAttr
                            .ID = objField.ID.ToString()
                            .Name = objField.DisplayName
                            .Format = objField.InfoZoomAttributeFormat
                            .Selected = False
                            .Locked = False
                            .IsUnique = False
                        End With

                        'Domainspezifische Attribute
                        Select Case Me.m_ACTDomain
                            ' For each of the four activity domains, the ID field of the parent
                            ' record type (contact, group, company, opportunity) is locked and
                            ' selected.
                            Case ACTDomainTypes.ContactActivity
                                If objField.Name = "CONTACTID" Then
                                    tmpAttr.Locked = True
                                    tmpAttr.Selected = True
                                End If
                            Case ACTDomainTypes.GroupActivity
                                If objField.Name = "GROUPID" Then
                                    tmpAttr.Locked = True
                                    tmpAttr.Selected = True
                                End If
                            Case ACTDomainTypes.CompanyActivity
                                If objField.Name = "COMPANYID" Then
                                    tmpAttr.Locked = True
                                    tmpAttr.Selected = True
                                End If
                            Case ACTDomainTypes.OpportunityAllActivity
                                If objField.Name = "OPPORTUNITYID" Then
                                    tmpAttr.Locked = True
                                    tmpAttr.Selected = True
                                End If
                        End Select

                        'Sperren und Vorgaben 
                        Select Case objField.Name
                            ' This Case compares against a value read at runtime and is tested
                            ' first. A field matching the main table key therefore gets IsUnique
                            ' even if it also matches a fixed name below, and it is the only
                            ' attribute ever marked unique.
                            Case objDatabase.Domains(m_ACTDomain).MainTableKey 'Muss immer selektiert/gesperrt sein
                                tmpAttr.Locked = True
                                tmpAttr.Selected = True
                                tmpAttr.IsUnique = True 'Schlüsselattribut kann als eindeutig gekennzeichnet werden
                            ' The following fixed field names are always locked and selected,
                            ' whatever the domain.
                            Case "REGARDING"  'Muss immer selektiert/gesperrt sein
                                tmpAttr.Locked = True
                                tmpAttr.Selected = True
                            Case "STARTTIME" 'Muss immer selektiert/gesperrt sein
                                tmpAttr.Locked = True
                                tmpAttr.Selected = True
                            ' Locked and selected only when the display name differs from the raw
                            ' field name; a field whose DisplayName is "ACTIVITYTYPEID" stays free
                            ' to deselect.
                            Case "ACTIVITYTYPEID" 'Muss immer selektiert außer als Attribut angelegt/gesperrt sein
                                If Not objField.DisplayName = "ACTIVITYTYPEID" Then
                                    tmpAttr.Locked = True
                                    tmpAttr.Selected = True
                                End If
                            Case "ACCESSORID" 'Muss immer selektiert/gesperrt sein
                                tmpAttr.Locked = True
                                tmpAttr.Selected = True
                            Case "ACCESSOR_ACTIVITYID" 'Muss immer selektiert/gesperrt sein
                                tmpAttr.Locked = True
                                tmpAttr.Selected = True
                            Case "CLEARED_DATE"
                                tmpAttr.Locked = True
                                tmpAttr.Selected = True
                            Case "STATUSNUM"
                                tmpAttr.Locked = True
                                tmpAttr.Selected = True
                                ' Maps stored status numbers to localized texts, e.g. the integer
                                ' value of Accepted is shown as ACTActivityStatusAccepted. The
                                ' table is filled on a fresh Attribute each time, so the keys
                                ' cannot repeat.
                                tmpAttr.ValueLookupTable.Add(CInt(ACTActivityInvitationStatus.Accepted), ResACTContainer.ACTActivityStatusAccepted)
                                tmpAttr.ValueLookupTable.Add(CInt(ACTActivityInvitationStatus.Tentative), ResACTContainer.ACTActivityStatusTentative)
                                tmpAttr.ValueLookupTable.Add(CInt(ACTActivityInvitationStatus.Declined), ResACTContainer.ACTActivityStatusDeclined)
                                tmpAttr.ValueLookupTable.Add(CInt(ACTActivityInvitationStatus.Deleted), ResACTContainer.ACTActivityStatusDeleted)

                        End Select

                        ' An attribute found in the container's current selection comes back
                        ' selected, so rebuilding the list keeps that choice. Nothing is
                        ' deselected here.
                        If Me.m_SelectedAttributes IsNot Nothing Then
                            If Me.m_SelectedAttributes.Contains(tmpAttr) Then
                                tmpAttr.Selected = True
                            End If
                        End If
                        ' Only fields that passed the filter above are added, in the order of the
                        ' domain's Fields collection.
                        oAllAttributes.Add(tmpAttr)

                    End If

                Next objField

            End With

            Return oAllAttributes

        End Function

        ''' <summary>
        ''' Lädt Daten des Verteilercontainers in das übergebene InfoZoom
        ''' </summary>
        ''' <param name="IZ">InfoZoom Control</param>
        ''' <remarks>Aus Performancegründen ByRef</remarks>
        <CLSCompliant(False)> _
        Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements IDataContainer.LoadInIZ
            ' All reading of ACT data into the control is delegated to
            ' ContainerBase.ReadACTDataInIZControl.
            Me.ReadACTDataInIZControl(IZ)
        End Sub

        ''' <summary>
        ''' Eindeutige Bezeichnung des Verteilercontainer-Datenteil
        ''' </summary>
        Public Property PUN() As String Implements IDataContainer.PUN
            Get
                Dim strNodeText As String
                Dim strCategory As String

                ' Domains outside the four activity domains get the unknown category instead of
                ' raising an error.
                Select Case Me.m_ACTDomain
                    Case ACTDomainTypes.ContactActivity
                        strCategory = ResACTContainer.CategoryACTContact

                    Case ACTDomainTypes.GroupActivity
                        strCategory = ResACTContainer.CategoryACTGroup

                    Case ACTDomainTypes.CompanyActivity
                        strCategory = ResACTContainer.CategoryACTCompany

                    Case ACTDomainTypes.OpportunityAllActivity
                        strCategory = ResACTContainer.CategoryACTOpportunityAll

                    Case Else
                        strCategory = ResACTContainer.CategoryACTUnknown

                End Select

                ' Database and server names pass through GetFilteredNameForPUN before being
                ' inserted into the NodeTextMaskACT format.
                strNodeText = String.Format(ResACTContainer.NodeTextMaskACT, GetFilteredNameForPUN(Me.m_sDatabase), GetFilteredNameForPUN(Me.m_sServer))

                ' Joins node text, category and data name with g_Separator. For ContactActivity
                ' this gives node text, separator, CategoryACTContact, separator,
                ' DataNameACTActivity. Because the node text comes from m_sDatabase and m_sServer,
                ' changing SourceName or SourceString changes PUN and ToString.
                Return strNodeText & g_Separator & strCategory & g_Separator & Me.DataName

            End Get
            Set(ByVal Value As String)
                'Read only, Wert kann nicht geändert werden!
            End Set
        End Property

        ''' <summary>
        ''' Zur Auswahl und späteren Übertragung markierte Attribute
        ''' </summary>
        Public Property SelectedAttributes() As AttributeList Implements IDataContainer.SelectedAttributes
            Get
                Return m_SelectedAttributes
            End Get
            Set(ByVal Value As AttributeList)
                ' Replacing the list here affects the next GetAllAttributes call, which marks
                ' every attribute contained in it as selected.
                m_SelectedAttributes = Value
            End Set
        End Property

        ''' <summary>
        ''' Sortierreihenfolge des Verteilercontainers/Verteilercontainer-Datenteils in der TreeView festlegen
        ''' </summary>
        ''' <param name="Tree">TreeView</param>
        Public Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView) Implements IDataContainer.ShowInTreeView

            ' Icon fields are set only for the four activity domains; any other domain keeps
            ' whatever icon values the fields held before.
            Select Case Me.m_ACTDomain
                Case ACTDomainTypes.ContactActivity
                    Me.m_TreeViewIconLevel1 = IconTreeView.ACT7_Contact
                    Me.m_TreeViewIconLevel2 = IconTreeView.ACT7_Contact_Activity
                Case ACTDomainTypes.GroupActivity
                    Me.m_TreeViewIconLevel1 = IconTreeView.ACT7_Group
                    Me.m_TreeViewIconLevel2 = IconTreeView.ACT7_Group_Activity
                Case ACTDomainTypes.CompanyActivity
                    Me.m_TreeViewIconLevel1 = IconTreeView.ACT7_Company
                    Me.m_TreeViewIconLevel2 = IconTreeView.ACT7_Company_Activity
                Case ACTDomainTypes.OpportunityAllActivity
                    Me.m_TreeViewIconLevel1 = IconTreeView.ACT7_OpportunityAll
                    Me.m_TreeViewIconLevel2 = IconTreeView.ACT7_OpportunityAll_Activity
            End Select

            ' The icons are assigned before this call, and the node is added under the container's
            ' PUN.
            Me.AddACTContainerInTreeView(Tree, Me.PUN)

        End Sub

        ''' <summary>
        ''' Namen des Servers/der Datei deren Daten in diesem Container enthalten sind
        ''' </summary>
        ''' <remarks>Konstruktor mit Servernamen als Parameter verwenden!</remarks>
        Public Property SourceName() As String Implements IDataContainer.SourceName
            Get
                Return m_sServer
            End Get
            Set(ByVal Value As String)
                ' The server name also feeds PUN, so assigning a new value renames the container
                ' in the tree and in ToString.
                m_sServer = Value
            End Set
        End Property

        ''' <summary>
        ''' Name der Datenbank/Tabelle deren Daten in diesem Container enthalten sind
        ''' </summary>
        ''' <remarks>Konstruktor mit Datenbankname als Parameter verwenden!</remarks>
        Public Property SourceString() As String Implements IDataContainer.SourceString
            Get
                Return m_sDatabase
            End Get
            Set(ByVal Value As String)
                ' The database name also feeds PUN, so assigning a new value changes the
                ' container's identifying string.
                m_sDatabase = Value
            End Set
        End Property

        ''' <summary>
        ''' Text der als Info angezeigt wird
        ''' </summary>
        ''' <param name="IZ">InfoZoomControl</param>
        ''' <returns>InfoText</returns>
        ''' <remarks>Dateiname/Tabelle, (Datensatzanzahl x Attribute)</remarks>
        <CLSCompliant(False)> _
        Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements IDataContainer.GetInfoText
            ' The text is produced entirely by ContainerBase.GetInfoTextBase for the given
            ' control.
            Return GetInfoTextBase(IZ)
        End Function

#End Region

        ''' <summary>
        ''' Gibt den freundlichen für die Oberfläche gedachten String zurück
        ''' </summary>
        Public Overrides Function ToString() As String
            ' ToString returns PUN, so UI lists show the same identifier that the tree node and
            ' button tags use.
            Return Me.PUN
        End Function

        Public ReadOnly Property DataMainType() As MainType Implements IDataContainer.DataMainType
            Get
                ' Constant value: every instance of this container reports the ACT7 main type,
                ' whatever its domain.
                Return MainType.ACT7
            End Get
        End Property
    End Class

End Namespace
