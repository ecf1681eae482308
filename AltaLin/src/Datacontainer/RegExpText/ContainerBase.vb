Option Explicit On
Option Strict On

Imports System.IO
Imports System.Windows.Forms

Namespace Datacontainer.RegExpText

#Region "Abstract Base Class ContainerBase"
    ''' <summary>
    ''' Serializable base for a text source that is split line by line with a regular expression. It
    ''' holds the file, the pattern and the attribute selection.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class ContainerBase

        Protected m_sFileName As String    'Name the datafile
        Protected m_sDataName As String    'Name of the data (attribute value in the info zoom file)
        Protected m_sRegExpString As String 'string with a regular expression

        'List with all selected attributes of the selected datasource
        Protected m_SelectedAttributes As AttributeList


        'Date of the last data refresh (or the creation of the imported data in the infozoom-file)
        Protected m_CreationDate As Date
        Protected m_ExcelExporter As New AltaLin.ExcelExport.Manager
        Protected m_TreeViewIconLevel0 As Integer = IconTreeView.RegExpText
        Protected m_TreeViewIconLevel1 As Integer = IconTreeView.RegExpText
        Protected m_DefaultInfoZoomTable As InfoZoomTables
        Protected m_DefaultInfoZoomColorScheme As ColorSchemeTypes

        'Methods:
        Public Sub New()
        End Sub

        Public Sub New(ByVal DataName As String, ByVal FileName As String, ByVal RegExpString As String)

            Me.New()

            m_sFileName = FileName

            m_sDataName = DataName
            m_sRegExpString = RegExpString
            ' The creation date stays at the configured zero date until a load with at least one
            ' usable field selected finishes.
            m_CreationDate = CDate(ModMain.g_sZeroDate)

        End Sub

        <CLSCompliant(False)> _
        Protected Sub ReadDataInIZControl(ByRef IZ As AxAxTable.AxCtrl)

            Dim Attribute As Attribute      'Attribute of the infozoom
            Dim Field As Field          'Field from the data provider
            Dim Counter As Integer      'Counts some records

            'To read in the infozoom
            Dim IZAttribute As AxTable.IAttribute
            Dim IZRecord As AxTable.IRecord

            Dim IZTable As AxTable.ITable = IZ.Table

            IZTable.ShowStatusMessage(ResRegExpText.StatusQueryData)
            ' Lets the status message paint before the file is opened.
            Application.DoEvents()

            Dim Source As New DataSource(m_sFileName, m_sRegExpString)
            ' Connect leaves the source unconnected when the file name is blank or the file cannot
            ' be opened. Read then returns False at once and no record is added.
            Source.Connect()

            Dim Fields As New FieldList
            'Build list with selected fields in sorted order
            For Each Attr As Attribute In m_SelectedAttributes
                If Attr.Selected Then
                    ' Attr.ID is the field's position in the group-name list as text, not its
                    ' name.
                    Field = Source.Fields.Item(Attr.ID)
                    If Field Is Nothing Then
                        MsgBox(String.Format(ResRegExpText.MessageCantFindAttributeInDataSource, Attr.Name))
                    Else
                        Fields.Add(Field)
                    End If
                End If
            Next

            ' Fields only decides whether reading starts. The write loop below goes over
            ' m_SelectedAttributes again, by name.
            If Fields.Count = 0 Then
                MsgBox(ResRegExpText.MessageNoSelectedAttributes)
            Else

                IZTable.ShowStatusMessage(ResRegExpText.StatusReadingData)
                Application.DoEvents()
                Counter = 0

                ModMain.g_Job.Begin()

                While Source.Read()
                    ' A line that does not match has Groups = Nothing. It adds no record and is
                    ' not counted.
                    If Not Source.Groups Is Nothing Then

                        IZRecord = IZTable.GetAllRecords.AddNew()

' A failed write deselects its attribute and jumps back here to restart the attribute loop for the
' same record, so values already set are written again. Each restart removes one selected
' attribute, so the number of restarts is bounded.
Line1:
                        'Write data in IZ over Field.
                        For Each Attribute In m_SelectedAttributes
                            If Attribute.Selected Then

                                Try
                                    ' This throws when the table has no attribute with that name,
                                    ' and that attribute is then skipped for this record.
                                    IZAttribute = CType(IZTable.GetAttributeAtName(Attribute.Name, 1), AxTable.IAttribute)

                                Catch ex As Exception
                                    'Infozoom don´t contains attribute of datacontainer
                                    Continue For
                                End Try

                                'If the is so many values in the lookup list, a set of distinct values should be found before so the lookup list should be empty.
                                If Attribute.ValueLookupTable.Count = 0 Then
                                    ' A named group that did not take part in the match has an
                                    ' empty Value, so an empty string is written.
                                    Try
                                        'Lookup list should be empty, the values will be included without an assignment in the destination datbase.
                                        IZRecord.Value(IZAttribute) = Source.Groups(Attribute.Name).Value
                                    Catch ex As Exception

                                        MsgBox(String.Format(ResRegExpText.MessageErrorWhileVerifingAttribute, Attribute.Name) & vbNewLine & ex.Message, MsgBoxStyle.OkOnly)
                                        'Caused by an existing attribute in the analysis datbase, the attribute may be locked which won´t permitate the value adding.
                                        'For debugging:
                                        IZAttribute.AllowDelete = True
                                        ' The deselection stays in m_SelectedAttributes, so every
                                        ' later record and every later load leaves this attribute
                                        ' out.
                                        Attribute.Locked = False

                                        'Do not include this attribute and the next along cycles until the customizing list will be deleted.
                                        Attribute.Selected = False

                                        GoTo Line1
                                    End Try
                                Else
                                    ' The matched text is the key into the lookup table, and the
                                    ' translated value is what gets written.
                                    Dim MatchedValue As String = Source.Groups.Item(Attribute.Name).Value
                                    'If the lookuplist contains the value, replaced by another in the destnation database, it can be found therefore the translated string will be added here.
                                    Try
                                        IZRecord.Value(IZAttribute) = Attribute.ValueLookupTable.Item(MatchedValue).Value
                                    Catch ex As Exception
                                        MsgBox(String.Format(ResRegExpText.MessageErrorWhileVerifingAttribute, Attribute.Name) & vbNewLine & ex.Message, MsgBoxStyle.OkOnly)

                                        'Caused by an existing attribute in the analysis datbase, the attribute may be locked which won´t permitate the value adding.
                                        'For debugging:
                                        IZAttribute.AllowDelete = True
                                        Attribute.Locked = False

                                        'Do not include this attribute and the next along cycles until the customizing list will be deleted.
                                        Attribute.Selected = False

                                        GoTo Line1
                                    End Try
                                End If

                            End If
                        Next

                        Counter += 1
                        ' Progress every 500 written records, for example 500, 1000, 1500.
                        If Counter Mod 500 = 0 Then
                            IZTable.ShowStatusMessage(ResRegExpText.StatusReadingData & " " & Counter.ToString)
                            Application.DoEvents()
                        End If
                    End If

                    ' Checked after every line, including lines that do not match.
                    If ModMain.g_Job.ShouldCancel Then
                        Exit While
                    End If
                End While

                IZTable.ShowStatusMessage("")
                ' Set even when the load was cancelled.
                m_CreationDate = Now
            End If

            ' Read closes the reader at end of file, so this only closes it after a cancel or a
            ' read error.
            If Source.IsConnected Then
                Source.Disconnect()
            End If

            ' Errors from refreshing the view are ignored, so the data already written is kept.
            Try
                IZTable.Refresh()
                IZTable.Overview()
            Catch ex As Exception

            End Try

            ModMain.g_Job.End()
            IZTable = Nothing

        End Sub

        ''' <summary>
        ''' Splits PUN at g_Separator and walks one tree level per segment, below the tree's first
        ''' root node, which must exist. A node with exactly the same text is reused. Otherwise one
        ''' is added. For a PUN of two segments, the second becomes a child of the first. Only
        ''' levels 0 and 1 get the container icons.
        ''' </summary>
        Protected Sub AddContainerInTreeView(ByRef Tree As TreeView, ByVal PUN As String)

            'Wird für die Baumanzeige der Daten benötigt.

            Dim CurrentNode, ParentNode As TreeNode

            CurrentNode = Nothing

            ParentNode = Tree.Nodes.Item(0)

            Dim Exist As Boolean
            Dim Level As Integer

            For Level = 0 To PUN.Split(ModMain.g_Separator).Length - 1
                'Baum durchlaufen.
                Exist = False
                For Each CurrentNode In ParentNode.Nodes
                    If CurrentNode.Text = PUN.Split(ModMain.g_Separator)(Level) Then
                        Exist = True
                        Exit For
                    End If
                Next
                If Exist = False Then
                    'SharedDataKey nicht vorhanden
                    CurrentNode = ParentNode.Nodes.Add(PUN.Split(ModMain.g_Separator)(Level))
                    Select Case Level
                        Case 0
                            CurrentNode.ImageIndex = m_TreeViewIconLevel0
                        Case 1
                            CurrentNode.ImageIndex = m_TreeViewIconLevel1
                    End Select
                    CurrentNode.SelectedImageIndex = CurrentNode.ImageIndex
                End If

                ' Expands the parent so the node just found or added is visible.
                ParentNode.Expand()
                ParentNode = CurrentNode
            Next

        End Sub

    End Class

#End Region

End Namespace
