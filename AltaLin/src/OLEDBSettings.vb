''' <summary>
''' Defaults for an OLE DB source: a Jet provider string and a SELECT prefix with no table name.
''' </summary>
<Serializable()> Public Class OLEDBSettings
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False"
    Public SQLQuery As String = "SELECT * FROM"
End Class
