' Holds the data-container state for an "additional" domain of the address database: source and
' data names, domain, selected attributes and display defaults. The attribute list comes from
' opening a DataSource, reading the fields of the container's domain and turning each into an
' Attribute, with key and system fields locked and selected. The parameterized constructor calls
' GetAllAttributes right away, so creating a container opens and closes a data source. PUN builds
' the text used as the tree node name and as ToString.
Namespace Datacontainer.AdressPLUS
<Serializable()> _
Public Class ContainerAdditional
    Inherits ContainerBase
    Implements IDataContainer
    ''' <summary>
    ''' Leaves all state at the defaults of this class and its base.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal SourceName As String, ByVal SourceString As String, ByVal DataName As String, ByVal DataString As String, ByVal Domain As DomainTypes)
        MyBase.New(SourceName, SourceString, DataName, DataString, Domain)
        ' The full attribute list is built here, and only its selected entries are kept.
        m_SelectedAttributes = GetAllAttributes.GetSelectedAttributes
        ' New containers open in the bottom table with the Butter color scheme unless these are
        ' changed through the properties.
        m_DefaultInfoZoomTable = InfoZoomTables.Bottom
        m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Butter
    End Sub
    ''' <summary>
    ''' Adds no buttons to the toolbar.
    ''' </summary>
    Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements IDataContainer.AddCommandButtons
    End Sub

    Property CreationDate() As Date Implements IDataContainer.CreationDate
        Get
            Return m_CreationDate
        End Get
        Set(ByVal value As Date)
            m_CreationDate = value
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


    Property DefaultInfoZoomColorScheme() As ColorSchemeTypes Implements IDataContainer.DefaultInfoZoomColorScheme
        Get
            Return m_DefaultInfoZoomColorScheme
        End Get
        Set(ByVal Value As ColorSchemeTypes)
            m_DefaultInfoZoomColorScheme = Value
        End Set
    End Property

    Property DefaultInfoZoomTable() As InfoZoomTables Implements IDataContainer.DefaultInfoZoomTable
        Get
            Return m_DefaultInfoZoomTable
        End Get
        Set(ByVal Value As InfoZoomTables)
            m_DefaultInfoZoomTable = Value
        End Set
    End Property

    Property ExcelExporter() As AltaLin.ExcelExport.Manager Implements IDataContainer.ExcelExporter
        Get
            Return m_ExcelExporter
        End Get
        Set(ByVal value As AltaLin.ExcelExport.Manager)
            m_ExcelExporter = value
        End Set
    End Property

    ''' <summary>
    ''' Lädt alle Adress Attribute in eine Liste.
    ''' </summary>
    ''' <returns>Liste mit Attributen</returns>
    ''' <remarks></remarks>
    Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes
        ' Each call opens its own data source and closes it before returning.
        Dim DataSource As New DataSource(m_sSourceName, m_sSourceString, True)
        DataSource.Connect()
        Dim CurrentAttribute As Attribute
        Dim TempAttributList As New AttributeList

        ' A domain with no fields gives an empty list.
        If DataSource.Domains.Item(m_Domain).Fields.Count <> 0 Then
            Dim Domain As Domain = DataSource.Domains.Item(m_Domain)
            For Each Field As Field In Domain.Fields
                ' Symbol and symbol-bitmap fields never become attributes.
                If Field.DataType <> FieldDataType.Symbol And _
                Field.DataType <> FieldDataType.SymbolBitmap Then
                    CurrentAttribute = New Attribute
                    With CurrentAttribute
                        .ID = Field.ID
                        .Name = Field.DisplayName
                        .Format = Field.InfoZoomAttributeFormat
                        .Selected = False
                        .Locked = False
                        .IsUnique = False
                    End With
                    ' The first case compares against the domain's main table key at run time, so
                    ' the key field is locked, selected and marked unique. The listed system
                    ' fields are only locked and selected.
                    Select Case Field.Name
                        Case DataSource.Domains.Item(m_Domain).MainTableKey
                            CurrentAttribute.Locked = True
                            CurrentAttribute.Selected = True
                            CurrentAttribute.IsUnique = True
                        Case "SUPERID", "DATEMODIFIED", "ART", "NOTES0", "MODIFIEDBY"
                            CurrentAttribute.Locked = True
                            CurrentAttribute.Selected = True
                    End Select
                    ' Attributes that were selected before are marked selected again; the match
                    ' follows AttributeList.Contains.
                    If Not m_SelectedAttributes Is Nothing Then
                        If m_SelectedAttributes.Contains(CurrentAttribute) = True Then CurrentAttribute.Selected = True
                    End If
                    TempAttributList.Add(CurrentAttribute)
                End If
            Next
        End If
        DataSource.Disconnect()
        Return TempAttributList
    End Function

    ''' <summary>
    ''' Lädt die Domainwerte in die IZ
    ''' </summary>
    ''' <param name="IZ">Referenz zur IZ wo die Werte hineingeladen werden sollen</param>
    ''' <remarks></remarks>
    <System.CLSCompliant(False)> _
    Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements IDataContainer.LoadInIZ
        ReadDataInIZControl(IZ)
    End Sub

    ''' <summary>
    ''' Joins the formatted source name, g_Separator and the data name. The setter ignores its
    ''' value.
    ''' </summary>
    Public Property PUN() As String Implements IDataContainer.PUN
        Get
            Return String.Format(ResAdressPLUS.NodeTextMaskAdressPlus, m_sSourceName) & g_Separator & m_sDataName
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Property SelectedAttributes() As AttributeList Implements IDataContainer.SelectedAttributes
        Get
            Return m_SelectedAttributes
        End Get
        Set(ByVal Value As AttributeList)
            m_SelectedAttributes = Value
        End Set
    End Property

    Public Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView) Implements IDataContainer.ShowInTreeView
        ' The icon must be set before AddContainerInTreeView, which adds the node under the PUN
        ' text.
        m_TreeViewIconLevel1 = IconTreeView.AP_Additional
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

    <System.CLSCompliant(False)> _
    Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements IDataContainer.GetInfoText
        ' This container provides no info text.
        Return String.Empty
    End Function

    Public ReadOnly Property DataMainType() As MainType Implements IDataContainer.DataMainType
        Get
            ' Fixed: every container of this class reports the AdressPLUS type.
            Return MainType.AdressPLUS
        End Get
    End Property
End Class
End Namespace
