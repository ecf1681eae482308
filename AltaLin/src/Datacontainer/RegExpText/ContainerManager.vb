' Collects the data name, text file and regular expression for a new regular-expression text
' container through a dialog. Names whose node path is already in the shared container list are
' rejected. The accepted container is added to that list. The last accepted file and expression
' are written back into the global configuration, so the dialog opens with them next time.
Namespace Datacontainer.RegExpText

    Public Class ContainerManager

        Private m_DataContainer As DataContainerList
        Private m_LinkList As ContainerLinkList

        Private m_DC_RegExpText As IDataContainer

        'Vom Daten Browser
        Private m_sDataName As String
        Private m_sFileName As String
        Private m_sRegExpString As String

        Public Sub New()

        End Sub

        ''' <summary>
        ''' The dialog is shown again until the user cancels or the new container's PUN is not yet
        ''' in the list. Cancelling returns before anything is added or stored in the configuration.
        ''' </summary>
        Public Sub AddToDataContainerList(ByRef DataContainer As DataContainerList, ByRef LinkList As ContainerLinkList)

            'Hinzufügen eines RegExp Text Containers
            m_DataContainer = DataContainer
            m_LinkList = LinkList

            Dim DataSourceForm As New FormDataSource
            Try
                With DataSourceForm
                    .txbFileName.Text = ModMain.g_Configuration.RegExpText.FileName
                    .txbRegExp.Text = ModMain.g_Configuration.RegExpText.RegExpString

                    Dim ExistAlready As Boolean

                    Do
                        .ShowDialog()
                        If .DialogResult = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If

                        m_sDataName = .txbDataName.Text
                        m_sFileName = .DataSource.FileName
                        m_sRegExpString = .DataSource.RegExpString

                        ' A container is built on every pass just to get its PUN for the duplicate
                        ' check. Its constructor already opens a DataSource to build the attribute
                        ' list.
                        m_DC_RegExpText = New ContainerRegExpText(m_sDataName, m_sFileName, m_sRegExpString)
                        ExistAlready = (m_DataContainer.Contains(m_DC_RegExpText.PUN))

                        If ExistAlready Then
                            MsgBox(String.Format(ResRegExpText.MessageContainerAlreadyExist, m_sDataName))
                        End If
                    Loop While ExistAlready

                    m_DataContainer.Add(m_DC_RegExpText)

                    'Bearbeitung erfolgreich, Letzte Eingaben merken, als Defaultwert.
                    ModMain.g_Configuration.RegExpText.FileName = m_sFileName
                    ModMain.g_Configuration.RegExpText.RegExpString = m_sRegExpString
                End With
            Finally
                ' Runs on the early Exit Sub after Cancel as well, so the form is always disposed.
                DataSourceForm.Dispose()
            End Try
            DataSourceForm = Nothing
        End Sub

    End Class

End Namespace
