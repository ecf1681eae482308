''' <summary>
''' Serialized within AltaLinConfiguration; holds a Jet OLE DB connection string and two empty
''' strings.
''' </summary>
<Serializable()> Public Class AdressPlusSettings
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False"
    Public DefaultDatabaseFolder As String = String.Empty
    Public LastUserName As String = String.Empty
End Class
