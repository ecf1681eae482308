' Handles the main window's events and routes them to Command methods of the partial class: the
' project tree, the main toolbar, both pane toolbars and the menu items each dispatch on an item
' name or a node icon. The two table panes IZTop and IZBottom share a vertical split whose top
' height is tracked by a MinMaxManager kept in PanelInfoZoomTop.Tag. Load creates that manager,
' the title double-click handlers switch its Status, and SetPanelIZTopSize applies the Status
' after every change or resize. Most commands act on g_CurrentProject, finding a data container by
' the PUN of the selected tree node or by the text of a pane's title label. CommandProjectNew
' replaces g_CurrentProject, first deleting the files of any project with the same name and
' folder.
Imports System.IO

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form loads, before any size handling relies on the split state.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Controls are cleared before the toolbars are built and the command states are computed,
        ' so those steps see an empty form.
        Me.ClearAllControls()

        Me.InitIZToolbars(IZTop)
        Me.InitIZToolbars(IZBottom)

        Me.UpdateCommandToolbarAndMenu()

        'Check size of panel IZTop
        Dim oMMM As New MinMaxManager With _
            {.Status = Status.Standard, _
             .Minimum = Me.TitleIZTop.Height + Me.SplitterInfoZoom.Height, _
             .Maximum = Me.PanelInfoZoom.Height - (Me.TitleIZBottom.Height + Me.SplitterInfoZoom.Height), _
             .Value = PanelInfoZoomTop.Height}
        ' Storing the manager in Tag is what turns on SetPanelIZTopSize, which returns early while
        ' Tag is Nothing. Example: title heights of 20, a splitter of 4 and a PanelInfoZoom of 400
        ' give Minimum 24 and Maximum 400 - (20 + 4) = 376, with Value set to the current top
        ' height.
        Me.PanelInfoZoomTop.Tag = oMMM

        ' Starts the form in the not-minimized state, so the first resize does not rebuild the
        ' pane toolbars.
        Me.m_bWasMinimized = False
    End Sub

    ''' <summary>
    ''' Keeps both split panels inside their containers when the window is resized, and rebuilds the
    ''' pane toolbars after a restore from minimized.
    ''' </summary>
    Private Sub FormMain_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' While minimized, the panel heights are left alone and only the flag is set; the size fix
        ' and the toolbar rebuild wait for the next non-minimized size change.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.m_bWasMinimized = True
            Return
        End If

        ' Caps the upper project panel so the properties title and the splitter below it stay
        ' visible.
        If Me.PanelProjectTop.Height > (Me.PanelProject.Height - (Me.TitleProperties.Height + Me.SplitterProject.Height)) Then
            Me.PanelProjectTop.Height = Me.PanelProject.Height - (Me.TitleProperties.Height + Me.SplitterProject.Height)
        End If
        ' Same cap for the table split. Example: if PanelInfoZoom shrinks to 300 while the top
        ' panel is 350, the top panel becomes 300 - (20 + 4) = 276.
        If Me.PanelInfoZoomTop.Height > (Me.PanelInfoZoom.Height - (Me.TitleIZBottom.Height + Me.SplitterInfoZoom.Height)) Then
            Me.PanelInfoZoomTop.Height = Me.PanelInfoZoom.Height - (Me.TitleIZBottom.Height + Me.SplitterInfoZoom.Height)
        End If

        ' Refreshes Minimum and Maximum for the new size and re-applies a minimized or maximized
        ' state, or records the clamped height as Value in the standard state.
        Me.SetPanelIZTopSize()

        ' The first size change after a minimize resets the flag and builds the toolbars of both
        ' panes again.
        If Me.m_bWasMinimized Then
            Me.m_bWasMinimized = False
            Me.InitIZToolbars(IZTop)
            Me.InitIZToolbars(IZBottom)
        End If
    End Sub

    Private Sub FormMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Gives the user the chance to save the current project before the window closes; the
        ' close itself is not cancelled here.
        Me.CheckSaveFirst()
    End Sub

    ''' <summary>
    ''' Double-clicking the top title toggles the top pane between its standard height and the
    ''' maximized height.
    ''' </summary>
    Private Sub TitleIZTop_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TitleIZTop.DoubleClick
        Dim oCurrentMMM As MinMaxManager
        oCurrentMMM = CType(PanelInfoZoomTop.Tag, MinMaxManager)

        Select Case oCurrentMMM.Status
            Case Status.Standard
                ' The standard height is saved into Value before the state changes, so a later
                ' double-click can restore it.
                oCurrentMMM.Value = Me.PanelInfoZoomTop.Height
                oCurrentMMM.Status = Status.Maximized
            ' From either minimized or maximized, this returns to the standard state and the saved
            ' height, so a double-click here after the bottom title minimized the pane restores it
            ' rather than maximizing.
            Case Status.Minimized, _
                 Status.Maximized
                oCurrentMMM.Status = Status.Standard
                Me.PanelInfoZoomTop.Height = oCurrentMMM.Value
        End Select

        ' Applies the new state: in Maximized the top height becomes Maximum, which leaves only
        ' the bottom title and splitter below it.
        Me.SetPanelIZTopSize()
    End Sub

    ''' <summary>
    ''' Mirror of the top-title handler; it uses the same manager on PanelInfoZoomTop, but its
    ''' standard-state branch shrinks the top pane to Minimum so the bottom pane gets the space.
    ''' </summary>
    Private Sub TitleIZBottom_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TitleIZBottom.DoubleClick
        Dim oCurrentMMM As MinMaxManager
        oCurrentMMM = CType(PanelInfoZoomTop.Tag, MinMaxManager)

        Select Case oCurrentMMM.Status
            Case Status.Standard
                oCurrentMMM.Value = Me.PanelInfoZoomTop.Height
                oCurrentMMM.Status = Status.Minimized
            Case Status.Minimized, _
                 Status.Maximized
                oCurrentMMM.Status = Status.Standard
                Me.PanelInfoZoomTop.Height = oCurrentMMM.Value
        End Select

        Me.SetPanelIZTopSize()
    End Sub

    ''' <summary>
    ''' Recomputes the limits of the top pane from the current control heights and applies the
    ''' stored Status; every resize and every double-click toggle ends here.
    ''' </summary>
    Private Sub SetPanelIZTopSize()
        Dim oCurrentMMM As MinMaxManager = CType(PanelInfoZoomTop.Tag, MinMaxManager)
        ' Nothing is done until FormMain_Load has stored the manager in Tag.
        If oCurrentMMM Is Nothing Then Return

        oCurrentMMM.Minimum = Me.TitleIZTop.Height + Me.SplitterInfoZoom.Height
        oCurrentMMM.Maximum = Me.PanelInfoZoom.Height - (Me.TitleIZBottom.Height + Me.SplitterInfoZoom.Height)

        Select Case oCurrentMMM.Status
            ' In the standard state the user's current height is kept and remembered as Value,
            ' which is the height restored when leaving a minimized or maximized state.
            Case Status.Standard
                oCurrentMMM.Value = Me.PanelInfoZoomTop.Height
            Case Status.Minimized
                ' Minimum leaves room only for the top title and the splitter.
                Me.PanelInfoZoomTop.Height = oCurrentMMM.Minimum
            Case Status.Maximized
                oCurrentMMM.Maximum = Me.PanelInfoZoom.Height - (Me.TitleIZBottom.Height + Me.SplitterInfoZoom.Height)
                Me.PanelInfoZoomTop.Height = oCurrentMMM.Maximum
        End Select
    End Sub

    ''' <summary>
    ''' Asks the global g_Job to cancel the work in progress.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        g_Job.Cancel()
    End Sub

    ''' <summary>
    ''' While the cancel button is shown, the form uses a wait cursor everywhere except over the
    ''' button itself, which gets the normal pointer so it reads as clickable.
    ''' </summary>
    Private Sub cmdCancel_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.MouseHover
        If Me.cmdCancel.Visible Then
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Leaving the button brings the wait cursor back, but only while the button is still visible.
    ''' </summary>
    Private Sub cmdCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.MouseLeave
        If Me.cmdCancel.Visible Then
            Me.Cursor = Cursors.WaitCursor
        End If
    End Sub

    ''' <summary>
    ''' A right-click selects the node under the pointer, so context menu commands that act on
    ''' GetSelectedPUN act on the clicked node. A click on empty space leaves the selection
    ''' unchanged.
    ''' </summary>
    Private Sub tvProject_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvProject.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim p As Point = New Point(e.X, e.Y)
            Dim n As TreeNode = tvProject.GetNodeAt(p)
            If n Is Nothing Then Exit Sub
            tvProject.SelectedNode = n
        End If
    End Sub

    Private Sub tvProject_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvProject.AfterSelect
        ' e.Node.Index is the node's position among its siblings, not in the whole tree.
        plStatus.Text = "PUN: " & GetSelectedPUN() & " Index:" & e.Node.Index
        ' The enabled commands depend on the kind of node selected, so they are refreshed on each
        ' selection change.
        Me.UpdateCommandToolbarAndMenu()
    End Sub

    Private Sub tvProject_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvProject.DoubleClick
        If tvProject.SelectedNode Is Nothing Then Exit Sub

        ' The node's ImageIndex, cast to IconTreeView, identifies what kind of node was
        ' double-clicked.
        Select Case CType(tvProject.SelectedNode.ImageIndex, IconTreeView)
            ' Project
            Case IconTreeView.ProjectNew
                Me.MenuItemNewProject_Click(sender, e)
            Case IconTreeView.ProjectAddData
                CommandAddData()
            Case IconTreeView.Project
                ' Do nothing
            Case IconTreeView.ACT7, _
                 IconTreeView.ACT7_Contact, _
                 IconTreeView.ACT7_Company, _
                 IconTreeView.ACT7_Group, _
                 IconTreeView.ACT7_OpportunityAll
                ' Do nothing
            Case Else
                ' Any other node is taken to be a data container: it is loaded into the pane named
                ' by its DefaultInfoZoomTable. A value other than Top or Bottom does nothing.
                Select Case g_CurrentProject.DataContainer(GetSelectedPUN()).DefaultInfoZoomTable
                    Case Datacontainer.InfoZoomTables.Top
                        CommandDataLoadInIZ(GetSelectedPUN(), IZTop, TitleIZTop, InfoIZTop, ToolStripIZBottom)
                    Case Datacontainer.InfoZoomTables.Bottom
                        CommandDataLoadInIZ(GetSelectedPUN(), IZBottom, TitleIZBottom, InfoIZBottom, ToolStripIZBottom)
                End Select
        End Select
    End Sub

    Private Sub ToolStripMain_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripMain.ItemClicked
        ' Dispatches on the clicked item's Name; names that match no case are ignored.
        Select Case e.ClickedItem.Name
            Case AltaLinCommandName.NewProject
                Me.CommandProjectNew()
            Case AltaLinCommandName.OpenProject
                Me.CommandProjectOpen()
            Case AltaLinCommandName.SaveProject
                Me.CommandProjectSave()
            Case AltaLinCommandName.AddDataContainer
                Me.CommandAddData()
            Case AltaLinCommandName.RemoveDataContainer
                Me.CommandRemoveData()
            Case AltaLinCommandName.AddAttributeLink
                Me.CommandDataAddLink()
            Case AltaLinCommandName.RemoveAttributeLink
                Me.CommandDataRemoveLink()
            Case AltaLinCommandName.SetLinkActionToMarkOnly
                ' ItemClicked is raised before a ToolStripButton's own click handling, so the
                ' inverse of Checked read here is the state a button with CheckOnClick is about to
                ' show.
                Dim tb As ToolStripButton = CType(e.ClickedItem, ToolStripButton)
                ModMain.g_Configuration.optLinkActionMark = Not tb.Checked
            Case AltaLinCommandName.SetLinkActionToCombine
                Dim tb As ToolStripButton = CType(e.ClickedItem, ToolStripButton)
                ModMain.g_Configuration.optLinkActionCombine = Not tb.Checked
        End Select
    End Sub

    ''' <summary>
    ''' One handler serves both pane toolbars; the sender decides which table, title label and info
    ''' label the command uses.
    ''' </summary>
    Private Sub ToolStripIZTopAndBottom_ItemClicked(ByVal sender As Object, _
                                                    ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) _
                                                    Handles ToolStripIZTop.ItemClicked, _
                                                            ToolStripIZBottom.ItemClicked
        Dim oCurrentAxAxTable As AxAxTable.AxCtrl = Nothing
        Dim sCurrentDatacontainerPUN As String
        Dim oCurrentImage As System.Drawing.Image
        Dim lblCurrentName As Label = Nothing
        Dim lblCurrentInfo As Label = Nothing

        If sender Is ToolStripIZTop Then
            oCurrentAxAxTable = Me.IZTop
            lblCurrentName = Me.TitleIZTop
            lblCurrentInfo = Me.InfoIZTop
        End If
        If sender Is ToolStripIZBottom Then
            oCurrentAxAxTable = Me.IZBottom
            lblCurrentName = Me.TitleIZBottom
            lblCurrentInfo = Me.InfoIZBottom
        End If
        ' A sender that is neither pane toolbar is ignored.
        If oCurrentAxAxTable Is Nothing Then Exit Sub

        ' The title label's text serves as the PUN key of the container loaded in that pane, and
        ' its image is passed on to the attribute selection.
        sCurrentDatacontainerPUN = lblCurrentName.Text
        oCurrentImage = lblCurrentName.Image
        Try
            ' The Select Case blocks below all test the same item name in turn, so a name is
            ' handled by whichever blocks list it. The try block covers all of them.
            Select Case e.ClickedItem.Name

                    ' Command: Print
                Case AltaLinCommandName.PrintTable
                    oCurrentAxAxTable.Table.PrintTable()
                Case AltaLinCommandName.EditPrintPreferences
                    oCurrentAxAxTable.Table.PageSetup()
                Case AltaLinCommandName.PrintPreview
                    oCurrentAxAxTable.Table.PrintPreview()

                Case AltaLinCommandName.ReloadDataContainer
                    Me.CommandDataReloadInIZ(sCurrentDatacontainerPUN, oCurrentAxAxTable)

                Case AltaLinCommandName.SelectAttributes
                    Me.CommandAttributesSelect(sCurrentDatacontainerPUN, oCurrentImage)
                Case AltaLinCommandName.ExportToExcel
                    Me.CommandExcelExport(sCurrentDatacontainerPUN, oCurrentAxAxTable)
                Case AltaLinCommandName.CreateDateAttributes
                    Me.CommandCreateDateAttributes(oCurrentAxAxTable)
                Case AltaLinCommandName.SelectAttributesWith
                    CommandSelectAttributesWith(oCurrentAxAxTable)
            End Select
            ' These commands cast the pane's container to a specific Datacontainer.ACT7 type; if
            ' the container is of another type, the cast throws and the Catch below reports it.
            Select Case e.ClickedItem.Name

                    ' ACT Command: Create list
                Case Datacontainer.ACT7.ResACTCmdName.CreateContactList
                    ' The wait cursor is set by hand around the long lookup. If the lookup throws,
                    ' the Catch resets the cursor.
                    Me.Cursor = Cursors.WaitCursor
                    CType(g_CurrentProject.DataContainer(sCurrentDatacontainerPUN), Datacontainer.ACT7.ContainerBase).CreateACTLookup(oCurrentAxAxTable)
                    Me.Cursor = Cursors.Default
                Case Datacontainer.ACT7.ResACTCmdName.CreateCompanyList
                    Me.Cursor = Cursors.WaitCursor
                    CType(g_CurrentProject.DataContainer(sCurrentDatacontainerPUN), Datacontainer.ACT7.ContainerBase).CreateACTLookup(oCurrentAxAxTable)
                    Me.Cursor = Cursors.Default
                Case Datacontainer.ACT7.ResACTCmdName.CreateGrouplist
                    Me.Cursor = Cursors.WaitCursor
                    CType(g_CurrentProject.DataContainer(sCurrentDatacontainerPUN), Datacontainer.ACT7.ContainerBase).CreateACTLookup(oCurrentAxAxTable)
                    Me.Cursor = Cursors.Default
                Case Datacontainer.ACT7.ResACTCmdName.CreateOpportunityList
                    Me.Cursor = Cursors.WaitCursor
                    CType(g_CurrentProject.DataContainer(sCurrentDatacontainerPUN), Datacontainer.ACT7.ContainerBase).CreateACTLookup(oCurrentAxAxTable)
                    Me.Cursor = Cursors.Default

                    ' ACT Command: Delete histories
                Case Datacontainer.ACT7.ResACTCmdName.DeleteContactHistories, _
                     Datacontainer.ACT7.ResACTCmdName.DeleteCompanyHistories, _
                     Datacontainer.ACT7.ResACTCmdName.DeleteGroupHistories, _
                     Datacontainer.ACT7.ResACTCmdName.DeleteOpportunityHistories
                    Me.Cursor = Cursors.WaitCursor
                    ' A reload is offered only when DeleteHistories returns True. The message
                    ' shows the PUN of the container.
                    If CType(g_CurrentProject.DataContainer(sCurrentDatacontainerPUN), Datacontainer.ACT7.ContainerHistory).DeleteHistories(oCurrentAxAxTable) Then
                        If MsgBox(String.Format(ResAltaLin.MessageShouldReloadData, g_CurrentProject.DataContainer(sCurrentDatacontainerPUN).PUN), _
                                 MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = _
                             MsgBoxResult.Yes Then
                            Me.CommandDataReloadInIZ(sCurrentDatacontainerPUN, oCurrentAxAxTable)
                        End If
                    End If
                    Me.Cursor = Cursors.Default

                    ' ACT Command: Import
                Case Datacontainer.ACT7.ResACTCmdName.ImportContact
                    ' Each import passes the image that matches the command, so the shared
                    ' CommandImportACTData gets both the pane and the icon for the data it
                    ' imports.
                    Me.CommandImportACTData(sCurrentDatacontainerPUN, oCurrentAxAxTable, Datacontainer.ACT7.ResACTCmdImage.ImportContact)
                Case Datacontainer.ACT7.ResACTCmdName.ImportCompany
                    Me.CommandImportACTData(sCurrentDatacontainerPUN, oCurrentAxAxTable, Datacontainer.ACT7.ResACTCmdImage.ImportCompany)
                Case Datacontainer.ACT7.ResACTCmdName.ImportGroup
                    Me.CommandImportACTData(sCurrentDatacontainerPUN, oCurrentAxAxTable, Datacontainer.ACT7.ResACTCmdImage.ImportGroup)
                Case Datacontainer.ACT7.ResACTCmdName.ImportOpportunity
                    Me.CommandImportACTData(sCurrentDatacontainerPUN, oCurrentAxAxTable, Datacontainer.ACT7.ResACTCmdImage.ImportOpportunity)
                Case Datacontainer.ACT7.ResACTCmdName.ImportContactActivity
                    Me.CommandImportACTData(sCurrentDatacontainerPUN, oCurrentAxAxTable, Datacontainer.ACT7.ResACTCmdImage.ImportContactActivities)
                Case Datacontainer.ACT7.ResACTCmdName.ImportContactHistory
                    Me.CommandImportACTData(sCurrentDatacontainerPUN, oCurrentAxAxTable, Datacontainer.ACT7.ResACTCmdImage.ImportContactHistories)

                    ' ACT Command: Unique attribute group
                Case Datacontainer.ACT7.ResACTCmdName.CreateUniqueAttributeGroup
                    CType(g_CurrentProject.DataContainer(sCurrentDatacontainerPUN), Datacontainer.ACT7.ContainerBase).CreateUniqueAttributeGroup(oCurrentAxAxTable)

                Case Datacontainer.ACT7.ResACTCmdName.EditAccessors
                    ' As with deletions, a reload prompt follows only when EditAccessors returns
                    ' True.
                    If CType(g_CurrentProject.DataContainer(sCurrentDatacontainerPUN), Datacontainer.ACT7.ContainerBase).EditAccessors(oCurrentAxAxTable) Then
                        If MsgBox(String.Format(ResAltaLin.MessageShouldReloadData, g_CurrentProject.DataContainer(sCurrentDatacontainerPUN).PUN), _
                             MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = _
                         MsgBoxResult.Yes Then
                            Me.CommandDataReloadInIZ(sCurrentDatacontainerPUN, oCurrentAxAxTable)
                        End If
                    End If

                Case Datacontainer.ACT7.ResACTCmdName.DeleteContactActivities
                    Me.Cursor = Cursors.WaitCursor
                    If CType(g_CurrentProject.DataContainer(sCurrentDatacontainerPUN), Datacontainer.ACT7.ContainerActivity).DeleteActivities(oCurrentAxAxTable) Then
                        If MsgBox(String.Format(ResAltaLin.MessageShouldReloadData, g_CurrentProject.DataContainer(sCurrentDatacontainerPUN).PUN), _
                                 MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = _
                             MsgBoxResult.Yes Then
                            Me.CommandDataReloadInIZ(sCurrentDatacontainerPUN, oCurrentAxAxTable)
                        End If
                    End If
                    Me.Cursor = Cursors.Default
            End Select

            Select Case e.ClickedItem.Name
                ' Link commands always use the top table as the source and the bottom table as the
                ' target, whichever pane's toolbar was clicked. The ContainerLink to apply is
                ' carried in the item's Tag.
                Case AltaLinCommandName.UseAttributeLinkDown01, _
                     AltaLinCommandName.UseAttributeLinkDown02, _
                     AltaLinCommandName.UseAttributeLinkDown03, _
                     AltaLinCommandName.UseAttributeLinkDown04, _
                     AltaLinCommandName.UseAttributeLinkDown05, _
                     AltaLinCommandName.UseAttributeLinkDown06, _
                     AltaLinCommandName.UseAttributeLinkDown07, _
                     AltaLinCommandName.UseAttributeLinkDown08, _
                     AltaLinCommandName.UseAttributeLinkDown09, _
                     AltaLinCommandName.UseAttributeLinkDown10
                    Me.CommandUseAttributeLink(Me.IZTop.Table, Me.TitleIZTop.Text, _
                                               Me.IZBottom.Table, Me.TitleIZBottom.Text, _
                                               CType(e.ClickedItem.Tag, Datacontainer.ContainerLink))
                Case AltaLinCommandName.UseAttributeLinkUp01, _
                     AltaLinCommandName.UseAttributeLinkUp02, _
                     AltaLinCommandName.UseAttributeLinkUp03, _
                     AltaLinCommandName.UseAttributeLinkUp04, _
                     AltaLinCommandName.UseAttributeLinkUp05, _
                     AltaLinCommandName.UseAttributeLinkUp06, _
                     AltaLinCommandName.UseAttributeLinkUp07, _
                     AltaLinCommandName.UseAttributeLinkUp08, _
                     AltaLinCommandName.UseAttributeLinkUp09, _
                     AltaLinCommandName.UseAttributeLinkUp10
                    ' The Up variants swap the roles, with the bottom table as the source and the
                    ' top table as the target.
                    Me.CommandUseAttributeLink(Me.IZBottom.Table, Me.TitleIZBottom.Text, _
                                               Me.IZTop.Table, Me.TitleIZTop.Text, _
                                               CType(e.ClickedItem.Tag, Datacontainer.ContainerLink))
            End Select

            Select Case e.ClickedItem.Name
                Case Datacontainer.AdressPLUS.ResAdressPLUSCmdName.LookupAddresses
                    Me.Cursor = Cursors.WaitCursor
                    ' The cast requires the pane's container to be a
                    ' Datacontainer.AdressPLUS.ContainerAddress; otherwise the Catch reports it.
                    CType(g_CurrentProject.DataContainer(sCurrentDatacontainerPUN), Datacontainer.AdressPLUS.ContainerAddress).CreateAPLookup(oCurrentAxAxTable)
                    Me.Cursor = Cursors.Default
            End Select
        Catch oEx As Exception
            ' Any failure in a command is shown in full in a message box instead of being
            ' rethrown. The cursor is reset because the command's own reset was skipped.
            MsgBox(oEx.ToString)
            Me.Cursor = Cursors.Default
        End Try
    End Sub


#Region "Event MenuItem.Click"

    ' General Methods
    Private Sub MenuItemNewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemNewProject.Click
        Me.CommandProjectNew()
    End Sub

    Private Sub MenuItemOpenProject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemOpenProject.Click
        Me.CommandProjectOpen()
    End Sub

    Private Sub MenuItemSaveProject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemSaveProject.Click
        Me.CommandProjectSave()
    End Sub

    Private Sub MenuItemSaveProjectCopyAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemSaveProjectCopyAs.Click
        Me.CommandSaveProjectCopyAs()
    End Sub

    Private Sub MenuItemExitProgramm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemExitProgramm.Click
        Me.Close()
    End Sub

    ' Datasource Methods 
    Private Sub MenuItemAddDataContainer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAddDataContainer.Click
        Me.CommandAddData()
    End Sub

    Private Sub MenuItemRemoveDataContainer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemRemoveDataContainer.Click
        Me.CommandRemoveData()
    End Sub

    Private Sub MenuItemSelectColorScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSelectColorScheme.Click
        ' Applies to the container selected in the project tree.
        Me.CommandSelectColorScheme(GetSelectedPUN)
    End Sub

    Private Sub MenuItemEditDataSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemEditDataSource.Click
        Me.CommandEditData()
    End Sub

    Private Sub MenuItemResetToolbars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemResetToolbars.Click
        ' Rebuilds both pane toolbars in the same way as Load and the restore from minimized.
        Me.InitIZToolbars(IZTop)
        Me.InitIZToolbars(IZBottom)
    End Sub

    Private Sub MenuItemShowInfoAboutAltaLinVersions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemShowInfoAboutAltaLinVersions.Click
        ' Hands the resource string to Process.Start, which opens it with the system's default
        ' handler.
        System.Diagnostics.Process.Start(ResAltaLin.URLAltaLinVarianten)
    End Sub

    ' Program Methods
    Private Sub MenuItemShowInfoAboutProgramm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemShowInfoAboutProgramm.Click
        Dim oFormInfo As New FormInfo
        ' A Yes result from the info dialog starts the license change.
        If oFormInfo.ShowDialog = DialogResult.Yes Then
            Me.CommandChangeLicense()
        End If
    End Sub

    ' ContextMenu Methods
    Private Sub CMenuItemMoveDataContainerUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenuItemMoveDataContainerUp.Click
        Me.CommandMoveUpDataContainer()
    End Sub

    Private Sub CMenuItemMoveDataContainerDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenuItemMoveDataContainerDown.Click
        Me.CommandMoveDownDataContainer()
    End Sub

    ' Load data in InfoZoom
    Private Sub MenuItemShowDataAtTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemShowDataAtTop.Click, CMenuItemShowDataContainerAtTop.Click
        ' Handles both the main menu item and the tree's context menu item, loading the selected
        ' container into the top pane.
        Me.CommandDataLoadInIZ(Me.GetSelectedPUN, Me.IZTop, Me.TitleIZTop, Me.InfoIZTop, ToolStripIZBottom)
    End Sub

    ''' <summary>
    ''' Handles both the main menu item and the context menu item, loading the selected container
    ''' into the bottom pane.
    ''' </summary>
    Private Sub MenuItemShowDataAtBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemShowDataAtBottom.Click, CMenuItemShowDatacontainerAtBottom.Click
        Me.CommandDataLoadInIZ(Me.GetSelectedPUN, Me.IZBottom, Me.TitleIZBottom, Me.InfoIZBottom, ToolStripIZBottom)
    End Sub

    ' Copy Methods
    Private Sub CMenuItemCopyPropertyValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMenuItemCopyPropertyValue.Click
        Dim oLVI As ListViewItem

        ' Joins the value column, SubItems(1), of every selected property row with CRLF. Example:
        ' two rows with values A and B give "A" & vbCrLf & "B". The length check keeps a newline
        ' from leading the text.
        Dim sText As String = String.Empty
        For Each oLVI In Me.lvProperties.SelectedItems
            If sText.Length = 0 Then
                sText &= oLVI.SubItems(1).Text
            Else
                sText &= vbCrLf & oLVI.SubItems(1).Text
            End If
        Next

        ' With no selection the text stays empty and the clipboard is left unchanged.
        If sText.Length > 0 Then Call ModMain.CopyTextToClipboard(sText)
    End Sub

#End Region


#Region "Commands"

    ''' <summary>
    ''' Creates a new empty project: asks to save the current one, gets a name and folder, clears
    ''' old files of the same name and folder after confirmation, then makes and saves the new
    ''' project.
    ''' </summary>
    Private Sub CommandProjectNew()
        Me.CheckSaveFirst()

        Dim oForm As New FormNewProject
        Dim sProjectName As String
        Dim sProjectFolder As String
        Dim oFI As System.IO.FileInfo
        Dim oDI As System.IO.DirectoryInfo

        With oForm
            .txbProjectName.Text = ResAltaLin.ProjectNameUnnamed
            .ShowDialog()

            ' Cancelling jumps to Exit_now, so the toolbar and menu are still refreshed and the
            ' current project stays in place.
            If .DialogResult = DialogResult.Cancel Then GoTo Exit_now

            sProjectName = .txbProjectName.Text
            sProjectFolder = .txbProjectFolder.Text
        End With

        ' Delete old files
        If System.IO.File.Exists(String.Format("{0}\{1}.{2}", sProjectFolder, sProjectName, ResAltaLin.FileExtensionProject)) Then
            ' Answering No keeps the existing files and the current project.
            If MsgBox(String.Format(ResAltaLin.MessageShouldOverwriteProject, sProjectName, sProjectFolder), _
                     MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = _
                 MsgBoxResult.No Then
                GoTo Exit_now
            End If
            Try
                oDI = New System.IO.DirectoryInfo(sProjectFolder)
                ' Delete 'proj'-file
                For Each oFI In oDI.GetFiles(String.Format("{0}.{1}", sProjectName, ResAltaLin.FileExtensionProject))
                    oFI.Delete()
                Next
                ' Delete all 'pme'-files
                For Each oFI In oDI.GetFiles(String.Format("{0}.*.{1}", sProjectName, ResAltaLin.FileExtensionMetaData))
                    oFI.Delete()
                Next
                ' Delete all 'pmd'-files
                For Each oFI In oDI.GetFiles(String.Format("{0}.*.{1}", sProjectName, ResAltaLin.FileExtensionTableData))
                    oFI.Delete()
                Next
            Catch oEx As Exception
                ' If any file cannot be deleted the new project is not created. Files deleted
                ' before the failure stay deleted.
                MsgBox(String.Format(ResAltaLin.MessageCantOverwriteProject, sProjectName, sProjectFolder) & vbNewLine & oEx.ToString)
                GoTo Exit_now
            End Try
        End If

        g_CurrentProject = Nothing
        g_CurrentProject = New AltaLinProject
        g_CurrentProject.Name = sProjectName
        g_CurrentProject.Folder = sProjectFolder
        ' The new project is shown in the tree and saved at once, so its project file exists on
        ' disk right after creation.
        g_CurrentProject.ShowInTreeView(Me.tvProject)
        g_CurrentProject.Save()

        ' Clears the form's controls of the old project's data once the new project is in place.
        Me.ClearAllControls()

' Both the success path and the early exits end here, so the enabled state of the commands always
' matches the project that is current afterwards.
Exit_now:
        Me.UpdateCommandToolbarAndMenu()
    End Sub

#End Region


End Class
