' Holds the options for one import run: source and destination attribute lists, field mappings,
' links, overwrite and filter flags, the two log attributes and a banner image. Edit hands the
' whole object to FormSetting, which reads the current values first and writes changes back into
' the same object only when the user confirms. Mappings exists from construction and cannot be
' replaced, while Links and the attribute lists start as Nothing until a caller assigns them.
Imports AxTable

Namespace Datacontainer.ACT7.Import
	Public Class ImportSetting

		''' <summary>
		''' Starts as Nothing, unlike Mappings, so readers must assign or check it before use.
		''' </summary>
		Private m_Links As MapList = Nothing
		''' <summary>
		''' Created once per instance; the read-only Mappings property returns this same list, so
		''' callers change its contents in place rather than swapping it.
		''' </summary>
		Private m_Mappings As New MapList
		Private m_bOverwrite As Boolean = False
		Private m_sContainerLinkName As String = String.Empty
		Private m_SourceList As AttributeList = Nothing
		Private m_DestinationList As AttributeList = Nothing
		Private m_Picture As Image

		'ID ist erstmalig die Id der Importziel Tabelle, später dann nach Mapping auch die der Referenz Tabelle
		Private m_DestinationID As IAttribute = Nothing

		Private m_bEmptyOverwrites As Boolean = False
		Private m_bDataOverwrites As Boolean = False
		Private m_LogAttribute As IAttribute = Nothing
		Private m_LogErrorAttribute As IAttribute = Nothing
		Private m_bIsTestMode As Boolean = False
		Private m_bUseOnlyQualifiedSourceData As Boolean = False
		Private m_bUseOnlyQualifiedDestinationData As Boolean = False
		Private m_bCreateNewRecords As Boolean = False
		''' <summary>
		''' Merge matching defaults to case-sensitive and the destination defaults to being the main
		''' entity; every other flag starts False.
		''' </summary>
		Private m_bMergeCaseSensitive As Boolean = True
		Private m_bDestinationIsMainEntitity As Boolean = True

		Public Property Links() As MapList
			Get
				Return m_Links
			End Get
			Set(ByVal Value As MapList)
				m_Links = Value
			End Set
		End Property

		Public ReadOnly Property Mappings() As MapList
			Get
				Return m_Mappings
			End Get
		End Property

		Public Property SourceList() As AttributeList
			Get
				Return m_SourceList
			End Get
			Set(ByVal Value As AttributeList)
				m_SourceList = Value
			End Set
		End Property

		Public Property DestinationList() As AttributeList
			Get
				Return m_DestinationList
			End Get
			Set(ByVal Value As AttributeList)
				m_DestinationList = Value
			End Set
		End Property

		<CLSCompliant(False)> _
		Public Property DestinationID() As IAttribute
			Get
				Return m_DestinationID
			End Get
			Set(ByVal Value As IAttribute)
				m_DestinationID = Value
			End Set
		End Property

		Public Property Picture() As Image
			Get
				Return m_Picture
			End Get
			Set(ByVal Value As Image)
				m_Picture = Value
			End Set
		End Property

		Public Property EmptyOverwrites() As Boolean
			Get
				Return m_bEmptyOverwrites
			End Get
			Set(ByVal Value As Boolean)
				m_bEmptyOverwrites = Value
			End Set
		End Property

		Public Property DataOverwrites() As Boolean
			Get
				Return m_bDataOverwrites
			End Get
			Set(ByVal Value As Boolean)
				m_bDataOverwrites = Value
			End Set
		End Property

		<CLSCompliant(False)> _
		Public Property LogAttribute() As IAttribute
			Get
				Return m_LogAttribute
			End Get
			Set(ByVal Value As IAttribute)
				m_LogAttribute = Value
			End Set
		End Property

		<CLSCompliant(False)> _
		Public Property LogErrorAttribute() As IAttribute
			Get
				Return m_LogErrorAttribute
			End Get
			Set(ByVal Value As IAttribute)
				m_LogErrorAttribute = Value
			End Set
		End Property

		Public ReadOnly Property LogAttributesExist() As Boolean
			Get
				' Both fields are tested, and the result is True only when both log attributes are
				' set; with LogAttribute set and LogErrorAttribute Nothing it returns False.
				Return Not m_LogAttribute Is Nothing And Not m_LogErrorAttribute Is Nothing
			End Get
		End Property

		Public Property UseOnlyQualifiedSourceData() As Boolean
			Get
				Return m_bUseOnlyQualifiedSourceData
			End Get
			Set(ByVal Value As Boolean)
				m_bUseOnlyQualifiedSourceData = Value
			End Set
		End Property

		Public Property UseOnlyQualifiedDestinationData() As Boolean
			Get
				Return m_bUseOnlyQualifiedDestinationData
			End Get
			Set(ByVal Value As Boolean)
				m_bUseOnlyQualifiedDestinationData = Value
			End Set
		End Property

		Public Property MergeCaseSensitive() As Boolean
			Get
				Return m_bMergeCaseSensitive
			End Get
			Set(ByVal Value As Boolean)
				m_bMergeCaseSensitive = Value
			End Set
		End Property

		Public Property IsTestMode() As Boolean
			Get
				Return m_bIsTestMode
			End Get
			Set(ByVal Value As Boolean)
				m_bIsTestMode = Value
			End Set
		End Property

		Public Property CreateNewRecords() As Boolean
			Get
				Return m_bCreateNewRecords
			End Get
			Set(ByVal Value As Boolean)
				m_bCreateNewRecords = Value
			End Set
		End Property

		Public Property DestinationIsMainEntitity() As Boolean
			Get
				Return m_bDestinationIsMainEntitity
			End Get
			Set(ByVal Value As Boolean)
				m_bDestinationIsMainEntitity = Value
			End Set
		End Property

		Public Sub Edit()

			Dim dlg As New FormSetting

			' The form is filled from this object before it is shown, so it opens with the current
			' values.
			dlg.InitFromImportSettings(Me)

			' Without a picture the banner keeps whatever image the form already has.
			If Not m_Picture Is Nothing Then
				dlg.PictureBanner.Image = m_Picture
			End If

			' UpdateImportSettings runs only on OK, so Cancel or closing the dialog leaves every
			' setting unchanged.
			If dlg.ShowDialog() = DialogResult.OK Then
				dlg.UpdateImportSettings()
			End If
			' A form shown with ShowDialog is not disposed when it closes, so it is released here
			' after its result has been used.
			dlg.Dispose()
			dlg = Nothing

		End Sub

	End Class
End Namespace
