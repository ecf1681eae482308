''' <summary>
''' These initializers apply only when this class is created directly; AltaLinConfiguration.New
''' overwrites every field except ColumnsPaneHeight.
''' </summary>
<Serializable()> Public Class FormQueryBuilderSettings
    Public Top As Integer = 0
    Public Left As Integer = 0
    Public Width As Integer = 1024
    Public Height As Integer = 600
    Public State As System.Windows.Forms.FormWindowState = FormWindowState.Normal

    Public SplitterSQLString As Integer = 532
    Public ColumnWidthExpression As Integer = 200
    Public ObjectsTreeWidth As Integer = 250
    Public ColumnsPaneHeight As Integer = 166
    Public SQLSyntax As Integer = 0
End Class
