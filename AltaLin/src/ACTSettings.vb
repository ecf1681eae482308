''' <summary>
''' Holds four serialized string settings for the configuration, each starting empty.
''' </summary>
<Serializable()> Public Class ACTSettings
    Public PADDatei As String = String.Empty
    Public Benutzername As String = String.Empty

    Public DefaultDatabaseFolder As String = String.Empty
    Public DefaultUserName As String = String.Empty
End Class
