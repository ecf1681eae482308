' Lets the user pick an AdressPLUS data source in a FormDataSource dialog and registers its tables
' as data containers: address, contact and keyword containers, plus one container for each
' additional table the source offers. Each dependent container is linked from its SuperId field to
' the address Id. The dialog repeats until the user cancels or picks a source whose address
' container is not yet listed. All containers share the chosen source name, connection string and
' database name.
Imports AltaLin.UserInterface.FORMS.AdressPLUS

Namespace Datacontainer.AdressPLUS

  Public Class ContainerManager

#Region "     Declarations"
    Dim m_DataContainer As DataContainerList
    Dim m_LinkList As ContainerLinkList
    Dim m_DC_Address As IDataContainer
    Dim m_DC_Contact As IDataContainer
    Dim m_DC_Keyword As IDataContainer
    Dim m_DC_AdditionalXY As IDataContainer

    Dim m_sSourceName As String
    Dim m_sSourceString As String
    Dim m_sDataName As String
    Dim m_sDataString As String

    Dim m_Domain As DomainTypes

#End Region

#Region "     AddToDataContainerList"
    ''' <summary>
    ''' Both lists are kept in fields and filled in place; on cancel nothing is added to either.
    ''' </summary>
    Public Sub AddToDataContainerList(ByRef DataContainer As DataContainerList, ByRef LinkList As ContainerLinkList)
      m_DataContainer = DataContainer
      m_LinkList = LinkList

      Dim FDS As New FormDataSource
      ' Pre-fills the dialog with the default name and an empty connection string, so the first
      ' pass starts with no source chosen.
      FDS.DataSource.Name = ResAdressPLUS.DefaultContainerName    ' Quelle in FDS eintragen
      FDS.txbSourceName.Text = ResAdressPLUS.DefaultContainerName
      FDS.txbConnectionString.Text = String.Empty
      FDS.txbConnectionString.Tag = String.Empty

      Dim ContainerExists As Boolean
      Do
        FDS.ShowDialog()
        If FDS.DialogResult = DialogResult.Cancel Then
          FDS.Dispose()
          Exit Sub
        End If

        ' Gewählte Daten übernehmen
        m_sSourceName = FDS.DataSource.Name
        m_sSourceString = FDS.DataSource.CryptedConnectionString
        m_Domain = DomainTypes.Address
        m_sDataName = FDS.DataSource.Domains(m_Domain).DisplayName
        m_sDataString = FDS.DataSource.DatabaseName

        ' Tabellen anlegen und Links aufbauen 
        m_DC_Address = New ContainerAddress(m_sSourceName, m_sSourceString, m_sDataName, m_sDataString, m_Domain)

        ' A matching PUN means this source was added before, so the user is told and the dialog is
        ' shown again with the last choice.
        ContainerExists = m_DataContainer.Contains(m_DC_Address.PUN)
        If ContainerExists Then MsgBox(String.Format(ResAdressPLUS.MessageContainerAlreadyExist, m_sDataName))
      Loop While ContainerExists

      ' Application.DoEvents after each add lets the status text repaint while the UI thread is
      ' busy creating containers.
      m_DataContainer.Add(m_DC_Address)
      g_Status.Text = String.Format(ResAdressPLUS.StatusAddingDataContainer, m_sDataName)
      Application.DoEvents()

      m_Domain = DomainTypes.Contact
      m_sDataName = FDS.DataSource.Domains(m_Domain).DisplayName
      m_DC_Contact = New ContainerContact(m_sSourceName, m_sSourceString, m_sDataName, m_sDataString, m_Domain)
      m_DataContainer.Add(m_DC_Contact)
      g_Status.Text = String.Format(ResAdressPLUS.StatusAddingDataContainer, m_sDataName)
      Application.DoEvents()

      ' Adrese <-> Kontakt
      m_LinkList.Add(New ContainerLink(m_DC_Address.PUN, "Id", m_DC_Contact.PUN, "SuperId", ResAdressPLUS.ContainerLinkAddressContact, True))

      m_Domain = DomainTypes.Keyword
      m_sDataName = FDS.DataSource.Domains(m_Domain).DisplayName
      m_DC_Keyword = New ContainerKeyword(m_sSourceName, m_sSourceString, m_sDataName, m_sDataString, m_Domain)
      m_DataContainer.Add(m_DC_Keyword)
      g_Status.Text = String.Format(ResAdressPLUS.StatusAddingDataContainer, m_sDataName)
      Application.DoEvents()

      ' Adrese <-> Merkmaleliste/Keywordlist
      m_LinkList.Add(New ContainerLink(m_DC_Address.PUN, "Id", m_DC_Keyword.PUN, "SuperId", ResAdressPLUS.ContainerLinkAddressKeyword, True))

      ' Steps through every underlying value from Additional to Additional16; values not in the
      ' source's Domains are skipped, so only tables found in the database get a container and a
      ' link.
      For m_Domain = DomainTypes.Additional To DomainTypes.Additional16
        If FDS.DataSource.Domains.Contains(m_Domain) Then

          m_sDataName = FDS.DataSource.Domains(m_Domain).DisplayName
          m_DC_AdditionalXY = New ContainerAdditional(m_sSourceName, m_sSourceString, m_sDataName, m_sDataString, m_Domain)
          m_DataContainer.Add(m_DC_AdditionalXY)
          g_Status.Text = String.Format(ResAdressPLUS.StatusAddingDataContainer, m_sDataName)
          Application.DoEvents()

          m_LinkList.Add(New ContainerLink(m_DC_Address.PUN, "Id", m_DC_AdditionalXY.PUN, "SuperId", String.Format(ResAdressPLUS.ContainerLinkAddressCustomTable, m_sDataName), True))

        End If
      Next

      FDS.Dispose()
      FDS = Nothing

    End Sub
#End Region

  End Class

End Namespace
