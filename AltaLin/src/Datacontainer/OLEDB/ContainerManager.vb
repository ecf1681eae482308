' Lets the user create or edit an OLE DB data container through a FormDataSource dialog, which is
' shown again until the built container's PUN does not clash with one already in the list.
' AddToDataContainerList adds the new container to the passed list and saves the connection string
' and query in g_Configuration, where the next call picks them up as defaults. EditDataSource does
' not change the container; it hands the entered values back through its ByRef parameters. The m_
' fields carry the latest dialog entries from the loop to the steps after it, and error state
' comes from BaseErrorMessage.
Imports AltaLin.Datacontainer

Namespace Datacontainer.OLEDB
Public Class ContainerManager
    Inherits BaseErrorMessage
    Implements IDataContainerManager

    Private m_DataContainers As DataContainerList = Nothing
    Private m_LinkList As ContainerLinkList = Nothing
    Private m_DC_OLEDB As IDataContainer = Nothing
    Private m_sConnectionString As String = String.Empty
    Private m_sSQLQuery As String = String.Empty
    Private m_sDataname As String = String.Empty

    Public ReadOnly Property ErrorMessage() As String Implements Datacontainer.IDataContainerManager.ErrorMessage
        Get
            Return MyBase.ErrorMessage
        End Get
    End Property

    Public ReadOnly Property HasAnError() As Boolean Implements Datacontainer.IDataContainerManager.HasAnError
        Get
            Return MyBase.HasAnError
        End Get
    End Property
    Public Sub AddToDataContainerList(ByRef DataContainer As DataContainerList, ByRef LinkList As ContainerLinkList) Implements Datacontainer.IDataContainerManager.AddToDataContainerList
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Beschreibung: Starten des Dialoges zum Anlegen eines neuen Datencontainers und einbinden in die Listen
        ' Für-Parameter:
        '   DataContainer = Liste mit denen im Projekt befindlichen Datencontainern
        '-------------------------------------------------------------------
        Dim boContainerExist As Boolean

        ' The new container is added to this same list object, so the caller's list grows.
        m_DataContainers = DataContainer
        m_LinkList = LinkList
        Using frmNew As New FormDataSource
            With frmNew
                ' Prefills the dialog with the connection string and query saved by the previous
                ' successful add.
                .DataSource.CryptedConnectionString = g_Configuration.OLEDB.ConnectionString
                .txbSQLQuery.Text = g_Configuration.OLEDB.SQLQuery
                .txbConnectionString.Text = .DataSource.CryptedConnectionString
                .txbDataName.Text = ResOLEDB.DefaultContainerName

                ' Cancel leaves without adding anything; a clashing PUN shows a message and
                ' reopens the dialog with the entered values still in place.
                Do
                    .ShowDialog()
                    If (.DialogResult = DialogResult.Cancel) Then
                        Exit Sub
                    Else
                        m_sDataname = .txbDataName.Text
                        m_sSQLQuery = .txbSQLQuery.Text
                        m_sConnectionString = .DataSource.CryptedConnectionString
                        m_DC_OLEDB = New ContainerOLEDB(m_sDataname, m_sConnectionString, m_sSQLQuery)
                        ' The clash test builds a full container from the entries and checks its
                        ' PUN, not the entered name.
                        boContainerExist = m_DataContainers.Contains(m_DC_OLEDB.PUN)
                        If boContainerExist Then MsgBox(String.Format(ResOLEDB.MessageContainerAlreadyExist, m_sDataname))
                    End If
                Loop While boContainerExist
                ' Only reached after an OK whose PUN is not yet in the list.
                m_DataContainers.Add(m_DC_OLEDB)
                g_Configuration.OLEDB.ConnectionString = m_sConnectionString
                g_Configuration.OLEDB.SQLQuery = m_sSQLQuery
            End With
        End Using
    End Sub
    <CLSCompliant(False)> _
    Public Sub EditDataSource(ByVal Containers As DataContainerList, ByVal Container As Datacontainer.IDataContainer, ByRef NewSourceName As String, ByRef NewSourceString As String, ByRef NewDataName As String, ByRef NewDataString As String, ByRef PUNChanged As Boolean) Implements Datacontainer.IDataContainerManager.EditDataSource
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Beschreibung: Methode ermöglicht die Bearbeitung eines Datencontainers
        ' Für-Parameter:
        '   Container = Der zu bearbeitende Datencontainer
        '   NewSourceName = Neuer Name der Datenquelle
        '   NewSourceString = Neuer Connectionstring
        '   NewDataName = Neuer Datenname
        '   NewDataString = Neue Stringabfrage
        '   PUNChanged = Name der Datenquelle geändert
        '-------------------------------------------------------------------
        Dim frmDataset As FormDataSource
        Dim cntOleDB As ContainerOLEDB
        Dim boContainerExist As Boolean

        frmDataset = New FormDataSource
        ' The Finally block disposes the form on every exit, including the Exit Sub on Cancel.
        Try
            With frmDataset
                .DataSource.CryptedConnectionString = Container.SourceString
                .txbSQLQuery.Text = Container.DataString
                .txbConnectionString.Text = .DataSource.CryptedConnectionString
                .txbDataName.Text = Container.SourceName
                Do
                    .ShowDialog()
                    If .DialogResult = DialogResult.Cancel Then
                        ' On Cancel none of the ByRef outputs is assigned, so they keep whatever
                        ' the caller passed in.
                        Exit Sub
                    End If

                    m_sDataname = .txbDataName.Text
                    m_sConnectionString = .DataSource.CryptedConnectionString
                    m_sSQLQuery = .txbSQLQuery.Text
                    cntOleDB = New ContainerOLEDB(m_sDataname, m_sConnectionString, m_sSQLQuery)
                    ' A PUN that is already in the list counts as a clash only when it differs
                    ' from the edited container's own PUN. For example, saving without changing
                    ' anything rebuilds the same PUN; Contains is True but the PUNs match, so the
                    ' loop ends.
                    boContainerExist = (Containers.Contains(cntOleDB.PUN) And Container.PUN <> cntOleDB.PUN)
                    If boContainerExist Then MsgBox(String.Format(ResOLEDB.MessageContainerAlreadyExist, m_sDataname))
                Loop While boContainerExist
            End With
        Finally
            frmDataset.Dispose()
        End Try

        ' Compares the source name with the entered data name rather than comparing PUNs.
        PUNChanged = (Container.SourceName <> m_sDataname)

        NewSourceName = m_sDataname
        NewSourceString = m_sConnectionString
        ' The data name in the dialog goes into NewSourceName, while NewDataName keeps the
        ' container's current DataName.
        NewDataName = Container.DataName
        NewDataString = m_sSQLQuery

    End Sub

End Class
End Namespace
