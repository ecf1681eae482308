' Keeps the whole program configuration as one object of nested settings classes and stores it as
' an XML file through XmlSerializer. The constructor gives every nested object its defaults, so
' both a new instance and a failed load yield a usable configuration. Save creates the folder and
' wraps any failure in a new exception, while Load shows a message and falls back to defaults.
Option Strict Off
Option Explicit On

Public Class AltaLinConfiguration
    Public FormMain As New WindowSettings
    Public ColorSchemes As AltaLin.Datacontainer.ColorSchemeList
    Public ACT As ACTSettings
    Public OLEDB As OLEDBSettings
    Public AdressPlus As AdressPlusSettings
    Public RegExpText As RegExpTextSettings
    Public optDefaultFolderProject As String
    Public optSQLQueryTimeOut As Integer = 60
    Public optSQLConnectionTimeOut As Integer = 30
    Public optRun As Integer = 3

    Public optLinkActionMark As Boolean
    Public optLinkActionCombine As Boolean
    Public FormQueryBuilder As FormQueryBuilderSettings

    ''' <summary>
    ''' The parent folder is created first because StreamWriter cannot open a file in a missing
    ''' folder. Any error is rethrown with the path in the message and the original as the inner
    ''' exception.
    ''' </summary>
    Public Sub Save(ByVal sPath As String)
        Dim objWriter As System.IO.StreamWriter = Nothing
        Dim oDirectoryInfo As System.IO.DirectoryInfo
        Try
            oDirectoryInfo = System.IO.Directory.GetParent(sPath)
            If oDirectoryInfo.Exists = False Then oDirectoryInfo.Create()
            Dim xmlSerializier As New System.Xml.Serialization.XmlSerializer(GetType(AltaLinConfiguration))
            objWriter = New System.IO.StreamWriter(sPath)
            xmlSerializier.Serialize(objWriter, Me)
        Catch ex As Exception
            Throw New Exception(String.Format(ResAltaLin.MessageErrorWhileSavingConfigurationFile, sPath), ex)
        Finally
            ' Closing here flushes the XML and frees the file even when serialization fails.
            If objWriter IsNot Nothing Then objWriter.Close()
        End Try
    End Sub

    Public Shared Function Load(ByVal sPath As String) As AltaLinConfiguration
        Dim objReader As System.IO.StreamReader = Nothing

        Try
            ' A missing file, as on a first run, silently yields defaults.
            If System.IO.File.Exists(sPath) = False Then Return New AltaLinConfiguration
            Dim xmlSerialize As New System.Xml.Serialization.XmlSerializer(GetType(AltaLinConfiguration))
            objReader = New System.IO.StreamReader(sPath)
            Load = DirectCast(xmlSerialize.Deserialize(objReader), AltaLinConfiguration)

        Catch ex As Exception
            ' An unreadable or invalid file is reported and replaced by defaults rather than
            ' thrown to the caller.
            MsgBox(String.Format(ResAltaLin.MessageErrorWhileLoadingConfigurationFile, sPath) + vbNewLine + ex.Message, MsgBoxStyle.Information)
            Return New AltaLinConfiguration
        Finally
            If objReader IsNot Nothing Then
                objReader.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Deserialize also runs this constructor, so these values cover elements missing from the
    ''' file. A nested element that is present is rebuilt by its own class, so its absent fields
    ''' take that class's values, e.g. FormQueryBuilder.Width becomes 1024 instead of 640.
    ''' </summary>
    Public Sub New()
        ColorSchemes = New AltaLin.Datacontainer.ColorSchemeList
        ColorSchemes.Reset()

        FormMain = New WindowSettings
        With FormMain
            .Width = 800
            .Height = 600
            .Top = 0
            .Left = 0
            .State = FormWindowState.Normal
            .SplitterMainPosition = 200
            .SplitterProjectPosition = 400
            .SplitterInfoZoomPosition = 280

            .ColumnNameWidth = 80
            .ColumnValueWidth = 80
        End With

        ACT = New ACTSettings
        OLEDB = New OLEDBSettings
        AdressPlus = New AdressPlusSettings
        RegExpText = New RegExpTextSettings
        FormQueryBuilder = New FormQueryBuilderSettings
        With FormQueryBuilder
            .Top = 0
            .Left = 0
            .Width = 640
            .Height = 480
            .State = FormWindowState.Normal
            .SplitterSQLString = 270
            .ObjectsTreeWidth = 80
            .ColumnWidthExpression = 80
            .SQLSyntax = 0
        End With

    End Sub
End Class
