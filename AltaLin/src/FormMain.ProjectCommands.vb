' Holds the form's menu commands for opening, saving and copying a project, for managing its data
' containers in the project tree, for loading containers into the top and bottom table panes, and
' for linking attributes between two containers. All commands work on the shared g_CurrentProject,
' g_Configuration, g_Status and tvProject. Each pane's title label text names the container it
' shows, and the pane control's Tag holds the file path that the table was loaded from. Most
' commands set a wait cursor and status text first, then restore both and finish with
' UpdateCommandToolbarAndMenu so the enabled commands match the new state.
Option Explicit On 

Imports System.Exception
Imports System.Environment
Imports System.IO
Imports AxTable
Imports APUtil
Imports Act.Framework
Imports DalraRel.ACTRemote.Remote.TestConnection
Imports Microsoft.Win32

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Command"
    ''' <summary>
    ''' Opens the named project file. Unsaved changes are handled first, then the file is checked,
    ''' converted by the version checker if needed, and loaded; the tree is redrawn only when
    ''' loading returns a project.
    ''' </summary>
    Public Sub CommandProjectOpen(ByVal sFileName As String)
        ' ********* Open a project
        ' *** 1) check before changes
        ' *** 2) check version
        ' *** 3) change it

        CheckSaveFirst()

        ' A missing file is reported and nothing else changes; the current project stays open.
        If File.Exists(sFileName) = False Then
            MsgBox(String.Format(ResAltaLin.MessageErrorWhileLoadingProjectFile, sFileName), MsgBoxStyle.SystemModal Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, Nothing)
            Exit Sub
        End If
        ' GetExtension returns the extension with its leading dot, so the lowercased extension
        ' only has to contain the project extension text rather than equal it.
        If Path.GetExtension(sFileName).ToLower.IndexOf(ResAltaLin.FileExtensionProject.ToLower) < 0 Then
            MsgBox(ResAltaLin.MessagePleaseOpenProjectWithProjectFile, , Nothing)
            Exit Sub
        End If

        ' The folder is remembered before the version check, so it is kept as the default even
        ' when the file later fails to load.
        g_Configuration.optDefaultFolderProject = Path.GetDirectoryName(sFileName)

        g_Status.Text = String.Format(ResAltaLin.StatusLoadingProject, Path.GetFileName(sFileName))
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the form repaint, so the status text and wait cursor show before the long
        ' work starts.
        Application.DoEvents()
        Application.DoEvents()

        ' The version check has to run before AltaLinProject.Load, so that Load sees a file in the
        ' current format. On error, the status and cursor are reset here because the method exits
        ' early.
        Dim oProjectVersionChecker As New AltaLinProjectVersionChecker
        oProjectVersionChecker.CheckAndConvertProjectFile(sFileName)
        If oProjectVersionChecker.HasAnError Then
            MsgBox(String.Format(ResAltaLin.MessageErrorWhileLoadingProjectFile, sFileName) & Chr(13) & Chr(10) & oProjectVersionChecker.ErrorMessage, , Nothing)
            Me.Cursor = Cursors.Default
            g_Status.Text = String.Empty
            Exit Sub
        End If

        ' If Load returns Nothing, the previous project and its panes stay as they were and no
        ' message is shown.
        Dim oProject As AltaLinProject = AltaLinProject.Load(Path.GetDirectoryName(sFileName), Path.GetFileName(sFileName))
        If Not oProject Is Nothing Then
            g_CurrentProject = oProject
            g_CurrentProject.ShowInTreeView(tvProject)
            ' The panes are cleared only after the new project replaces the old one, so tables
            ' from the previous project are not left on screen.
            ClearAllControls()
        End If

        Me.Cursor = Cursors.Default
        g_Status.Text = String.Empty
        UpdateCommandToolbarAndMenu()

    End Sub
    ''' <summary>
    ''' Asks for a project file and passes it to the overload that takes a path.
    ''' </summary>
    Private Sub CommandProjectOpen()
        ' *** Open a project

        Dim sFileName As String
        With OpenFileDialog
            .Title = MenuItemOpenProject.Text
            .Filter = String.Format("AltaLin (*.{0})|*.{0}", ResAltaLin.FileExtensionProject)
            .FilterIndex = 0
            .CheckFileExists = True
            .Multiselect = False
            ' If the remembered folder no longer exists, the dialog starts in the user's Documents
            ' folder instead.
            If Directory.Exists(g_Configuration.optDefaultFolderProject) Then
                .InitialDirectory = g_Configuration.optDefaultFolderProject
            Else
                .InitialDirectory = Environment.GetFolderPath(SpecialFolder.Personal)
            End If
            ' Cancelling leaves the status, cursor and configuration untouched.
            If .ShowDialog = DialogResult.Cancel Then
                Exit Sub
            End If

            sFileName = .FileName
        End With

        g_Configuration.optDefaultFolderProject = Path.GetDirectoryName(sFileName)

        g_Status.Text = String.Format(ResAltaLin.StatusLoadingProject, Path.GetFileName(sFileName))
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Application.DoEvents()

        ' This overload checks for unsaved changes, sets status and cursor again, and resets
        ' them itself on every exit path.
        CommandProjectOpen(sFileName)

        Me.Cursor = Cursors.Default
        g_Status.Text = ""
        UpdateCommandToolbarAndMenu()

    End Sub
    ''' <summary>
    ''' Writes the project only when it is flagged as changed, but always saves the pane tables.
    ''' </summary>
    Private Sub CommandProjectSave()
        ' *** Save the project
        If g_CurrentProject Is Nothing Then Exit Sub

        g_Status.Text = ResAltaLin.StatusSavingProject
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim bSaveFailed As Boolean = False
        If g_CurrentProject.IsChanged Then
            g_CurrentProject.Save()
            If g_CurrentProject.HasAnError Then
                MsgBox(g_CurrentProject.ErrorMessage, , Nothing)
                bSaveFailed = True
            End If
        End If

        ' This runs even when the project save failed or was not needed, so edits in the panes are
        ' still written.
        SaveIZTables()

        ' The change flag stays set after a failed save, so the user is asked again later.
        If Not bSaveFailed Then g_CurrentProject.IsChanged = False
        Me.Cursor = Cursors.Default
        g_Status.Text = String.Empty
        UpdateCommandToolbarAndMenu()

    End Sub
    ''' <summary>
    ''' Writes a copy of the current project under a name and folder chosen in a save dialog. The
    ''' open project itself stays the current one.
    ''' </summary>
    Private Sub CommandSaveProjectCopyAs()
        ' *** Save project copy as
        If g_CurrentProject Is Nothing Then Exit Sub

        Dim sPath As String, sName As String
        With SaveFileDialog
            .Title = MenuItemSaveProjectCopyAs.Text
            .Filter = String.Format("AltaLin (*.{0})|*.{0}", ResAltaLin.FileExtensionProject)
            .FilterIndex = 0
            ' The suggested name is the localized "copy of" word, a space, and the project name.
            .FileName = ResAltaLin.WordCopyOf & " " & g_CurrentProject.Name
            If Directory.Exists(g_Configuration.optDefaultFolderProject) Then
                .InitialDirectory = g_Configuration.optDefaultFolderProject
            Else
                .InitialDirectory = Environment.GetFolderPath(SpecialFolder.Personal)
            End If
            If .ShowDialog = DialogResult.Cancel Then
                Exit Sub
            End If

            ' Status and cursor are set only after the dialog is accepted, so Cancel needs no
            ' cleanup.
            g_Status.Text = ResAltaLin.StatusCopyingProject
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            sPath = Path.GetDirectoryName(.FileName)
            sName = Path.GetFileNameWithoutExtension(.FileName)
            ' The extension is dropped, and the name then goes through TrimProjectName before
            ' SaveCopyAs receives it.
            sName = TrimProjectName(sName)
        End With

        g_CurrentProject.SaveCopyAs(sName, sPath)
        If g_CurrentProject.HasAnError Then
            MsgBox(ResAltaLin.MessageCantCreateCopyOfProject & Chr(13) & Chr(10) & g_CurrentProject.ErrorMessage)
        Else
            MsgBox(String.Format(ResAltaLin.MessageCopyOfProjectCreated, sName, sPath))
        End If

        Me.Cursor = Cursors.Default
        g_Status.Text = String.Empty

    End Sub

    ''' <summary>
    ''' Adds a new data container to the project and redraws the tree so it appears.
    ''' </summary>
    Private Sub CommandAddData()
        ' *** Add a data container
        If g_CurrentProject Is Nothing Then Exit Sub

        g_Status.Text = ResAltaLin.StatusAddingDataContainer
        Me.Cursor = Cursors.WaitCursor

        g_CurrentProject.AddDataContainer()
        g_CurrentProject.ShowInTreeView(tvProject)

        UpdateCommandToolbarAndMenu()

        g_Status.Text = String.Empty
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Removes the container named by the second segment of the selected node's full path, after
    ''' asking the user to confirm.
    ''' </summary>
    Private Sub CommandRemoveData()
        ' *** Remove a data container
        If tvProject.SelectedNode Is Nothing Then Exit Sub
        ' A path with one segment is the root node, which names no container, so nothing is
        ' removed.
        If tvProject.SelectedNode.FullPath.Split(g_Separator).Length <= 1 Then Exit Sub

        If MsgBox(String.Format(ResAltaLin.MessageShouldRemoveData, tvProject.SelectedNode.FullPath.Split(g_Separator)(1)), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        g_CurrentProject.RemoveDataContainer(tvProject.SelectedNode.FullPath.Split(g_Separator)(1))
        If g_CurrentProject.HasAnError Then
            MsgBox(g_CurrentProject.ErrorMessage, , Nothing)
        End If


        ' The tree is redrawn even when removal reported an error, so it always shows the
        ' project's current state.
        g_CurrentProject.ShowInTreeView(tvProject)
        tvProject.Nodes(0).EnsureVisible()

        ' A pane whose title names a container that the project no longer returns is emptied, so
        ' it does not keep showing removed data.
        If Not (TitleIZTop.Text = String.Empty) Then
            If g_CurrentProject.DataContainer(TitleIZTop.Text) Is Nothing Then
                ClearIZ(IZTop)
                ClearTitle(TitleIZTop)
                ClearInfo(InfoIZTop)
            End If
        End If

        If Not (TitleIZBottom.Text = String.Empty) Then
            If g_CurrentProject.DataContainer(TitleIZBottom.Text) Is Nothing Then
                ClearIZ(IZBottom)
                ClearTitle(TitleIZBottom)
                ClearInfo(InfoIZBottom)
            End If
        End If

        UpdateCommandToolbarAndMenu()

    End Sub
    ''' <summary>
    ''' Opens the editor for the selected container. Pane tables are saved, and both panes are
    ''' emptied, before the edit starts.
    ''' </summary>
    Private Sub CommandEditData()
        ' *** Edit a data container 
        If tvProject.SelectedNode Is Nothing Then Exit Sub

        ' Saving first keeps pending table edits from being lost when the panes are cleared below.
        SaveIZTables()

        If Not (TitleIZTop.Text = String.Empty) Then
            ClearIZ(IZTop)
            ClearTitle(TitleIZTop)
            ClearInfo(InfoIZTop)
        End If

        If Not (TitleIZBottom.Text = String.Empty) Then
            ClearIZ(IZBottom)
            ClearTitle(TitleIZBottom)
            ClearInfo(InfoIZBottom)
        End If

        UpdateCommandToolbarAndMenu()

        ' The tree is redrawn only when the edit reports no error.
        g_CurrentProject.EditDataContainer(tvProject.SelectedNode.FullPath.Split(g_Separator)(1))
        If g_CurrentProject.HasAnError Then
            MsgBox(g_CurrentProject.ErrorMessage, , Nothing)
        Else
            g_CurrentProject.ShowInTreeView(tvProject)
            tvProject.Nodes(0).EnsureVisible()
        End If

    End Sub
    ''' <summary>
    ''' Moves the container named by the selected node's second path segment one place up, then
    ''' rebuilds the tree so the new order shows.
    ''' </summary>
    Private Sub CommandMoveUpDataContainer()
        ' *** Move up a data container 
        g_CurrentProject.MoveUpDataContainer(tvProject.SelectedNode.FullPath.Split(g_Separator)(1))
        g_CurrentProject.ShowInTreeView(tvProject)
        tvProject.Nodes(0).EnsureVisible()
        UpdateCommandToolbarAndMenu()
    End Sub
    ''' <summary>
    ''' Counterpart of the move-up command; it moves the container one place down.
    ''' </summary>
    Private Sub CommandMoveDownDataContainer()
        ' *** Move down a data container 
        g_CurrentProject.MoveDownDataContainer(tvProject.SelectedNode.FullPath.Split(g_Separator)(1))
        g_CurrentProject.ShowInTreeView(tvProject)
        tvProject.Nodes(0).EnsureVisible()
        UpdateCommandToolbarAndMenu()
    End Sub

    ''' <summary>
    ''' Shows a container in the given pane. Unsaved edits in the pane are written back, the table
    ''' file is loaded, and the table is rebuilt from its source when its attributes no longer match
    ''' or the container was never loaded. The container's default pane and color scheme are then
    ''' updated.
    ''' </summary>
    Private Sub CommandDataLoadInIZ(ByVal CurrentPUN As String, ByVal CurrentIZ As AxAxTable.AxCtrl, ByVal CurrentTitle As Label, ByVal CurrentInfo As Label, ByVal CurrentToolbar As ToolStrip)
        ' *** loading data into infozoom
        If CurrentPUN = String.Empty Then Exit Sub
        If g_CurrentProject.DataContainer.Contains(CurrentPUN) = False Then Exit Sub
        ' For selected nodes whose image index is none of these four values, Viewer and Basic
        ' licenses are stopped with a message that names the Professional edition.
        If tvProject.SelectedNode.ImageIndex <> 5 And tvProject.SelectedNode.ImageIndex <> 12 And tvProject.SelectedNode.ImageIndex <> 19 And tvProject.SelectedNode.ImageIndex <> 26 Then
            If (g_Registrierung.License.Type = AltaLin.License.ApplicationType.AltaLin_Viewer) Or (g_Registrierung.License.Type = AltaLin.License.ApplicationType.AltaLin_Basic) Then
                MsgBox(String.Format(ResAltaLin.VersionRestriction, CType(AltaLin.License.ApplicationType.AltaLin_Professional, AltaLin.License.ApplicationType).ToString), MsgBoxStyle.Information, Nothing)
                Exit Sub
            End If
        End If

        ' A modified table is saved back to the path kept in the pane's Tag before it is replaced,
        ' so pane edits survive switching containers.
        If (Not (CurrentTitle.Text = String.Empty)) And CurrentIZ.Table.Modified Then
            Try
                CurrentIZ.Table.SaveAs(CStr(CurrentIZ.Tag), "", "", True, "")
            Catch ex As Exception
                MsgBox(ex.Message, , Nothing)
            End Try
        End If

        ' Picking the container the pane already shows asks before reloading. A different
        ' container empties the table first.
        If CurrentPUN = CurrentTitle.Text Then
            If MsgBox(String.Format(ResAltaLin.MessageShouldReloadData, CurrentTitle.Text), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            CurrentIZ.Table.Clear()
        End If

        ClearIZ(CurrentIZ)
        ClearTitle(CurrentTitle)
        ClearInfo(CurrentInfo)

        CurrentTitle.ImageIndex = tvProject.SelectedNode.ImageIndex
        CurrentTitle.Text = CurrentPUN

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim sFullPath As String = g_CurrentProject.GetFoxFileFullPathFromPUN(CurrentPUN)
        ' If the file does not exist, the table stays empty here. The attribute check below then
        ' sees the mismatch and rebuilds the table from the source.
        If File.Exists(sFullPath) Then
            Try
                CurrentIZ.Table.Load(sFullPath, False, False, False, True, "", False)
            Catch ex As Exception
                MsgBox(String.Format(ResAltaLin.ErrorWhileLoadingTableX, sFullPath) & Chr(13) & Chr(10) & ex.ToString, , Nothing)
                ' After a load failure the code jumps past the remaining steps and only restores
                ' the cursor and command state.
                GoTo ExitCommand
            End Try
        End If

        ' When the table's attributes differ from the container's definition, the table is rebuilt
        ' from the source.
        If Not g_CurrentProject.ValidateIZAttributesAgainstDataContainerAttributes(CurrentPUN, CurrentIZ) Then
            CommandDataReloadInIZ(CurrentPUN, CurrentIZ)
        End If

        ' The Tag is what the save step at the top of this method uses the next time this pane
        ' switches containers.
        CurrentIZ.Tag = sFullPath

        ' The same container is never shown in both panes, so the other pane is cleared when it
        ' already shows this one. For example, loading container A into the top pane while the
        ' bottom pane shows A empties the bottom pane.
        If CurrentIZ Is IZTop And TitleIZBottom.Text = CurrentPUN Then
            ClearControls(IZBottom, TitleIZBottom, InfoIZBottom, ToolStripIZBottom)
        End If
        If CurrentIZ Is IZBottom And TitleIZTop.Text = CurrentPUN Then
            ClearControls(IZTop, TitleIZTop, InfoIZTop, ToolStripIZTop)
        End If

        RemoveEmptyKennungAttributtes(CurrentIZ)

        'update the default-iz parent of the data container
        If g_CurrentProject.DataContainer(CurrentPUN).DefaultInfoZoomTable = AltaLin.Datacontainer.InfoZoomTables.Top Then
            ' The container's default pane becomes the pane it was just loaded into. Because the
            ' project is marked changed, the choice is saved with it.
            If CurrentIZ Is IZBottom Then
                g_CurrentProject.DataContainer(CurrentPUN).DefaultInfoZoomTable = AltaLin.Datacontainer.InfoZoomTables.Bottom
                g_CurrentProject.IsChanged = True
            End If
        Else
            If CurrentIZ Is IZTop Then
                g_CurrentProject.DataContainer(CurrentPUN).DefaultInfoZoomTable = AltaLin.Datacontainer.InfoZoomTables.Top
                g_CurrentProject.IsChanged = True
            End If
        End If

        If CurrentIZ Is IZTop Then InfoIZTop.Text = g_CurrentProject.DataContainer(CurrentPUN).GetInfoText(CurrentIZ)
        If CurrentIZ Is IZBottom Then InfoIZBottom.Text = g_CurrentProject.DataContainer(CurrentPUN).GetInfoText(CurrentIZ)

        'update the Toolbar
        UpdateAllToolbarButtons()

        'set the color-scheme of the current data
        SetColorSchemeForIZAndTitle(CurrentIZ, CurrentTitle, CurrentInfo, g_CurrentProject.DataContainer(CurrentPUN).DefaultInfoZoomColorScheme)

        ' A collection is forced after a table load, as the reload method also does.
        System.GC.Collect()

        ' *** when date is not set -> reload data 
        If g_CurrentProject.DataContainer(CurrentPUN).CreationDate = CDate(g_sZeroDate) Then
            MsgBox(ResAltaLin.MessageDataHaveToReloadedFromSource, MsgBoxStyle.Information, Nothing)
            CommandDataReloadInIZ(CurrentPUN, CurrentIZ)
        End If

' Reached at the normal end of the method and by the jump after a failed file load.
ExitCommand:
        Me.Cursor = Cursors.Default
        UpdateCommandToolbarAndMenu()
    End Sub
    ''' <summary>
    ''' Clears the pane's table and fills it again from the container's source. Other methods call
    ''' it when a table is stale or does not match its container.
    ''' </summary>
    Private Sub CommandDataReloadInIZ(ByVal CurrentPUN As String, ByVal CurrentIZ As AxAxTable.AxCtrl)
        ' *** Reload data in infozoom
        If g_CurrentProject Is Nothing Then Exit Sub
        If g_CurrentProject.DataContainer.Contains(CurrentPUN) = False Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' Records are deleted and the view refreshed before LoadInIZ, so the new data does not add
        ' to old rows.
        CurrentIZ.Table.DeleteAllRecords()
        CurrentIZ.Table.Refresh()

        g_CurrentProject.DataContainer(CurrentPUN).LoadInIZ(CurrentIZ)
        RemoveEmptyKennungAttributtes(CurrentIZ)
        System.GC.Collect()

        Me.Cursor = Cursors.Default
        UpdateCommandToolbarAndMenu()
    End Sub
    ''' <summary>
    ''' Opens the attribute dialog for the container shown in one of the panes. It exits when the
    ''' container is shown in neither pane.
    ''' </summary>
    Private Sub CommandAttributesSelect(ByVal CurrentPUN As String, ByVal CurrentImage As Image)
        ' *** Select attributes
        If g_CurrentProject Is Nothing Then Exit Sub

        Dim CurrentIZ As AxAxTable.AxCtrl
        ' The cases are tried in order, so if both titles matched, the top pane would be chosen.
        Select Case CurrentPUN
            Case TitleIZTop.Text
                CurrentIZ = IZTop
            Case TitleIZBottom.Text
                CurrentIZ = IZBottom
            Case Else
                Exit Sub
        End Select

        If g_CurrentProject.DataContainer.Contains(CurrentPUN) = False Then Exit Sub

        Dim Form As New AltaLin.Datacontainer.FormAttributes(g_CurrentProject.DataContainer.Item(CurrentPUN), CurrentIZ)
        With Form
            .picBanner.Image = CurrentImage
            .ShowDialog()
            ' After Cancel the attribute check is skipped, so the table is not reloaded.
            If .DialogResult = DialogResult.Cancel Then Exit Sub
        End With

        Form = Nothing

        ' If the chosen attributes no longer match the table, the table is rebuilt from the
        ' source.
        If Not g_CurrentProject.ValidateIZAttributesAgainstDataContainerAttributes(CurrentPUN, CurrentIZ) Then
            CommandDataReloadInIZ(CurrentPUN, CurrentIZ)
        End If

        UpdateCommandToolbarAndMenu()

    End Sub

    ''' <summary>
    ''' Creates a link between one attribute of the top container and one of the bottom container.
    ''' Both panes must show a container.
    ''' </summary>
    Private Sub CommandDataAddLink()
        ' *** Add links in project
        If g_CurrentProject Is Nothing Then Exit Sub
        If TitleIZTop.Text = String.Empty Or TitleIZBottom.Text = String.Empty Then Exit Sub

        Dim FormNew As New FormAddContainerLink
        Dim NewContainerLink As AltaLin.Datacontainer.ContainerLink
        With FormNew
            'Add the data to the form
            .picTop.Image = TitleIZTop.Image
            .lbTop.Text = TitleIZTop.Text
            ' Each combo box lists the attributes of its own pane's table, so the chosen names
            ' exist in those tables.
            .cbxTopAttribute.Items.AddRange(GetIAttributes(IZTop, False))
            .picBottom.Image = TitleIZBottom.Image
            .lbBottom.Text = TitleIZBottom.Text
            .cbxBottomAttribute.Items.AddRange(GetIAttributes(IZBottom, False))
            'Show the Form
            .ShowDialog()
            'Cancel the creation
            If .DialogResult = DialogResult.Cancel Then Exit Sub
            'Create the Container Link
            NewContainerLink = New AltaLin.Datacontainer.ContainerLink(TitleIZTop.Text, .cbxTopAttribute.Text, TitleIZBottom.Text, .cbxBottomAttribute.Text, .txbDescription.Text, False)
        End With
        'controll link-Tables and add it to the linkList 
        If g_CurrentProject.LinkList.Contains(NewContainerLink) Then
            ' A link that the list already contains is rejected, and the project stays unchanged.
            MsgBox(ResAltaLin.MessageDataContainerLinkAlreadyExist, , Nothing)
            Exit Sub
        Else
            g_CurrentProject.LinkList.Add(NewContainerLink)
            g_CurrentProject.IsChanged = True
        End If

        UpdateAllToolbarButtons()

        FormNew = Nothing

        UpdateCommandToolbarAndMenu()

    End Sub
    ''' <summary>
    ''' Lists the links that join the two containers now shown and removes those the user selects in
    ''' the dialog.
    ''' </summary>
    Private Sub CommandDataRemoveLink()
        ' *** Remove links in projects
        If g_CurrentProject Is Nothing Then Exit Sub
        If TitleIZTop.Text = "" Or TitleIZBottom.Text = "" Then Exit Sub

        ' The titles are copied once so the loop compares every link against the same pair of
        ' names.
        Dim sTitleIZTopText As String = TitleIZTop.Text
        Dim sTitleIZBottomText As String = TitleIZBottom.Text

        Dim CurrentFormRemoveContainerLink As New FormRemoveContainerLink
        Dim iCountVisible As Integer = 0

        'add all items to listview
        Dim CurrentContainerLink As AltaLin.Datacontainer.ContainerLink
        Dim NewListViewItem As ListViewItem
        With CurrentFormRemoveContainerLink
            .lvLinkList.Items.Clear()
            For Each CurrentContainerLink In g_CurrentProject.LinkList
                'only add Link whith data that are visible in the current projekt
                If CurrentContainerLink.PUNList.Contains(sTitleIZTopText) And CurrentContainerLink.PUNList.Contains(sTitleIZBottomText) Then
                    'add Item
                    NewListViewItem = .lvLinkList.Items.Add(CurrentContainerLink.PUNList.Item(sTitleIZTopText).IAttributeName)
                    NewListViewItem.SubItems.Add(CurrentContainerLink.PUNList.Item(sTitleIZBottomText).IAttributeName)
                    'save Reference to datalink in the tag of the listview
                    NewListViewItem.Tag = CurrentContainerLink
                    'mark item that are locked
                    If CurrentContainerLink.Locked Then
                        ' Locked links are listed with a distinct image but not counted. If only
                        ' locked links join the two containers, the dialog is not shown at all.
                        NewListViewItem.ImageIndex = 1
                    Else : NewListViewItem.ImageIndex = 0
                        'add to count
                        iCountVisible += 1
                    End If
                End If
            Next
        End With

        'remove selected items
        Dim NewListViewItemCurrent As ListViewItem
        If iCountVisible > 0 Then
            With CurrentFormRemoveContainerLink
                .ShowDialog()
                If .DialogResult = DialogResult.Cancel Then Exit Sub
                If .lvLinkList.SelectedItems.Count > 0 Then
                    For Each NewListViewItemCurrent In .lvLinkList.SelectedItems
                        ' Each list item's Tag holds its link object, so removal deletes that
                        ' exact instance from the project's list.
                        g_CurrentProject.LinkList.Remove(NewListViewItemCurrent.Tag)
                    Next
                    g_CurrentProject.IsChanged = True
                End If
            End With
        End If
        UpdateAllToolbarButtons()
        UpdateCommandToolbarAndMenu()

    End Sub

    ''' <summary>
    ''' Finds the linked attribute in each table through the link's entry for that container and
    ''' hands both on to the selection step.
    ''' </summary>
    Private Sub CommandUseAttributeLink(ByVal SourceITable As AxTable.ITable, ByVal sSourcePUN As String, ByVal DestinationITable As AxTable.ITable, ByVal sDestinationPUN As String, ByVal CurrentContainerLink As AltaLin.Datacontainer.ContainerLink)
        ' *** Perform attribute links by calling project-specific links

        'find the correspondending links in the contact link
        If Not CurrentContainerLink.PUNList.Contains(sSourcePUN) Then Exit Sub
        Dim sSourceAttributeName As String = CurrentContainerLink.PUNList.Item(sSourcePUN).IAttributeName
        Dim SourceIAttribute As AxTable.IAttribute
        Try
            ' The lookup throws when the name is unknown, which is why it is wrapped and treated
            ' as "no link".
            SourceIAttribute = SourceITable.GetAttributeAtName(sSourceAttributeName, 1)
        Catch ex As Exception
            Exit Sub
        End Try

        If Not CurrentContainerLink.PUNList.Contains(sDestinationPUN) Then Exit Sub
        Dim sDestinationAttributeName As String = CurrentContainerLink.PUNList.Item(sDestinationPUN).IAttributeName
        Dim DestinationIAttribute As AxTable.IAttribute
        Try
            DestinationIAttribute = DestinationITable.GetAttributeAtName(sDestinationAttributeName, 1)
        Catch ex As Exception
            Exit Sub
        End Try

        'finally start the linkage-procedure 
        CommandSelectDataInLinkedAttribute(SourceITable, SourceIAttribute, DestinationITable, DestinationIAttribute, Not g_Configuration.optLinkActionMark, Not g_Configuration.optLinkActionCombine)

    End Sub

#End Region
End Class
