' Presents the full ACT opportunity table as a data container. Like the other ACT containers, it
' builds an attribute list from the domain's fields, seeds the stored selection from it during
' construction, merges that selection back on later rebuilds, and labels itself through PUN. It
' differs in several ways: it offers three toolbar commands, opens on the top InfoZoom table,
' locks owner key columns only when their display name is unchanged, and always uses the same tree
' icons.
Imports AltaLin.Datacontainer

Namespace Datacontainer.ACT7


<Serializable()> Public Class ContainerOpportunityAll
	Inherits ContainerBase
	Implements IDataContainer

#Region " Konstruktoren "

	''' <summary>
	''' Leaves selection and defaults unset for callers that fill them in themselves.
	''' </summary>
	Public Sub New()

	End Sub

	Public Sub New(ByVal Server As String, _
				   ByVal Database As String, _
				   ByVal ACTDomain As ACTDomainTypes _
				   )

		' The base receives the domain, server and database first; GetAllAttributes depends on
		' them.
		MyBase.New(Server, Database, ACTDomain)

		'Selektierte Attribute.
		m_SelectedAttributes = GetAllAttributes.GetSelectedAttributes

		'Defaultwerte der Eigenschaften.
		m_DefaultInfoZoomTable = InfoZoomTables.Top
		' Starts on the top table with the Lime scheme, whereas the note and linked opportunity
		' containers start on the bottom table.
		m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Lime
	End Sub

	Public Sub New(ByVal Server As String, _
				   ByVal Database As String, _
				   ByVal ACTDomain As ACTDomainTypes, _
				   ByVal ACTDB As ACTDatabase _
				  )

		MyBase.New(Server, Database, ACTDomain, ACTDB)

		'Selektierte Attribute.
		'm_SelectedAttributes = GetAllAttributes() : ermittelt den aktuellen Datenfeldpool 
		'des Containers. Dies wird für die Erkennung des Metamodell benötigt.
		m_SelectedAttributes = GetAllAttributes.GetSelectedAttributes

		'Defaultwerte der Eigenschaften.
		m_DefaultInfoZoomTable = InfoZoomTables.Top
		m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Lime

	End Sub

#End Region

#Region " Implementation of IDataContainer "

#Region " Eigenschaften "

#Region " Readonly "

	''' <summary>
	''' Adds three buttons in fixed order: opportunity list, opportunity import, unique attribute
	''' group. Each is tagged with PUN as computed when it is created.
	''' </summary>
	Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements IDataContainer.AddCommandButtons
		Dim btn As ToolStripButton

		'ToolStripButton - Table - CreateOpportunityList.
		btn = New ToolStripButton
		With btn
			.Image = ResACTCmdImage.CreateOpportunityList
			.Name = ResACTCmdName.CreateOpportunityList
			.Text = ResACTCmdText.CreateOpportunityList
			.Enabled = True
			.Visible = True
			.Tag = PUN
			.ToolTipText = .Text
			.DisplayStyle = ToolStripItemDisplayStyle.Image

		End With

		CurrentToolbar.Items.Add(btn)

		'ToolStripButton - ImportOpportunity.
		btn = New ToolStripButton
		With btn
			.Image = ResACTCmdImage.ImportOpportunity
			.Name = ResACTCmdName.ImportOpportunity
			.Text = ResACTCmdText.ImportOpportunity
			.Enabled = True
			.Visible = True
			.Tag = PUN
			.ToolTipText = .Text
			.DisplayStyle = ToolStripItemDisplayStyle.Image
		End With

		CurrentToolbar.Items.Add(btn)

		'ToolStripButton - CreateUniqueAttributeGroup.
		btn = New ToolStripButton
		With btn
			.Image = ResACTCmdImage.CreateUniqueAttributeGroup
			.Name = ResACTCmdName.CreateUniqueAttributeGroup
			.Text = ResACTCmdText.CreateUniqueAttributeGroup
			.Enabled = True
			.Visible = True
			.Tag = PUN
			.ToolTipText = .Text
			.DisplayStyle = ToolStripItemDisplayStyle.Image
		End With

		CurrentToolbar.Items.Add(btn)

	End Sub

	Public Property CreationDate() As Date Implements IDataContainer.CreationDate
		Get
			Return m_CreationDate
		End Get
		Set(ByVal value As Date)
			m_CreationDate = value
		End Set
	End Property

	Public Property DataName() As String Implements IDataContainer.DataName
		Get
			' Uses the root-data resource text for every domain, which also ends PUN; assignments
			' are ignored.
			Return ResACTContainer.DataNameACTRootData
		End Get
		Set(ByVal value As String)
			'Nicht geben.
		End Set
	End Property

	Public Property DataString() As String Implements Datacontainer.IDataContainer.DataString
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

	Public Property ExcelExporter() As ExcelExport.Manager Implements IDataContainer.ExcelExporter
		Get
			Return m_ExcelExporter
		End Get
		Set(ByVal value As ExcelExport.Manager)
			m_ExcelExporter = value
		End Set
	End Property

	''' <summary>
	''' Rebuilds the list per call, with no domain-specific rules: the main key is locked,
	''' preselected and unique, built-in NAME is locked, and STATUSNUM receives a status lookup.
	''' Previously selected attributes are marked again, and a field-less domain returns an empty
	''' list.
	''' </summary>
	Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes

		Dim adb As ACTDatabase = GetACTDatabaseObject()
		Dim aField As ACTField
		Dim attLocal As Attribute
		Dim attlistResult As New AttributeList

		If adb.Domains(m_ACTDomain).Fields.Count = 0 Then
			Return attlistResult
		End If

		With adb.Domains(m_ACTDomain)
			For Each aField In .Fields

				' Calculated and picture fields are dropped, as is a column bearing the main key's
				' name from any table other than MainTableName. So only the main table's key
				' reaches the unique case below.
				If aField.Type <> ACTFieldDataType.Calculated And _
					aField.Type <> ACTFieldDataType.Picture And _
					Not (aField.Name = adb.Domains(m_ACTDomain).MainTableKey And _
						  Not (aField.Table = adb.Domains(m_ACTDomain).MainTableName)) Then

					attLocal = New Attribute
					With attLocal
						.ID = aField.ID.ToString
						.Name = aField.DisplayName
						.Format = aField.InfoZoomAttributeFormat
						.Selected = False
						.Locked = False
						.IsUnique = False
					End With

					Select Case aField.Name
						Case adb.Domains(m_ACTDomain).MainTableKey
							attLocal.Locked = True
							attLocal.Selected = True
							attLocal.IsUnique = True
						Case "NAME"
							If Not aField.IsCustom Then
								attLocal.Locked = True
								attLocal.Selected = True
							End If
						Case "CONTACTID"
							' The ID columns are locked only while their display name equals the
							' internal name; e.g. a CONTACTID field shown under another display
							' name stays optional.
							If aField.Name = aField.DisplayName Then
								attLocal.Locked = True
								attLocal.Selected = True
							End If
						Case "COMPANYID"
							If aField.Name = aField.DisplayName Then
								attLocal.Locked = True
								attLocal.Selected = True
							End If
						Case "GROUPID"
							If aField.Name = aField.DisplayName Then
								attLocal.Locked = True
								attLocal.Selected = True
							End If
						Case "STATUSNUM"
							' Maps stored status codes 0, 1, 2 and 3 to the open, won, lost and
							' inactive texts; the column itself is neither locked nor selected.
							attLocal.ValueLookupTable.Add(0, ResACTContainer.ACTOpportunityStatusOpen)
							attLocal.ValueLookupTable.Add(1, ResACTContainer.ACTOpportunityStatusWon)
							attLocal.ValueLookupTable.Add(2, ResACTContainer.ACTOpportunityStatusLost)
							attLocal.ValueLookupTable.Add(3, ResACTContainer.ACTOpportunityStatusInactive)
					End Select

					'Validation.
					If Not m_SelectedAttributes Is Nothing AndAlso _
						m_SelectedAttributes.Contains(attLocal) Then
						' Adds earlier choices from the stored selection without clearing any, so
						' locked columns stay selected.
						attLocal.Selected = True
					End If

					'Durchreichen.
					attlistResult.Add(attLocal)

				End If

			Next aField
		End With

		Return attlistResult

	End Function

	<CLSCompliant(False)> Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements Datacontainer.IDataContainer.LoadInIZ

		ReadACTDataInIZControl(IZ)

	End Sub

	Public Property PUN() As String Implements IDataContainer.PUN
		Get
			'Kategorie.
			Dim sKey As String
			' Here the plain Contact, Group, Company and OpportunityAll domains have categories;
			' any other value, including the linked opportunity domains, falls to unknown. The
			' result is the mask with filtered database and server names, then separator,
			' category, separator and DataName.
			Select Case m_ACTDomain
				Case ACTDomainTypes.Contact
					sKey = ResACTContainer.CategoryACTContact
				Case ACTDomainTypes.Group
					sKey = ResACTContainer.CategoryACTGroup
				Case ACTDomainTypes.Company
					sKey = ResACTContainer.CategoryACTCompany
				Case ACTDomainTypes.OpportunityAll
					sKey = ResACTContainer.CategoryACTOpportunityAll
				Case Else
					sKey = ResACTContainer.CategoryACTUnknown
			End Select

			'Ergebnis.
			Return (String.Format(ResACTContainer.NodeTextMaskACT,
								   GetFilteredNameForPUN(m_sDatabase),
								   GetFilteredNameForPUN(m_sServer)) & _
								   g_Separator & _
								   sKey & _
								   g_Separator & _
								   DataName
								   )

		End Get
		Set(ByVal Value As String)
			'Nicht geben.
		End Set
	End Property

	Public Property SelectedAttributes() As AttributeList Implements Datacontainer.IDataContainer.SelectedAttributes
		Get
			Return m_SelectedAttributes
		End Get
		Set(ByVal Value As AttributeList)
			m_SelectedAttributes = Value
		End Set
	End Property

	Public Sub ShowInTreeView(ByRef Tree As System.Windows.Forms.TreeView) Implements Datacontainer.IDataContainer.ShowInTreeView
		' The icons are fixed whatever the domain, unlike the category chosen in PUN.
		m_TreeViewIconLevel1 = IconTreeView.ACT7_OpportunityAll
		m_TreeViewIconLevel2 = IconTreeView.ACT7_OpportunityAll_Data
		AddACTContainerInTreeView(Tree, PUN)
	End Sub

	''' <summary>
	''' Writing SourceName or SourceString changes the server or database part of PUN for later
	''' reads, leaving existing button tags untouched.
	''' </summary>
	Public Property SourceName() As String Implements Datacontainer.IDataContainer.SourceName
		Get
			Return m_sServer
		End Get
		Set(ByVal Value As String)
			m_sServer = Value
		End Set
	End Property

	Public Property SourceString() As String Implements Datacontainer.IDataContainer.SourceString
		Get
			Return m_sDatabase
		End Get
		Set(ByVal Value As String)
			m_sDatabase = Value
		End Set
	End Property

	Public Overrides Function ToString() As String
		' Returns PUN, so the text form equals the string used for tree insertion and button tags.
		Return PUN
	End Function

	<CLSCompliant(False)> Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements Datacontainer.IDataContainer.GetInfoText
		Return GetInfoTextBase(IZ)
	End Function

	Public ReadOnly Property DataMainType() As MainType Implements Datacontainer.IDataContainer.DataMainType
		Get
			Return Datacontainer.MainType.ACT7
		End Get
	End Property
#End Region

#End Region

#End Region

End Class
End Namespace
