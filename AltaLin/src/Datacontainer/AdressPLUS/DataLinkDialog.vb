' Wraps the OLE DB Data Link dialog through late-bound COM: one function prompts for a new
' connection string, the other opens an existing one for editing.
Namespace Datacontainer.AdressPLUS

  Public Class DataLinkDialog

#Region "     PromptNewConnectionString"
    Function GetNewConnectionString() As String
      Try
        Dim oDataLink As Object
        Dim oConnection As Object

        oDataLink = CreateObject("DataLinks")
        ' PromptNew returns Nothing when the user cancels, which is mapped to an empty string.
        oConnection = oDataLink.PromptNew
        If oConnection Is Nothing Then
          GetNewConnectionString = ""
        Else
          GetNewConnectionString = oConnection.ConnectionString
        End If
      Catch Ex As Exception
        MsgBox(Ex.Message)
        GetNewConnectionString = ""
      End Try
    End Function
#End Region

#Region "     EditConnectionString"
    Function EditConnectionString(ByVal sConnection As String) As String
      Try
        Dim oConnection As Object
        Dim oDataLink As Object
        Dim bReturnCode As Object

        oDataLink = CreateObject("DataLinks")
        oConnection = CreateObject("ADODB.Connection")
        oConnection.ConnectionString = sConnection

        ' PromptEdit returns True only when the user confirms; cancel and any error both give an
        ' empty string, with errors shown in a message box first.
        bReturnCode = oDataLink.PromptEdit(oConnection)
        If bReturnCode = True Then
          EditConnectionString = oConnection.ConnectionString
        Else
          EditConnectionString = ""
        End If
      Catch Ex As Exception
        MsgBox(Ex.Message)
        EditConnectionString = ""
      End Try
    End Function
#End Region

  End Class

End Namespace
