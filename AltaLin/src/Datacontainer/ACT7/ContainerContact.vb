' Presents the contact domain of an ACT database as a data container, with the same structure as
' the company and group containers but its own column rules and buttons. Each constructor calls
' the base constructor, derives the default selected columns from GetAllAttributes, and sets the
' InfoZoom defaults with the top table. GetAllAttributes turns each usable field into an
' attribute, locks and selects the key, full name, company and type columns, and gives the type
' column a value lookup. PUN is built from the database, the server, the contact category and
' DataName. It is stored in button tags, handed to the tree view and returned by ToString.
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


<System.Serializable()> Public Class ContainerContact
    Inherits ContainerBase
    Implements IDataContainer


#Region "Member Variables"

    ' Enumeration ContactType
    Private Enum ContactType
        ''' <summary>
        ''' Numeric codes held in the TYPENUM field. GetAllAttributes maps each code to its display
        ''' text.
        ''' </summary>
        Contact = 0
        User = 1
        Secondary = 2
    End Enum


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

        ' The base constructor must run first so that GetAllAttributes can reach the database
        ' object. m_SelectedAttributes is still unassigned here, so the defaults come from the
        ' locked columns GetAllAttributes marks.
        MyBase.New(Server, Database, ACTDomain)

        ' Standardspalten setzen
        Me.m_SelectedAttributes = Me.GetAllAttributes.GetSelectedAttributes()

        ' Standardeinstellungen InfoZoom
        Me.m_DefaultInfoZoomTable = InfoZoomTables.Top
        ' Contacts open in the top InfoZoom table, while the company and group containers use the
        ' bottom one.
        Me.m_DefaultInfoZoomColorScheme = ColorSchemeTypes.SkyBlue
    End Sub

    Public Sub New(ByVal Server As String, _
                    ByVal Database As String, _
                    ByVal ACTDomain As ACTDomainTypes, _
                    ByVal ACTDB As ACTDatabase)

        ' Works like the three-argument constructor, but also passes an existing ACTDatabase
        ' instance to the base.
        MyBase.New(Server, Database, ACTDomain, ACTDB)

        ' Standardspalten setzen
        Me.m_SelectedAttributes = Me.GetAllAttributes.GetSelectedAttributes()

        ' Standardeinstellungen InfoZoom
        Me.m_DefaultInfoZoomTable = InfoZoomTables.Top
        Me.m_DefaultInfoZoomColorScheme = ColorSchemeTypes.SkyBlue
    End Sub

#End Region

#Region "Container Specific Methods Implementation"


    Public Property PUN() As String Implements IDataContainer.PUN
        Get
            ' The category is always the contact text, whatever domain the container was built
            ' with; a ContainerContact created for ACTDomainTypes.Company still reads as a contact
            ' node. The mask takes the filtered database name, then the filtered server name. The
            ' setter ignores values.
            Return String.Format(ResACTContainer.NodeTextMaskACT, Me.GetFilteredNameForPUN(Me.m_sDatabase), _
                                    Me.GetFilteredNameForPUN(Me.m_sServer)) & _
                                    ModMain.g_Separator & _
                                    ResACTContainer.CategoryACTContact & _
                                    ModMain.g_Separator & _
                                    Me.DataName
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property SourceName() As String Implements IDataContainer.SourceName
        Get
            ' The server name; PUN reads it, so setting it changes ToString and the tags of
            ' buttons added afterwards.
            Return Me.m_sServer
        End Get
        Set(ByVal Value As String)
            Me.m_sServer = Value
        End Set
    End Property

    Public Property SourceString() As String Implements IDataContainer.SourceString
        Get
            ' The database name, which is also the first value placed into the PUN mask.
            Return Me.m_sDatabase
        End Get
        Set(ByVal Value As String)
            Me.m_sDatabase = Value
        End Set
    End Property

    Public Property DataName() As String Implements IDataContainer.DataName
        Get
            ' Fixed resource text that forms the last PUN segment; assignments are discarded.
            Return ResACTContainer.DataNameACTRootData
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property DataString() As String Implements IDataContainer.DataString
        Get
            ' Returns the name of the domain enum value, for example "Contact"; assignments are
            ' ignored.
            Return Me.m_ACTDomain.ToString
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

    Public Property CreationDate() As Date Implements IDataContainer.CreationDate
        Get
            Return Me.m_CreationDate
        End Get
        Set(ByVal Value As Date)
            Me.m_CreationDate = Value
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

    Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes

        ' Creates new Attribute objects on every call, so the lookup entries added below never
        ' collide with those from an earlier call.
        Dim CurrentACTDB As ACTDatabase = Me.GetACTDatabaseObject()
        Dim CurrentField As ACTField
        Dim CurrentAttribute As Attribute
        Dim List As New AttributeList

        ' A domain without fields gives an empty list rather than Nothing.
        If CurrentACTDB.Domains(Me.m_ACTDomain).Fields.Count = 0 Then
            Return List
        End If

        With CurrentACTDB.Domains(Me.m_ACTDomain)

            For Each CurrentField In .Fields

                ' Drops calculated and picture fields, and key-named fields that come from a table
                ' other than the main one. And does not short-circuit, so every condition is
                ' checked for each field.
                If CurrentField.Type <> ACTFieldDataType.Calculated And _
                    CurrentField.Type <> ACTFieldDataType.Picture And _
                    Not (CurrentField.Name = CurrentACTDB.Domains(Me.m_ACTDomain).MainTableKey And _
                        Not CurrentField.Table = CurrentACTDB.Domains(Me.m_ACTDomain).MainTableName) Then

                    ' Starts unselected, unlocked and not unique; only the cases below raise these
                    ' flags.
                    CurrentAttribute = New Attribute

                    With CurrentAttribute
                        .ID = CurrentField.ID.ToString
                        .Name = CurrentField.DisplayName
                        .Format = CurrentField.InfoZoomAttributeFormat
                        .Selected = False
                        .Locked = False
                        .IsUnique = False
                    End With

                    ' The first matching Case wins. The key case is compared against MainTableKey
                    ' at run time, so a key named FULLNAME, COMPANY or TYPENUM would get the key
                    ' rules and no lookup.
                    Select Case CurrentField.Name

                        Case CurrentACTDB.Domains(Me.m_ACTDomain).MainTableKey

                            CurrentAttribute.Locked = True
                            CurrentAttribute.Selected = True
                            CurrentAttribute.IsUnique = True

                        Case "FULLNAME"

                            ' FULLNAME and COMPANY are locked and selected without the
                            ' custom-field or display-name checks used for NAME and CONTACTID in
                            ' the other containers.
                            CurrentAttribute.Locked = True
                            CurrentAttribute.Selected = True

                        Case "COMPANY"

                            CurrentAttribute.Locked = True
                            CurrentAttribute.Selected = True


                        Case "TYPENUM"

                            ' TYPENUM is displayed as text instead of codes: 0, 1 and 2 map to the
                            ' contact, user and secondary resource texts. Each of the three keys
                            ' is added exactly once, because the attribute is new.
                            CurrentAttribute.Locked = True
                            CurrentAttribute.Selected = True
                            CurrentAttribute.ValueLookupTable.Add(CInt(ContactType.Contact), ResACTContainer.ACTContactTypeContact)
                            CurrentAttribute.ValueLookupTable.Add(CInt(ContactType.User), ResACTContainer.ACTContactTypeUser)
                            CurrentAttribute.ValueLookupTable.Add(CInt(ContactType.Secondary), ResACTContainer.ACTContactTypeSecondary)

                    End Select


                    ' Wenn Attribut in Standardliste gefunden, dann Standardeinstellungen übernehmen
                    If Me.m_SelectedAttributes IsNot Nothing Then

                        ' Membership in the default list can only add a selection; locked columns
                        ' remain selected regardless.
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

    Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements IDataContainer.AddCommandButtons

        ' Contactlist Export Kommando
        Dim CmdCreateContactList As New Windows.Forms.ToolStripButton

        With CmdCreateContactList
            .Image = ResACTCmdImage.CreateContactList
            .Name = ResACTCmdName.CreateContactList
            .Text = ResACTCmdText.CreateContactList
            .Enabled = True
            .Visible = True
            ' Tag carries the PUN, tying the button to this container's node text.
            .Tag = Me.PUN
            ' Copies the text assigned just above; with the image-only display style, the tooltip
            ' is the only visible label.
            .ToolTipText = .Text
            .DisplayStyle = Windows.Forms.ToolStripItemDisplayStyle.Image
        End With
        ' Adds only two buttons, contact list and import. Unlike the company and group containers,
        ' there is no unique attribute group button, and repeated calls append duplicates.
        CurrentToolbar.Items.Add(CmdCreateContactList)

        ' Import Kommando
        Dim CmdImport As New Windows.Forms.ToolStripButton

        With CmdImport
            .Image = ResACTCmdImage.ImportContact
            .Name = ResACTCmdName.ImportContact
            .Text = ResACTCmdText.ImportContact
            .Enabled = True
            .Visible = True
            .Tag = Me.PUN
            .ToolTipText = .Text
            .DisplayStyle = Windows.Forms.ToolStripItemDisplayStyle.Image
        End With
        CurrentToolbar.Items.Add(CmdImport)

    End Sub

    Public Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView) Implements IDataContainer.ShowInTreeView

        ' Set the treeview level icons
        Me.m_TreeViewIconLevel1 = IconTreeView.ACT7_Contact
        ' The contact icon levels are set before the tree call so that they are in place when
        ' nodes for this PUN are added.
        Me.m_TreeViewIconLevel2 = IconTreeView.ACT7_Contact_Data

        ' Add the main nodes + contacts
        Me.AddACTContainerInTreeView(Tree, Me.PUN)

    End Sub

    <System.CLSCompliant(False)> Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements IDataContainer.LoadInIZ

        ' All loading into the InfoZoom control is done by the inherited method.
        Me.ReadACTDataInIZControl(IZ)

    End Sub

    Public Overrides Function ToString() As String

        ' Returns the PUN, so the container shows as its node text wherever it is converted to a
        ' string.
        Return Me.PUN

    End Function

    <System.CLSCompliant(False)> Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements IDataContainer.GetInfoText

        Return GetInfoTextBase(IZ)

    End Function

    Public ReadOnly Property DataMainType() As MainType Implements IDataContainer.DataMainType
        Get
            ' Always ACT7, whatever the domain.
            Return MainType.ACT7
        End Get
    End Property


#End Region

End Class

End Namespace
