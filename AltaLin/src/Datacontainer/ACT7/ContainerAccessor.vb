Imports AltaLin.Datacontainer

Namespace Datacontainer.ACT7

''' <summary>
''' Data source for the accessors (access rights) of the contacts, groups, companies or
''' opportunities: one row per record and accessor. The domain passed to the constructor selects
''' the owner key, category and icons. Only in ACT! 12 and later.
''' </summary>
<Serializable()> Public Class ContainerAccessor
	Inherits ContainerBase
	Implements IDataContainer

#Region " Konstruktoren "

	''' <summary>
	''' Leaves server, database and domain unset. PUN and GetAllAttributes read them, so SourceName,
	''' SourceString and ACTDomain must be filled before those are used; GetFilteredNameForPUN calls
	''' Replace on the server and database strings.
	''' </summary>
	Public Sub New()

	End Sub

	Public Sub New(ByVal Server As String, _
				   ByVal Database As String, _
				   ByVal ACTDomain As ACTDomainTypes, _
				   ByVal ACTDB As ACTDatabase _
				  )

		' The base constructor runs first because GetAllAttributes below reads m_ACTDomain and
		' takes the handed-in ACTDatabase through GetACTDatabaseObject, which clears it, so every
		' later read opens a new ACTDatabase from server and database. During this first call
		' m_SelectedAttributes is still Nothing, so only the locked key fields start selected.
		MyBase.New(Server, Database, ACTDomain, ACTDB)

		'Selektierte Attribute.
		m_SelectedAttributes = GetAllAttributes.GetSelectedAttributes

		'Defaultwerte der Eigenschaften.
		m_DefaultInfoZoomTable = InfoZoomTables.Bottom
		m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Butter

	End Sub

#End Region

#Region " Implementation of IDataContainer "

	''' <summary>
	''' Edit the access rights of the records, and show the records as a list in ACT!.
	''' </summary>
	Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements IDataContainer.AddCommandButtons
		' The edit button is added for every domain; a list button follows only for the four
		' accessor domains, each matching the record type that owns the accessors.
		AddButton(CurrentToolbar, ResACTCmdImage.EditAccessors, ResACTCmdName.EditAccessors, ResACTCmdText.EditAccessors)
		Select Case m_ACTDomain
			Case ACTDomainTypes.ContactAccessor
				AddButton(CurrentToolbar, ResACTCmdImage.CreateContactList, ResACTCmdName.CreateContactList, ResACTCmdText.CreateContactList)
			Case ACTDomainTypes.GroupAccessor
				AddButton(CurrentToolbar, ResACTCmdImage.CreateGroupList, ResACTCmdName.CreateGrouplist, ResACTCmdText.CreateGrouplist)
			Case ACTDomainTypes.CompanyAccessor
				AddButton(CurrentToolbar, ResACTCmdImage.CreateCompanyList, ResACTCmdName.CreateCompanyList, ResACTCmdText.CreateCompanyList)
			Case ACTDomainTypes.OpportunityAllAccessor
				AddButton(CurrentToolbar, ResACTCmdImage.CreateOpportunityList, ResACTCmdName.CreateOpportunityList, ResACTCmdText.CreateOpportunityList)
		End Select
	End Sub

	''' <summary>
	''' DisplayStyle Image hides the text on the button itself, so the same text is repeated as the
	''' tooltip.
	''' </summary>
	Private Sub AddButton(ByVal CurrentToolbar As System.Windows.Forms.ToolStrip, ByVal Image As System.Drawing.Image, ByVal Name As String, ByVal Text As String)
		' Tag holds this container's PUN, tying the button to the container that created it.
		CurrentToolbar.Items.Add(New ToolStripButton With {.Image = Image, .Name = Name, .Text = Text, .Tag = PUN, _
			.ToolTipText = Text, .DisplayStyle = ToolStripItemDisplayStyle.Image})
	End Sub

	''' <summary>
	''' ReadACTDataInIZControl sets this to the time the read finished; until then it holds the base
	''' class's zero date.
	''' </summary>
	Public Property CreationDate() As Date Implements IDataContainer.CreationDate
		Get
			Return m_CreationDate
		End Get
		Set(ByVal value As Date)
			m_CreationDate = value
		End Set
	End Property

	''' <summary>
	''' Fixed text that also forms the last level of PUN; assigned values are discarded.
	''' </summary>
	Public Property DataName() As String Implements IDataContainer.DataName
		Get
			Return ResACTContainer.DataNameACTAccessor
		End Get
		Set(ByVal value As String)
			'Nicht geben.
		End Set
	End Property

	''' <summary>
	''' Returns the domain's enum name, for example "ContactAccessor"; assigned values are
	''' discarded.
	''' </summary>
	Public Property DataString() As String Implements IDataContainer.DataString
		Get
			Return m_ACTDomain.ToString
		End Get
		Set(ByVal value As String)
			'Nicht geben.
		End Set
	End Property

	Public Property DefaultInfoZoomTable() As InfoZoomTables Implements IDataContainer.DefaultInfoZoomTable
		Get
			Return m_DefaultInfoZoomTable
		End Get
		Set(ByVal value As InfoZoomTables)
			m_DefaultInfoZoomTable = value
		End Set
	End Property

	Public Property DefaultInfoZoomColorScheme() As ColorSchemeTypes Implements IDataContainer.DefaultInfoZoomColorScheme
		Get
			Return m_DefaultInfoZoomColorScheme
		End Get
		Set(ByVal value As ColorSchemeTypes)
			m_DefaultInfoZoomColorScheme = value
		End Set
	End Property

	''' <summary>
	''' The backing field is not serialized, so after binary deserialization it is Nothing until a
	''' manager is assigned here.
	''' </summary>
	Public Property ExcelExporter() As ExcelExport.Manager Implements IDataContainer.ExcelExporter
		Get
			Return m_ExcelExporter
		End Get
		Set(ByVal value As ExcelExport.Manager)
			m_ExcelExporter = value
		End Set
	End Property

	''' <summary>
	''' The accessor key and the key of the owning record are locked and selected: the owner key
	''' links the container to its root container and gives the records for the ACT! list.
	''' </summary>
	Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes

		Dim adb As ACTDatabase = GetACTDatabaseObject()
		Dim aField As ACTField
		Dim attLocal As Attribute
		Dim attlistResult As New AttributeList
		Dim sOwnerKey As String = String.Empty

		' Only the four accessor domains set an owner key; for any other domain it stays empty,
		' and just the main key and ACCESS_LEVEL fields are locked.
		Select Case m_ACTDomain
			Case ACTDomainTypes.ContactAccessor
				sOwnerKey = "CONTACTID"
			Case ACTDomainTypes.GroupAccessor
				sOwnerKey = "GROUPID"
			Case ACTDomainTypes.CompanyAccessor
				sOwnerKey = "COMPANYID"
			Case ACTDomainTypes.OpportunityAllAccessor
				sOwnerKey = "OPPORTUNITYID"
		End Select

		With adb.Domains(m_ACTDomain)
			For Each aField In .Fields

				' Calculated and picture fields are left out, as is any field that carries the
				' main-table key name but belongs to another table, so the key column appears only
				' once in the list.
				If aField.Type <> ACTFieldDataType.Calculated And _
					aField.Type <> ACTFieldDataType.Picture And _
					Not (aField.Name = .MainTableKey And Not (aField.Table = .MainTableName)) Then

					attLocal = New Attribute
					With attLocal
						.ID = aField.ID.ToString
						.Name = aField.DisplayName
						.Format = aField.InfoZoomAttributeFormat
					End With

					' The main key is also marked unique, which GetKeyIAttribute relies on to find
					' the key column; the owner key and ACCESS_LEVEL are only locked and selected.
					Select Case aField.Name
						Case .MainTableKey
							attLocal.Locked = True
							attLocal.Selected = True
							attLocal.IsUnique = True
						Case sOwnerKey, "ACCESS_LEVEL"
							attLocal.Locked = True
							attLocal.Selected = True
					End Select

					' Fields chosen earlier by the user keep their selection when the list is
					' rebuilt; locked fields are selected regardless of this check.
					If Not m_SelectedAttributes Is Nothing AndAlso _
						m_SelectedAttributes.Contains(attLocal) Then
						attLocal.Selected = True
					End If

					attlistResult.Add(attLocal)
				End If

			Next aField
		End With

		Return attlistResult

	End Function

	''' <summary>
	''' Only selected attributes present in the table are read; attributes that cannot be mapped are
	''' deselected during the read, which changes SelectedAttributes for the next load.
	''' </summary>
	<CLSCompliant(False)> Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements IDataContainer.LoadInIZ

		ReadACTDataInIZControl(IZ)

	End Sub

	''' <summary>
	''' Mask result of database and server, then category, then DataName, joined by g_Separator.
	''' </summary>
	Public Property PUN() As String Implements IDataContainer.PUN
		Get
			'Kategorie.
			Dim sKey As String
			' Domains outside the four accessor types fall back to the unknown category, so the
			' PUN still splits into at least three tree levels.
			Select Case m_ACTDomain
				Case ACTDomainTypes.ContactAccessor
					sKey = ResACTContainer.CategoryACTContact
				Case ACTDomainTypes.GroupAccessor
					sKey = ResACTContainer.CategoryACTGroup
				Case ACTDomainTypes.CompanyAccessor
					sKey = ResACTContainer.CategoryACTCompany
				Case ACTDomainTypes.OpportunityAllAccessor
					sKey = ResACTContainer.CategoryACTOpportunityAll
				Case Else
					sKey = ResACTContainer.CategoryACTUnknown
			End Select
			'Ergebnis.
			Return String.Format(ResACTContainer.NodeTextMaskACT, GetFilteredNameForPUN(m_sDatabase), GetFilteredNameForPUN(m_sServer)) & _
				g_Separator & sKey & g_Separator & DataName
		End Get
		Set(ByVal Value As String)
			'Nicht geben.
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

	''' <summary>
	''' The icons for levels 1 and 2 must be set before AddACTContainerInTreeView, which applies
	''' them only when it creates new nodes; nodes already present keep their icons. Other domains
	''' leave both at their earlier values.
	''' </summary>
	Public Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView) Implements IDataContainer.ShowInTreeView
		Select Case m_ACTDomain
			Case ACTDomainTypes.ContactAccessor
				m_TreeViewIconLevel1 = IconTreeView.ACT7_Contact
				m_TreeViewIconLevel2 = IconTreeView.ACT7_Contact_Accessor
			Case ACTDomainTypes.GroupAccessor
				m_TreeViewIconLevel1 = IconTreeView.ACT7_Group
				m_TreeViewIconLevel2 = IconTreeView.ACT7_Group_Accessor
			Case ACTDomainTypes.CompanyAccessor
				m_TreeViewIconLevel1 = IconTreeView.ACT7_Company
				m_TreeViewIconLevel2 = IconTreeView.ACT7_Company_Accessor
			Case ACTDomainTypes.OpportunityAllAccessor
				m_TreeViewIconLevel1 = IconTreeView.ACT7_OpportunityAll
				m_TreeViewIconLevel2 = IconTreeView.ACT7_OpportunityAll_Accessor
		End Select
		AddACTContainerInTreeView(Tree, PUN)
	End Sub

	''' <summary>
	''' SourceName holds the server and SourceString the database.
	''' </summary>
	Public Property SourceName() As String Implements IDataContainer.SourceName
		Get
			Return m_sServer
		End Get
		Set(ByVal Value As String)
			m_sServer = Value
		End Set
	End Property

	Public Property SourceString() As String Implements IDataContainer.SourceString
		Get
			Return m_sDatabase
		End Get
		Set(ByVal Value As String)
			m_sDatabase = Value
		End Set
	End Property

	''' <summary>
	''' ToString equals PUN, so two containers with the same server, database and domain give the
	''' same text.
	''' </summary>
	Public Overrides Function ToString() As String
		Return PUN
	End Function

	''' <summary>
	''' The base counts the qualified values of the domain's main key column and returns an empty
	''' string when that column is missing from the table.
	''' </summary>
	<CLSCompliant(False)> Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements IDataContainer.GetInfoText
		Return GetInfoTextBase(IZ)
	End Function

	Public ReadOnly Property DataMainType() As MainType Implements IDataContainer.DataMainType
		Get
			Return Datacontainer.MainType.ACT7
		End Get
	End Property

#End Region

End Class
End Namespace
