''' <summary>
''' Every field is 0 until AltaLinConfiguration.New fills it in. State is stored by its enum name.
''' </summary>
<Serializable()> Public Class WindowSettings
    Public Top As Integer
    Public Left As Integer
    Public Width As Integer
    Public Height As Integer
    Public State As System.Windows.Forms.FormWindowState
    Public SplitterMainPosition As Integer
    Public SplitterProjectPosition As Integer
    Public SplitterInfoZoomPosition As Integer

    Public ColumnNameWidth As Integer
    Public ColumnValueWidth As Integer
End Class
