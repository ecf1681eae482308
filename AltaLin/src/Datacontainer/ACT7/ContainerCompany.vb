' Presents the company domain of an ACT database as a data container. It builds the column list
' from the domain's fields, labels itself with a path-like node text, and adds its own toolbar
' buttons and tree nodes. Each constructor first calls the base constructor, then derives the
' default selected columns from GetAllAttributes, then sets the InfoZoom defaults. The base has to
' supply the database object before GetAllAttributes can run. PUN is the shared identity: it goes
' into every button's Tag, is handed to the tree-building call and is returned by ToString. The
' server and database names reach PUN through SourceName and SourceString.
Option Strict On
Option Explicit On



Imports APDatabaseManagerModuleLib


Imports APDatabaseLib

Imports APUtil
Imports AltaLin.Utility
Imports APUtil.Utility

Imports AltaLin.Shared
Imports AltaLin.Shared.Containerbase

Imports AltaLin.ExcelExport
Imports Microsoft.Office.Interop.Excel


Namespace Datacontainer.ACT7


''' <summary>
''' Declares no fields of its own. Server, database, domain, selected attributes, InfoZoom defaults,
''' export manager, creation date and tree icons are all inherited members that this class reads and
''' writes.
''' </summary>
<System.Serializable()> Public Class ContainerCompany
    Inherits ContainerBase
    Implements IDataContainer


#Region "Member Variables"


#End Region

#Region "Constructors"

    ''' <summary>
    ''' Derives nothing. Selected attributes and InfoZoom defaults stay at whatever the base holds
    ''' until they are assigned through the properties.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal Server As String, _
                    ByVal Database As String, _
                    ByVal ACTDomain As ACTDomainTypes)

        ' The base constructor must run first so that GetAllAttributes below can reach the ACT
        ' database object. This class has not assigned m_SelectedAttributes at that point, so the
        ' default selection comes from the flags GetAllAttributes sets for the locked key and name
        ' columns.
        MyBase.New(Server, Database, ACTDomain)

        ' Standardspalten setzen
        Me.m_SelectedAttributes = Me.GetAllAttributes.GetSelectedAttributes()

        ' Standardeinstellungen InfoZoom
        Me.m_DefaultInfoZoomTable = InfoZoomTables.Bottom
        Me.m_DefaultInfoZoomColorScheme = ColorSchemeTypes.SkyBlue
    End Sub

    Public Sub New(ByVal Server As String, _
                    ByVal Database As String, _
                    ByVal ACTDomain As ACTDomainTypes, _
                    ByVal ACTDB As ACTDatabase)

        ' Works like the three-argument constructor, but hands an existing ACTDatabase instance to
        ' the base as well.
        MyBase.New(Server, Database, ACTDomain, ACTDB)

        ' Standardspalten setzen
        Me.m_SelectedAttributes = Me.GetAllAttributes.GetSelectedAttributes()

        ' Standardeinstellungen InfoZoom
        Me.m_DefaultInfoZoomTable = InfoZoomTables.Bottom
        Me.m_DefaultInfoZoomColorScheme = ColorSchemeTypes.SkyBlue
    End Sub

#End Region

#Region "Container Specific Methods Implementation"

    Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements IDataContainer.AddCommandButtons

        ' Companylist Export Kommando
        Dim CmdCreateCompanyList As New Windows.Forms.ToolStripButton

        ' Image, name and text come from the company-specific resource entries. ToolTipText copies
        ' .Text, so it must follow the Text assignment. DisplayStyle Image hides the text on the
        ' strip, which leaves the tooltip as the only visible label.
        With CmdCreateCompanyList
            .Image = ResACTCmdImage.CreateCompanyList
            .Name = ResACTCmdName.CreateCompanyList
            .Text = ResACTCmdText.CreateCompanyList
            .Enabled = True
            .Visible = True
            ' Tag holds the PUN, the same string ToString returns, so the button can be matched to
            ' this container's node text.
            .Tag = Me.PUN
            .ToolTipText = .Text
            .DisplayStyle = Windows.Forms.ToolStripItemDisplayStyle.Image
        End With
        ' Buttons are appended in this order: company list, import, unique attribute group.
        ' Nothing removes earlier items, so a second call adds the three buttons again.
        CurrentToolbar.Items.Add(CmdCreateCompanyList)

        ' Import Kommando
        Dim CmdImport As New Windows.Forms.ToolStripButton

        With CmdImport
            .Image = ResACTCmdImage.ImportCompany
            .Name = ResACTCmdName.ImportCompany
            .Text = ResACTCmdText.ImportCompany
            .Enabled = True
            .Visible = True
            .Tag = Me.PUN
            .ToolTipText = .Text
            .DisplayStyle = Windows.Forms.ToolStripItemDisplayStyle.Image
        End With
        CurrentToolbar.Items.Add(CmdImport)

        ' Uniquegroup Kommando
        Dim CmdCreateUniqueAttributeGroup As New Windows.Forms.ToolStripButton

        With CmdCreateUniqueAttributeGroup
            .Image = ResACTCmdImage.CreateUniqueAttributeGroup
            .Name = ResACTCmdName.CreateUniqueAttributeGroup
            .Text = ResACTCmdText.CreateUniqueAttributeGroup
            .Enabled = True
            .Visible = True
            .Tag = Me.PUN
            .ToolTipText = .Text
            .DisplayStyle = Windows.Forms.ToolStripItemDisplayStyle.Image
        End With
        CurrentToolbar.Items.Add(CmdCreateUniqueAttributeGroup)

    End Sub

    Public Property CreationDate() As Date Implements IDataContainer.CreationDate
        Get
            Return Me.m_CreationDate
        End Get
        Set(ByVal Value As Date)
            Me.m_CreationDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns fixed resource text, the same for every instance, and the setter discards its value.
    ''' This text forms the last segment of PUN.
    ''' </summary>
    Public Property DataName() As String Implements IDataContainer.DataName
        Get
            Return ResACTContainer.DataNameACTRootData
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    ''' <summary>
    ''' Returns the name of the domain enum value, for example "Company" for ACTDomainTypes.Company.
    ''' Assignments are ignored.
    ''' </summary>
    Public Property DataString() As String Implements IDataContainer.DataString
        Get
            Return Me.m_ACTDomain.ToString
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property DefaultInfoZoomTable() As InfoZoomTables Implements IDataContainer.DefaultInfoZoomTable
        Get
            Return Me.m_DefaultInfoZoomTable
        End Get
        Set(ByVal Value As InfoZoomTables)
            Me.m_DefaultInfoZoomTable = Value
        End Set
    End Property

    Public Property DefaultInfoZoomColorScheme() As ColorSchemeTypes Implements IDataContainer.DefaultInfoZoomColorScheme
        Get
            Return Me.m_DefaultInfoZoomColorScheme
        End Get
        Set(ByVal Value As ColorSchemeTypes)
            Me.m_DefaultInfoZoomColorScheme = Value
        End Set
    End Property

    Public Property ExcelExporter() As Manager Implements IDataContainer.ExcelExporter
        Get
            Return Me.m_ExcelExporter
        End Get
        Set(ByVal Value As Manager)
            Me.m_ExcelExporter = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds a new Attribute for every usable field on each call, so flags changed on one returned
    ''' list never leak into a later one.
    ''' </summary>
    Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes

        Dim CurrentACTDB As ACTDatabase = Me.GetACTDatabaseObject()
        Dim CurrentField As ACTField
        Dim CurrentAttribute As Attribute
        Dim List As New AttributeList

        ' A domain without fields yields an empty list, never Nothing.
        If CurrentACTDB.Domains(Me.m_ACTDomain).Fields.Count = 0 Then
            Return List
        End If

        With CurrentACTDB.Domains(Me.m_ACTDomain)

            For Each CurrentField In .Fields

                ' Skips calculated and picture fields, and any field that carries the main table
                ' key's name but belongs to another table. Only the main table's own key column
                ' stands for the key. VB's And does not short-circuit, so all three conditions are
                ' evaluated for each field.
                If CurrentField.Type <> ACTFieldDataType.Calculated And _
                    CurrentField.Type <> ACTFieldDataType.Picture And _
                    Not (CurrentField.Name = CurrentACTDB.Domains(Me.m_ACTDomain).MainTableKey And _
                        Not CurrentField.Table = CurrentACTDB.Domains(Me.m_ACTDomain).MainTableName) Then

                    ' Every attribute starts unselected, unlocked and not unique; the cases below
                    ' are the only places these flags are raised.
                    CurrentAttribute = New Attribute

                    With CurrentAttribute
                        .ID = CurrentField.ID.ToString
                        .Name = CurrentField.DisplayName
                        .Format = CurrentField.InfoZoomAttributeFormat
                        .Selected = False
                        .Locked = False
                        .IsUnique = False
                    End With


                    ' The first matching Case wins, and the key case is compared at run time with
                    ' the domain's MainTableKey. If that key were itself NAME or CONTACTID, the
                    ' key rules would apply instead of the rules below.
                    Select Case CurrentField.Name

                        Case CurrentACTDB.Domains(Me.m_ACTDomain).MainTableKey

                            CurrentAttribute.Locked = True
                            CurrentAttribute.Selected = True
                            CurrentAttribute.IsUnique = True

                        Case "NAME"

                            ' Only the built-in NAME field is locked; a custom field that happens
                            ' to be called NAME stays an optional column.
                            If Not CurrentField.IsCustom Then
                                CurrentAttribute.Locked = True
                                CurrentAttribute.Selected = True
                            End If

                        Case "CONTACTID"

                            ' CONTACTID is locked only while its display name equals its field
                            ' name. Once it shows a different display name, it becomes an ordinary
                            ' optional column.
                            If CurrentField.Name = CurrentField.DisplayName Then
                                CurrentAttribute.Locked = True
                                CurrentAttribute.Selected = True
                            End If

                    End Select

                    ' Wenn Attribut in Standardliste gefunden, dann Standardeinstellungen übernehmen
                    If Me.m_SelectedAttributes IsNot Nothing Then

                        ' The default list can only add a selection and never clears one, so
                        ' locked columns stay selected whatever the list holds.
                        If Me.m_SelectedAttributes.Contains(CurrentAttribute) Then

                            CurrentAttribute.Selected = True

                        End If

                    End If

                    List.Add(CurrentAttribute)

                End If

            Next

        End With

        Return List

    End Function

    ''' <summary>
    ''' All reading into the InfoZoom control is done by the inherited method.
    ''' </summary>
    <System.CLSCompliant(False)> Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements IDataContainer.LoadInIZ

        Me.ReadACTDataInIZControl(IZ)

    End Sub

    Public Property PUN() As String Implements IDataContainer.PUN
        Get

            ' The category follows the domain passed to the constructor, not this class. A
            ' ContainerCompany built for ACTDomainTypes.Contact is labelled as a contact, and any
            ' domain other than the three listed gets the unknown category.
            Dim CategoryText As String

            ' Kategoriename
            Select Case Me.m_ACTDomain

                Case ACTDomainTypes.Contact

                    CategoryText = ResACTContainer.CategoryACTContact

                Case ACTDomainTypes.Group

                    CategoryText = ResACTContainer.CategoryACTGroup

                Case ACTDomainTypes.Company

                    CategoryText = ResACTContainer.CategoryACTCompany

                Case Else

                    CategoryText = ResACTContainer.CategoryACTUnknown

            End Select

            ' Fills the mask with the filtered database name first and the filtered server name
            ' second, then appends separator, category, separator and DataName, giving mask(db,
            ' server) & sep & category & sep & DataName. The setter ignores values, so PUN changes
            ' only through the server, database or domain.
            Return String.Format(ResACTContainer.NodeTextMaskACT, Me.GetFilteredNameForPUN(Me.m_sDatabase), _
                                    Me.GetFilteredNameForPUN(Me.m_sServer)) & _
                                    ModMain.g_Separator & _
                                    CategoryText & _
                                    ModMain.g_Separator & _
                                    Me.DataName

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property SelectedAttributes() As AttributeList Implements IDataContainer.SelectedAttributes
        Get
            Return Me.m_SelectedAttributes
        End Get
        Set(ByVal Value As AttributeList)
            Me.m_SelectedAttributes = Value
        End Set
    End Property

    Public Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView) Implements IDataContainer.ShowInTreeView

        ' Set the treeview level icons
        Me.m_TreeViewIconLevel1 = IconTreeView.ACT7_Company
        ' Both icon levels are assigned before AddACTContainerInTreeView is called with the PUN,
        ' so they are in place when the nodes are added.
        Me.m_TreeViewIconLevel2 = IconTreeView.ACT7_Company_Data

        ' Add the main nodes + companies
        Me.AddACTContainerInTreeView(Tree, Me.PUN)

    End Sub

    Public Property SourceName() As String Implements IDataContainer.SourceName
        Get
            ' SourceName is the server name and SourceString the database name. PUN reads both, so
            ' setting either changes ToString and the tags of buttons added afterwards, but not
            ' tags already created.
            Return (Me.m_sServer)
        End Get
        Set(ByVal Value As String)
            Me.m_sServer = Value
        End Set
    End Property

    Public Property SourceString() As String Implements IDataContainer.SourceString
        Get
            Return Me.m_sDatabase
        End Get
        Set(ByVal Value As String)
            Me.m_sDatabase = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Returns the node text, so the container shows as its PUN wherever it is converted to a
        ' string.
        Return Me.PUN
    End Function

    <System.CLSCompliant(False)> Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements IDataContainer.GetInfoText

        Return GetInfoTextBase(IZ)

    End Function

    ''' <summary>
    ''' Always ACT7, whatever the domain.
    ''' </summary>
    Public ReadOnly Property DataMainType() As MainType Implements IDataContainer.DataMainType
        Get
            Return MainType.ACT7
        End Get
    End Property

#End Region

End Class

End Namespace
