' Runs a dialog that edits an import's settings: the user pairs source attributes with destination
' attributes into a map list, picks a container link and sets the merge options.
' InitFromImportSettings copies an ImportSetting's lists and flags into the controls, and
' UpdateImportSettings copies the edited state back into that same object. Pairing works by moving
' items: creating a map takes its source and destination out of their lists, and removing a map
' puts them back. ValidateButtons runs after each change and enables the toolbar commands and the
' OK button from the current selections and the map count.
Option Strict On
Option Explicit On

Imports AltaLin.Datacontainer.ACT7
Imports VB = Microsoft.VisualBasic

Namespace Datacontainer.ACT7.Import
Public Class FormSetting

    ''' <summary>
    ''' The settings object being edited. It stays Nothing until InitFromImportSettings runs, and
    ''' ValidateButtons and the CreateNewRecords handler read it, so those handlers need Init to
    ''' have run first.
    ''' </summary>
    Private m_Import As ImportSetting

    ''' <summary>
    ''' InitToolStrips must come after InitializeComponent, because it adds buttons to
    ''' ToolStripMapping, which the designer code creates. ValidateButtons later finds those buttons
    ''' by name.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        Me.Icon = ResAltaLin.IconAltaLin

        InitToolStrips()

    End Sub

    ''' <summary>
    ''' Must be called before the dialog is shown and before UpdateImportSettings. It fills the
    ''' controls from Import and then lets ValidateButtons set the initial enabled state.
    ''' </summary>
    Public Sub InitFromImportSettings(ByVal Import As ImportSetting)
        ' Assigned first because filling and selecting the lists and setting the checkboxes below
        ' raise events whose handlers read m_Import.
        m_Import = Import

        'Add Data to ListBoxes
        m_Import.SourceList.FillListBox(ListBoxSource)
        ' The list boxes and combo box hold the Attribute and Map objects themselves, which the
        ' Current* helpers later cast back.
        m_Import.DestinationList.FillListBox(ListBoxDestination)
        m_Import.Links.FillComboBox(ComboBoxDataContainerLink)
        m_Import.Mappings.FillListBox(ListBoxMap)

        'Show present DestinationID
        If m_Import.DestinationIsMainEntitity Then
            ' For a main-entity destination the ID name is shown read-only. A missing ID leaves
            ' the text empty, and ValidateButtons then keeps OK disabled.
            If Not m_Import.DestinationID Is Nothing Then
                TextBoxDestinationID.Text = m_Import.DestinationID.Name
            Else
                MsgBox(ResImport.NoIDInDestinationAttributes, MsgBoxStyle.Exclamation)
                TextBoxDestinationID.Text = String.Empty
            End If
        End If
        TextBoxDestinationID.Enabled = False

        'Set present Options
        CheckBoxDataOverwrites.Checked = m_Import.DataOverwrites
        CheckBoxEmptyOverwrites.Checked = m_Import.EmptyOverwrites

        ' Setting SelectedIndex to 0 on an empty list throws, so an empty source or destination
        ' list shows the exception message instead. An empty source list also skips the
        ' destination selection.
        Try
            'Select first items in both lists
            ListBoxSource.SelectedIndex = 0
            ListBoxDestination.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        CheckBoxIsTestMode.Checked = m_Import.IsTestMode
        ' Under a demo license the test-mode box still shows the stored value but cannot be
        ' changed.
        CheckBoxIsTestMode.Enabled = Not (g_Registrierung.License.Type = License.ApplicationType.Demo)

        CheckBoxUseOnlyQualifiedDestinationData.Checked = m_Import.UseOnlyQualifiedDestinationData
        CheckBoxUseOnlyQualifiedSourceData.Checked = m_Import.UseOnlyQualifiedSourceData
        CheckBoxMergeCaseSensitive.Checked = m_Import.MergeCaseSensitive

        ' Setting Checked here raises CheckedChanged, which may warn at once that the prime
        ' attribute is not yet mapped.
        CheckBoxCreateNewRecords.Checked = m_Import.CreateNewRecords

        ' *************************************************
        If Not m_Import.DestinationIsMainEntitity Then
            ' When the destination is not the main entity, these options are forced to fixed
            ' values and locked. UpdateImportSettings then writes the forced values back into
            ' m_Import.
            CheckBoxCreateNewRecords.Checked = True
            CheckBoxCreateNewRecords.Enabled = False
            CheckBoxUseOnlyQualifiedDestinationData.Checked = False
            CheckBoxUseOnlyQualifiedDestinationData.Enabled = False
            CheckBoxDataOverwrites.Checked = True
            CheckBoxDataOverwrites.Enabled = False
            CheckBoxMergeCaseSensitive.Checked = True
            CheckBoxMergeCaseSensitive.Enabled = False
            CheckBoxEmptyOverwrites.Checked = True
            CheckBoxEmptyOverwrites.Enabled = False
            ' In this mode the link combo is used to choose a reference field, so it is
            ' relabelled, and the destination ID row is blanked and hidden.
            LabelBanner.Text = ResImport.PleaseSelectReferenceFieldAndThenSwitchToMapping
            LabelDataContainerLink.Text = ResImport.ReferenceField
            GroupBoxContainerLink.Text = ResImport.SelectReferenceField
            LabelDestinationID.Text = String.Empty
            TextBoxDestinationID.Visible = False
        End If
        '*************************************************

        'Is Button OK enabled?
        ValidateButtons()

    End Sub

    ''' <summary>
    ''' Writes every control's state back into the object given to InitFromImportSettings, so it
    ''' overwrites all the options listed here.
    ''' </summary>
    Public Sub UpdateImportSettings()

        '**************************************************************************
        'Get Settings for every Control, and put it into the be changed Import Settings
        '**************************************************************************

        ' Listboxes Source, Destination and SourceDestination.Links
        m_Import.DestinationList.GetFromListBox(ListBoxDestination)
        m_Import.SourceList.GetFromListBox(ListBoxSource)
        m_Import.Links.GetFromComboBox(ComboBoxDataContainerLink)
        m_Import.Mappings.GetFromListBox(ListBoxMap)

        'MiscOptions
        m_Import.DataOverwrites = CheckBoxDataOverwrites.Checked
        m_Import.EmptyOverwrites = CheckBoxEmptyOverwrites.Checked

        m_Import.UseOnlyQualifiedSourceData = CheckBoxUseOnlyQualifiedSourceData.Checked
        m_Import.UseOnlyQualifiedDestinationData = CheckBoxUseOnlyQualifiedDestinationData.Checked
        m_Import.MergeCaseSensitive = CheckBoxMergeCaseSensitive.Checked
        m_Import.IsTestMode = CheckBoxIsTestMode.Checked
        m_Import.CreateNewRecords = CheckBoxCreateNewRecords.Checked

    End Sub

    Private Sub FormSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Keeps the map panel from being squeezed below the splitter's MinExtra when the form shrinks.
    ''' A minimized window is skipped because its layout sizes are not meaningful.
    ''' </summary>
    Private Sub FormSetting_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        'Label Source is not always visible , bug in Vb.Net
        'set minimized size for both Destination and Map
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        ' The destination panel shrinks so that whatever is left after its left edge and both
        ' splitters equals MinExtra. For example, with a mapping panel 800 wide, destination Left
        ' 300, splitters 4 each and MinExtra 150, the width becomes 800-300-4-4-150 = 342.
        If PanelMap.Width < SplitterDestinationMap.MinExtra Then
            PanelDestination.Width = PanelMapping.Width - PanelDestination.Left - SplitterDestinationMap.Width - SplitterSourceDestination.Width - SplitterDestinationMap.MinExtra
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the item Name. InitToolStrips sets these names from the same ResImportCmdName
    ''' constants, so the two must stay in step.
    ''' </summary>
    Private Sub ToolStripMapping_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMapping.ItemClicked

        Select Case e.ClickedItem.Name
            Case ResImportCmdName.OpenMappingFile
                DoCmdOpenMappingFile()
            Case ResImportCmdName.SaveMappingFile
                DoCmdSaveMappingFile()
            Case ResImportCmdName.AddMap
                DoCmdAddMap()
            Case ResImportCmdName.RemoveMap
                DoCmdRemoveMap()
            Case ResImportCmdName.AutoMapping
                DoCmdAutoMapping()
            Case ResImportCmdName.RemoveMappings
                DoCmdRemoveMappings()
        End Select

    End Sub

    ''' <summary>
    ''' Any selection change can change which commands are allowed, so the button state is
    ''' recomputed.
    ''' </summary>
    Private Sub ListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxSource.SelectedIndexChanged, ListBoxDestination.SelectedIndexChanged, ListBoxMap.SelectedIndexChanged
        ValidateButtons()
    End Sub

    Private Sub ListBoxDestination_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxDestination.DoubleClick
        DoCmdAddMap()
    End Sub

    Private Sub ListBoxMap_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxMap.DoubleClick
        DoCmdRemoveMap()
    End Sub

    Private Sub ListBoxMap_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBoxMap.KeyUp
        ' The Delete key removes the selected map, the same as double-clicking it.
        If e.KeyCode = Keys.Delete Then DoCmdRemoveMap()
    End Sub


    Private Sub ComboBoxDataContainerLink_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxDataContainerLink.SelectedIndexChanged
        ValidateButtons()
    End Sub

    ''' <summary>
    ''' Clicking a header label turns sorting on for good. Nothing here turns it off again, and
    ''' items added afterwards go to their sorted place.
    ''' </summary>
    Private Sub LabelSource_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelSource.Click
        ListBoxSource.Sorted = True
    End Sub

    Private Sub LabelDestination_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelDestination.Click
        ListBoxDestination.Sorted = True
    End Sub

    Private Sub LabelMap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelMap.Click
        ListBoxMap.Sorted = True
    End Sub

    Private Sub ButtonNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonNext.Click
        TabControl.SelectedTab = TabPageMapping
    End Sub

    ''' <summary>
    ''' Only a main-entity destination needs the prime-attribute check. In the other mode the
    ''' checkbox is forced on and locked, so nothing happens here.
    ''' </summary>
    Private Sub CheckBoxCreateNewRecords_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxCreateNewRecords.CheckedChanged
        If m_Import.DestinationIsMainEntitity Then
            ' VB's And does not short-circuit, so the map list is scanned even when the box is
            ' unchecked. The warning is advisory only: the box stays checked and ValidateButtons
            ' keeps OK disabled until the prime attribute is mapped.
            If Not IsDestinationPrimeAttributeInMapList() And CheckBoxCreateNewRecords.Checked Then
                MsgBox(String.Format(ResImport.BeSureTargetAttributeIsMappedWithSourceAttribute, m_Import.DestinationList.PrimeAttribute.Attribute.Name))
            End If
            ValidateButtons()
        End If
    End Sub

    ''' <summary>
    ''' Loads a mapping file that has one "source -&gt; destination" pair per line and builds a map
    ''' for each pair whose names are found in the current lists.
    ''' </summary>
    Private Sub DoCmdOpenMappingFile()
        Dim Line As String
        Dim Value() As String
        Dim Int As Integer
        With Me.OpenFileDialog
            .Multiselect = False
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        End With

        Dim Filestream As System.IO.FileStream

        Try
            Filestream = New System.IO.FileStream(OpenFileDialog.FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        Dim Streamreader As New System.IO.StreamReader(Filestream)
        Dim FileS As String

        FileS = Streamreader.ReadToEnd()
        ' Trimming the whole text first removes leading and trailing blank lines before the split.
        FileS = FileS.Trim

        Dim Lines() As String
        ' Only CRLF separates lines, so text with bare LF breaks is treated as one line and split
        ' only at its first "->".
        Lines = FileS.Split(New String() {vbCrLf}, StringSplitOptions.None)

        For Int = 0 To Lines.Length - 1
            Line = Lines(Int).Trim
            If Line.Length > 0 Then
                If Line.IndexOf("->") >= 0 Then
                    ' A line "Name -> LastName" splits into "Name " and " LastName", which are
                    ' trimmed before lookup. Any text after a second "->" is ignored, and lines
                    ' with an empty side are skipped.
                    Value = Line.Split(New String() {"->"}, StringSplitOptions.None)
                    If Value.Length >= 2 Then
                        If Value(0).Trim.Length > 0 And Value(1).Trim.Length > 0 Then
                            CreateMapFromAttributeNames(Value(0).Trim, Value(1).Trim)
                        End If
                    End If
                End If
            End If
        Next Int

        Streamreader.Close()
        Filestream.Close()
        ValidateButtons()
    End Sub

    ''' <summary>
    ''' Writes each map's ToString on its own line. Whether that output can be read back by
    ''' DoCmdOpenMappingFile depends on Map's ToString.
    ''' </summary>
    Private Sub DoCmdSaveMappingFile()
        Dim Int As Integer
        Dim Filestream As System.IO.FileStream
        Dim Streamwriter As IO.StreamWriter

        ' With no maps there is nothing to save, and the Save button is disabled in that case as
        ' well.
        If ListBoxMap.Items.Count = 0 Then Exit Sub

        With Me.SaveFileDialog
            .OverwritePrompt = True
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        End With
        Try
            ' FileMode.Create replaces an existing file. The dialog has already asked before
            ' overwriting it.
            Filestream = New System.IO.FileStream(SaveFileDialog.FileName, System.IO.FileMode.Create)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        Streamwriter = New IO.StreamWriter(Filestream)

        For Int = 0 To ListBoxMap.Items.Count - 1
            Streamwriter.WriteLine(ListBoxMap.Items(Int).ToString)

        Next Int

        Streamwriter.Close()
        Filestream.Close()


    End Sub


    ''' <summary>
    ''' Pairs the selected source and destination attributes into a new map, then moves each list's
    ''' selection to the item at the same position as before.
    ''' </summary>
    Private Sub DoCmdAddMap()

        Dim Index As Integer
        Dim SourceIndex As Integer
        Dim DestinationIndex As Integer

        ' Both selections are needed. ValidateButtons disables AddMap otherwise, but a
        ' double-click on the destination list can still arrive here.
        If ListBoxSource.SelectedItem Is Nothing Then Exit Sub
        If ListBoxDestination.SelectedItem Is Nothing Then Exit Sub
        'mapping

        SourceIndex = ListBoxSource.SelectedIndex
        DestinationIndex = ListBoxDestination.SelectedIndex
        If CreateMapFromAttributes(CurrentSourceAttribute, CurrentDestinationAttribute) = True Then
            'delete from source
            With Me.ListBoxSource
                ' The old index is kept so that the next item moves into the removed item's place.
                ' If the last item was removed, the index is clamped to the new last item:
                ' removing index 4 of 5 selects index 3.
                Index = SourceIndex
                .Items.Remove(CurrentSourceAttribute)
                If .Items.Count > 0 Then
                    If Index > Me.ListBoxSource.Items.Count - 1 Then Index = Me.ListBoxSource.Items.Count - 1
                    .SelectedIndex = Index
                End If
            End With
            'delete from destination
            With Me.ListBoxDestination
                Index = DestinationIndex
                .Items.Remove(CurrentDestinationAttribute)
                If .Items.Count > 0 Then
                    If Index > Me.ListBoxDestination.Items.Count - 1 Then Index = Me.ListBoxDestination.Items.Count - 1
                    .SelectedIndex = Index
                End If
            End With
            ValidateButtons()
        Else
            MsgBox(String.Format(ResImport.DestinationAttributeAlreadyInAttributeLink, Me.CurrentDestinationAttribute.Attribute.Name), MsgBoxStyle.Information)
        End If

    End Sub
    ''' <summary>
    ''' Reverses a single mapping. Its source and destination are appended back to their lists, or
    ''' placed in sorted order if sorting is on.
    ''' </summary>
    Private Sub DoCmdRemoveMap()
        Dim Index As Integer
        If Me.ListBoxMap.SelectedItem Is Nothing Then Exit Sub

        ' CurrentMap is read before the removal below, while the map is still selected.
        Me.ListBoxSource.Items.Add(Me.CurrentMap.Source)
        Me.ListBoxDestination.Items.Add(Me.CurrentMap.Destination)

        With ListBoxMap
            Index = .SelectedIndex
            .Items.Remove(Me.CurrentMap)
            If .Items.Count > 0 Then
                ' Keeps the selection at the same position, clamped to the new last item, so that
                ' repeated Delete presses remove successive maps.
                If Index > Me.ListBoxMap.Items.Count - 1 Then Index = Me.ListBoxMap.Items.Count - 1
                .SelectedIndex = Index
            End If
        End With

        ValidateButtons()
    End Sub

    ''' <summary>
    ''' Returns every mapped attribute to its list and then empties the map list in one step, so the
    ''' loop indices stay valid while it reads.
    ''' </summary>
    Private Sub DoCmdRemoveMappings()
        Dim Int As Integer
        Dim Map As Map

        For Int = 0 To Me.ListBoxMap.Items.Count - 1
            Map = CType(Me.ListBoxMap.Items(Int), Map)
            Me.ListBoxSource.Items.Add(Map.Source)
            Me.ListBoxDestination.Items.Add(Map.Destination)

        Next Int
        Me.ListBoxMap.Items.Clear()

        ValidateButtons()

    End Sub

    ''' <summary>
    ''' Pairs source and destination attributes with equal names, ignoring case. A destination with
    ''' no Attribute is matched on its ID instead.
    ''' </summary>
    Private Sub DoCmdAutoMapping()
        Dim Int1 As Integer
        Dim Int2 As Integer
        Dim Cancel As Boolean
        Dim Dest As Attribute
        Dim Source As Attribute

        ' The first while loop runs as long as there are
        ' destination and source attributes with the same name
        Do
            ' Each match removes items from both lists and shifts their indices, so the scan stops
            ' and starts again from the top. It ends after a full pass finds no match. For
            ' example, with sources {A, B} and destinations {b, C}, pass one maps B to b, and pass
            ' two finds nothing.
            Cancel = False
            For Int1 = 0 To ListBoxSource.Items.Count - 1
                Source = CType(ListBoxSource.Items(Int1), Attribute)
                For Int2 = 0 To ListBoxDestination.Items.Count - 1
                    Dest = CType(ListBoxDestination.Items(Int2), Attribute)
                    If Dest.Attribute Is Nothing Then
                        ' Vergleich System-ID mit Source
                        If String.Compare(Source.Attribute.Name, Dest.ID, True) = 0 Then
                            Cancel = CreateMapFromAttributes(Source, Dest)
                            If Cancel = True Then Exit For
                        End If
                    Else
                        If String.Compare(Source.Attribute.Name, Dest.Attribute.Name, True) = 0 Then
                            Cancel = CreateMapFromAttributes(Source, Dest)
                            If Cancel = True Then Exit For
                        End If
                    End If
                Next Int2
                ' Leaves the outer For as well, so that the Do loop restarts with fresh counts.
                If Cancel = True Then Exit For
            Next Int1
        Loop While Cancel = True

        ValidateButtons()

    End Sub

    ''' <summary>
    ''' Builds the mapping toolbar in this order: file commands, then bulk commands, then single-map
    ''' commands, with separators between the groups.
    ''' </summary>
    Private Sub InitToolStrips()
        '--------------------------------------------------------
        '- toolStripItems werden eingefügt
        '--------------------------------------------------------
        With ToolStripMapping.Items
            Dim ToolStripItem As ToolStripItem
            Dim ToolStripButtonItem As ToolStripButton

            ToolStripButtonItem = New Windows.Forms.ToolStripButton
            With ToolStripButtonItem
                .Image = ResImportCmdImage.OpenMappingFile
                .Text = ResImportCmdText.OpenMappingFile
                ' The Name is the key that ToolStripMapping_ItemClicked and ValidateButtons use to
                ' find this item.
                .Name = ResImportCmdName.OpenMappingFile
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Add(ToolStripButtonItem)
            ToolStripButtonItem = New Windows.Forms.ToolStripButton
            With ToolStripButtonItem
                .Image = ResImportCmdImage.SaveMappingFile
                .Text = ResImportCmdText.SaveMappingFile
                .Name = ResImportCmdName.SaveMappingFile
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Add(ToolStripButtonItem)
            ToolStripItem = New Windows.Forms.ToolStripSeparator
            .Add(ToolStripItem)

            ToolStripButtonItem = New Windows.Forms.ToolStripButton
            With ToolStripButtonItem
                .Image = ResImportCmdImage.AutoMapping
                .Text = ResImportCmdText.AutoMapping
                .Name = ResImportCmdName.AutoMapping
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Add(ToolStripButtonItem)
            ToolStripButtonItem = New Windows.Forms.ToolStripButton
            With ToolStripButtonItem
                .Image = ResImportCmdImage.RemoveMappings
                .Text = ResImportCmdText.RemoveMappings
                .Name = ResImportCmdName.RemoveMappings
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Add(ToolStripButtonItem)
            ToolStripItem = New Windows.Forms.ToolStripSeparator
            .Add(ToolStripItem)

            ToolStripButtonItem = New Windows.Forms.ToolStripButton
            With ToolStripButtonItem
                .Image = ResImportCmdImage.AddMap
                .Text = ResImportCmdText.AddMap
                .Name = ResImportCmdName.AddMap
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Add(ToolStripButtonItem)
            ToolStripButtonItem = New Windows.Forms.ToolStripButton
            With ToolStripButtonItem
                .Image = ResImportCmdImage.RemoveMap
                .Text = ResImportCmdText.RemoveMap
                .Name = ResImportCmdName.RemoveMap
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Add(ToolStripButtonItem)

        End With


    End Sub

    ''' <summary>
    ''' Returns Nothing when nothing is selected. The cast requires the source list to hold
    ''' Attribute objects. The three helpers below follow the same pattern for their controls.
    ''' </summary>
    Private Function CurrentSourceAttribute() As Attribute
        If Me.ListBoxSource.SelectedItem Is Nothing Then
            Return Nothing
        Else
            Return CType(Me.ListBoxSource.SelectedItem, Attribute)
        End If
    End Function

    Private Function CurrentDestinationAttribute() As Attribute
        If Me.ListBoxDestination.SelectedItem Is Nothing Then
            Return Nothing
        Else
            Return CType(Me.ListBoxDestination.SelectedItem, Attribute)
        End If
    End Function

    Private Function CurrentMap() As Map
        If Me.ListBoxMap.SelectedItem Is Nothing Then
            Return Nothing
        Else
            Return CType(Me.ListBoxMap.SelectedItem, Map)
        End If
    End Function

    ''' <summary>
    ''' The link combo holds Map objects, so the selected link is returned as a Map.
    ''' </summary>
    Private Function CurrentContainerLink() As Map
        If Me.ComboBoxDataContainerLink.SelectedItem Is Nothing Then
            Return Nothing
        Else
            Return CType(Me.ComboBoxDataContainerLink.SelectedItem, Map)
        End If
    End Function

    ''' <summary>
    ''' Recomputes the enabled state of the four toolbar commands and the OK button. It needs
    ''' m_Import to be set.
    ''' </summary>
    Private Sub ValidateButtons()

        Dim Dest As ListBox
        Dim Source As ListBox
        Dest = Me.ListBoxDestination
        Source = Me.ListBoxSource

        ' AddMap needs one item selected in each list. RemoveMap needs a selected map. Remove-all
        ' and Save need at least one map.
        Me.ToolStripMapping.Items(ResImportCmdName.AddMap).Enabled = Not (Source.SelectedItem Is Nothing Or Dest.SelectedItem Is Nothing)
        Me.ToolStripMapping.Items(ResImportCmdName.RemoveMap).Enabled = Not (Me.ListBoxMap.SelectedItem Is Nothing)
        Me.ToolStripMapping.Items(ResImportCmdName.RemoveMappings).Enabled = (Me.ListBoxMap.Items.Count > 0)
        Me.ToolStripMapping.Items(ResImportCmdName.SaveMappingFile).Enabled = (Me.ListBoxMap.Items.Count > 0)

        If m_Import.DestinationIsMainEntitity Then
            ' For a main entity, OK needs at least one map, a selected link and a non-empty
            ' destination ID. When CreateNewRecords is checked, the prime attribute must also be
            ' mapped. Because "=" binds tighter than Or, the last term reads (Checked =
            ' primeMapped) Or Not Checked.
            Me.ButtonOK.Enabled = (ListBoxMap.Items.Count > 0 And
                                   (Not (ComboBoxDataContainerLink.SelectedItem Is Nothing) And TextBoxDestinationID.Text.Trim.Length > 0 And
                                    (CheckBoxCreateNewRecords.Checked = IsDestinationPrimeAttributeInMapList() Or Not CheckBoxCreateNewRecords.Checked)))

        Else
            ' For a non-main destination, one map and a selected reference field are enough.
            ButtonOK.Enabled = (ListBoxMap.Items.Count > 0 And
                                (Not (ComboBoxDataContainerLink.SelectedItem Is Nothing)))
        End If

    End Sub

    ''' <summary>
    ''' Compares each map's destination attribute name with the selected link's destination name,
    ''' ignoring case. It expects a link to be selected, and an empty map list gives False.
    ''' </summary>
    Private Function IsLinkDestinationAttributeAlsoInMapList() As Boolean
        Dim Int As Integer
        For Int = 0 To Me.ListBoxMap.Items.Count - 1
            If String.Compare(CType(Me.ListBoxMap.Items(Int), Map).Destination.Attribute.Name, Me.CurrentContainerLink.Destination.Attribute.Name, True) = 0 Then Return True
        Next Int
        Return False
    End Function

    ''' <summary>
    ''' True as soon as any mapped destination is marked as the prime attribute. An empty map list
    ''' gives False.
    ''' </summary>
    Private Function IsDestinationPrimeAttributeInMapList() As Boolean
        Dim Int As Integer
        For Int = 0 To Me.ListBoxMap.Items.Count - 1
            If CType(Me.ListBoxMap.Items(Int), Map).Destination.IsPrimeAttribute Then
                Return True
            End If
        Next Int
        Return False
    End Function


    ''' <summary>
    ''' Maps the first source whose name matches SourceName, ignoring case, to the first matching
    ''' destination. Destinations without an Attribute are compared by ID. Names with no match are
    ''' skipped without a message.
    ''' </summary>
    Private Sub CreateMapFromAttributeNames(ByVal SourceName As String, ByVal DestinationName As String)
        Dim Int1 As Integer
        Dim Int2 As Integer
        Dim Cancel As Boolean
        Dim Source As Attribute
        Dim Dest As Attribute
        Cancel = False
        For Int1 = 0 To Me.ListBoxSource.Items.Count - 1
            Source = CType(Me.ListBoxSource.Items(Int1), Attribute)
            If String.Compare(Source.Attribute.Name, SourceName, True) = 0 Then
                For Int2 = 0 To Me.ListBoxDestination.Items.Count - 1
                    Dest = CType(Me.ListBoxDestination.Items(Int2), Attribute)
                    ' A destination with no Attribute is identified by its ID, the same rule
                    ' DoCmdAutoMapping uses.
                    If Dest.Attribute Is Nothing Then
                        'no mainentity attribute -> check against dss
                        If String.Compare(Dest.ID, DestinationName, True) = 0 Then
                            If CreateMapFromAttributes(Source, Dest) Then
                                Cancel = True
                                ' Both loops are left right after a map is made, because
                                ' CreateMapFromAttributes removes the matched items and would
                                ' shift the indices the loops use.
                                Exit For
                            Else
                                MsgBox(String.Format(ResImport.DestinationAttributeAlreadyInAttributeLink, Dest.ID), MsgBoxStyle.Information)
                                Exit For
                            End If
                        End If
                    Else
                        If String.Compare(Dest.Attribute.Name, DestinationName, True) = 0 Then
                            If CreateMapFromAttributes(Source, Dest) Then
                                Cancel = True
                                Exit For
                            Else
                                MsgBox(String.Format(ResImport.DestinationAttributeAlreadyInAttributeLink, Dest.Attribute.Name), MsgBoxStyle.Information)
                                Exit For
                            End If
                        End If
                    End If
                Next Int2
                ' If this source matched by name but no destination matched, Cancel stays False
                ' and the scan goes on to any later source with the same name.
                If Cancel Then Exit For
            End If
        Next Int1

    End Sub


    ''' <summary>
    ''' Creates the map and takes its two attributes out of the source and destination lists. It
    ''' always returns True in this code, so callers treat each call as a successful pairing.
    ''' </summary>
    Private Function CreateMapFromAttributes(ByVal oSource As Attribute, ByVal oDestination As Attribute) As Boolean
        Dim Link As Map
        Link = Me.CurrentContainerLink()
        Dim Map As Map
        ' The same two attribute objects are stored in the map, which lets DoCmdRemoveMap put
        ' those exact objects back into the lists.
        Map = New Map(oSource, oDestination)
        Me.ListBoxMap.Items.Add(Map)
        Me.ListBoxSource.Items.Remove(oSource)
        Me.ListBoxDestination.Items.Remove(oDestination)
        Return True
    End Function

End Class
End Namespace
