''' <summary>
''' Checks a project file before AltaLinProject.Load reads it: the file must be a project file of
''' this version, and every meta file it lists must name a container type this program knows.
''' Project files of this version need no conversion; what does not pass is reported as an error.
''' </summary>
Public Class AltaLinProjectVersionChecker
    Inherits BaseErrorMessage

    Public Sub CheckAndConvertProjectFile(ByVal FileName As String)
        Dim oDocument As New System.Xml.XmlDocument With {.XmlResolver = Nothing}

        ClearError()
        Try
            oDocument.Load(FileName)
        Catch ex As Exception
            SetError(ex, ResAltaLin.MessageErrorWhileLoadingProjectFile, FileName)
            Exit Sub
        End Try

        If oDocument.DocumentElement.Name <> GetType(AltaLinProject).Name Then
            SetError(ResAltaLin.MessagePleaseOpenProjectWithProjectFile)
            Exit Sub
        End If

        For Each oNode As System.Xml.XmlNode In oDocument.GetElementsByTagName("DataContainerType")
            If Type.GetType(oNode.InnerText) Is Nothing Then
                SetError(ResAltaLin.MessageErrorWhileLoadingMetaFile & " (" & oNode.InnerText & ")", oNode.ParentNode.Item("Name").InnerText)
            End If
        Next
    End Sub

End Class
