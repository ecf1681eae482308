' Presents an ACT note table as a data container, with the domain value choosing contact, group,
' company or opportunity notes. It turns the domain's fields into an attribute list with locked
' defaults. It builds the PUN string that labels the container as toolbar tag, tree entry and
' ToString text, and it hands loading, tree insertion and info text to helper routines such as
' ReadACTDataInIZControl. Construction must build the attribute list once to seed the stored
' selection, and every later GetAllAttributes call merges that selection back into a fresh list.
Imports AltaLin.Datacontainer

Namespace Datacontainer.ACT7


<Serializable()> Public Class ContainerNote
	Inherits ContainerBase
	Implements IDataContainer

#Region " Konstruktoren "

	''' <summary>
	''' Leaves the selection and the InfoZoom defaults unset, so whoever uses this constructor must
	''' assign SelectedAttributes and both defaults.
	''' </summary>
	Public Sub New()

	End Sub

	Public Sub New(ByVal Server As String, _
				   ByVal Database As String, _
				   ByVal ACTDomain As ACTDomainTypes _
				   )

		' The base call has to come first because GetAllAttributes reads m_ACTDomain and calls
		' GetACTDatabaseObject. The null check inside GetAllAttributes lets this first call run
		' before any selection exists.
		MyBase.New(Server, Database, ACTDomain)

		'Selektierte Attribute.
		m_SelectedAttributes = GetAllAttributes.GetSelectedAttributes

		'Defaultwerte der Eigenschaften.
		m_DefaultInfoZoomTable = InfoZoomTables.Bottom
		m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Butter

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
		m_DefaultInfoZoomTable = InfoZoomTables.Bottom
		m_DefaultInfoZoomColorScheme = ColorSchemeTypes.Butter

	End Sub

#End Region

#Region " Implementation of IDataContainer "

#Region " Eigenschaften "

#Region " Readonly "

	Public Sub AddCommandButtons(ByRef CurrentToolbar As System.Windows.Forms.ToolStrip) Implements IDataContainer.AddCommandButtons
		Dim btn As ToolStripButton

		'ToolStripButton - CreateUniqueAttributeGroup.
		btn = New ToolStripButton
		With btn
			.Image = ResACTCmdImage.CreateUniqueAttributeGroup
			.Name = ResACTCmdName.CreateUniqueAttributeGroup
			.Text = ResACTCmdText.CreateUniqueAttributeGroup
			.Enabled = True
			.Visible = True
			' PUN is evaluated once here, so the tag keeps the server, database and domain text of
			' this moment even if SourceName or SourceString change later.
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
			' Returns the same resource text for every domain and discards assignments; this text
			' forms the last segment of PUN.
			Return ResACTContainer.DataNameACTNote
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
	''' Rebuilds the list on every call. Each usable field becomes an unlocked, unselected
	''' attribute; then the owner key, the main table key, DISPLAYDATE and NOTETEXT are locked and
	''' preselected, and attributes found in the stored selection are marked selected. A domain
	''' without fields yields an empty list.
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

				' Drops calculated and picture fields, and drops a field named like the main table
				' key unless it sits in MainTableName. So if that key column also appears in a
				' joined table, only the main table's copy is kept.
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

					' Locks the column tying a note to its owner record, e.g. GROUPID for
					' GroupNote; other domains get no owner column here.
					Select Case m_ACTDomain
						Case ACTDomainTypes.ContactNote
							If aField.Name = "CONTACTID" Then
								attLocal.Locked = True
								attLocal.Selected = True
							End If
						Case ACTDomainTypes.GroupNote
							If aField.Name = "GROUPID" Then
								attLocal.Locked = True
								attLocal.Selected = True
							End If
						Case ACTDomainTypes.CompanyNote
							If aField.Name = "COMPANYID" Then
								attLocal.Locked = True
								attLocal.Selected = True
							End If
						Case ACTDomainTypes.OpportunityAllNote
							If aField.Name = "OPPORTUNITYID" Then
								attLocal.Locked = True
								attLocal.Selected = True
							End If
					End Select

					Select Case aField.Name
						' Compared against the domain's key name at run time; only this case sets
						' IsUnique.
						Case adb.Domains(m_ACTDomain).MainTableKey
							attLocal.Locked = True
							attLocal.Selected = True
							attLocal.IsUnique = True
						Case "DISPLAYDATE"
							attLocal.Locked = True
							attLocal.Selected = True
						Case "NOTETEXT"
							attLocal.Locked = True
							attLocal.Selected = True
						Case ""
							'No action.
					End Select

					'Validation.
					If Not m_SelectedAttributes Is Nothing AndAlso _
						m_SelectedAttributes.Contains(attLocal) Then
						' Selection is only added here, never cleared, so locked defaults stay
						' selected; whether an attribute matches depends on
						' AttributeList.Contains.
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
			' Domains other than the four note kinds get the unknown category instead of failing.
			' The result is the mask formatted with the filtered database and server names, then
			' separator, category, separator and DataName.
			Select Case m_ACTDomain
				Case ACTDomainTypes.ContactNote
					sKey = ResACTContainer.CategoryACTContact
				Case ACTDomainTypes.GroupNote
					sKey = ResACTContainer.CategoryACTGroup
				Case ACTDomainTypes.CompanyNote
					sKey = ResACTContainer.CategoryACTCompany
				Case ACTDomainTypes.OpportunityAllNote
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
		Select Case m_ACTDomain
			Case ACTDomainTypes.ContactNote
				' Level 1 shows the owning record type and level 2 the note table; a domain not
				' listed here leaves both icon fields unchanged.
				m_TreeViewIconLevel1 = IconTreeView.ACT7_Contact
				m_TreeViewIconLevel2 = IconTreeView.ACT7_Contact_Note
			Case ACTDomainTypes.GroupNote
				m_TreeViewIconLevel1 = IconTreeView.ACT7_Group
				m_TreeViewIconLevel2 = IconTreeView.ACT7_Group_Note
			Case ACTDomainTypes.CompanyNote
				m_TreeViewIconLevel1 = IconTreeView.ACT7_Company
				m_TreeViewIconLevel2 = IconTreeView.ACT7_Company_Note
			Case ACTDomainTypes.OpportunityAllNote
				m_TreeViewIconLevel1 = IconTreeView.ACT7_OpportunityAll
				m_TreeViewIconLevel2 = IconTreeView.ACT7_OpportunityAll_Note
		End Select
		AddACTContainerInTreeView(Tree, PUN)
	End Sub

	''' <summary>
	''' Server and database feed PUN, so setting SourceName or SourceString changes the key returned
	''' afterwards, but not tags already assigned.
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
