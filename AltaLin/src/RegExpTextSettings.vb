''' <summary>
''' Empty file and folder defaults, plus a pattern capturing a line into group Feld1.
''' </summary>
<Serializable()> Public Class RegExpTextSettings
    Public FileName As String = ""
    Public RegExpString As String = "(?<Feld1>.*)"
    Public DefaultFileFolder As String = String.Empty
End Class
