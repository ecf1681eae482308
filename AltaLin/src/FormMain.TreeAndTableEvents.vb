' Keeps the main form's toolbars, menus, context menu and property list in line with the current
' project, the selected tree node and the contents of the two tables. Each tree node's kind is
' read from its ImageIndex, cast to IconTreeView. The helper predicates use that kind to decide
' which context-menu items apply and whether a top-level container can move up or down. After a
' command runs in either table, its handler refreshes that table's info text, marks the project
' changed if the tables changed, and then calls UpdateCommandToolbarAndMenu. That routine calls
' UpdatePropertyListAndContextMenu before it sets any Enabled state.
Imports Act.Framework.ContactManagement
Imports AxAxTable
Imports AxTable
Imports APModuleManagerModuleLib
Imports APDatabaseManagerModuleLib
Imports APSecurityManagerModuleLib
Imports AxInterop.ActiveQueryBuilderXControls
Imports Act.Shared.Collections

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form


#Region "private methods"

    ''' <summary>
    ''' Refreshes the property list and context menu first, then sets each toolbar and menu item
    ''' from the current project and from what the two tables show. Toolbar items are matched by
    ''' Name against AltaLinCommandName, so an item whose Name matches no case keeps its current
    ''' Enabled state.
    ''' </summary>
    Private Sub UpdateCommandToolbarAndMenu()

        ' The tree-driven parts are refreshed first, so the context menu and property list match
        ' the selected node even when there is no project and the routine exits early below.
        UpdatePropertyListAndContextMenu()

        'toolbar

        For Each ttci As ToolStripItem In ToolStripMain.Items
            Select Case ttci.Name
                Case AltaLinCommandName.OpenProject
                    ttci.Enabled = True
                Case AltaLinCommandName.NewProject
                    ttci.Enabled = True
                Case AltaLinCommandName.SaveProject
                    ' Save is enabled only when a project exists and reports unsaved changes; an
                    ' unchanged or absent project leaves it disabled.
                    ttci.Enabled = If(g_CurrentProject Is Nothing OrElse g_CurrentProject.IsChanged = False, False, True)
                Case AltaLinCommandName.AddDataContainer, AltaLinCommandName.RemoveDataContainer
                    ttci.Enabled = Not g_CurrentProject Is Nothing
                Case AltaLinCommandName.AddAttributeLink, _
                     AltaLinCommandName.RemoveAttributeLink, AltaLinCommandName.SetLinkActionToCombine, AltaLinCommandName.SetLinkActionToMarkOnly
                    ' The link commands need both tables to show a container, judged by non-empty
                    ' titles. If either title is empty, they are disabled.
                    ttci.Enabled = Not TitleIZTop.Text = String.Empty And Not TitleIZBottom.Text = String.Empty
            End Select
        Next

        For Each tsmItem As ToolStripItem In ToolStripIZTop.Items
            Select Case tsmItem.Name

                Case AltaLinCommandName.PrintTable, AltaLinCommandName.EditPrintPreferences, AltaLinCommandName.PrintPreview
                    ' Printing commands follow the record count. For example, a top table with 0
                    ' records disables print, print preferences and preview, and 1 or more enables
                    ' them.
                    tsmItem.Enabled = If(IZTop.Table.GetAllRecords.Count > 0, True, False)

                Case AltaLinCommandName.ReloadDataContainer
                    ' Reload needs a container loaded in the top table, which a non-empty title
                    ' indicates.
                    tsmItem.Enabled = Not TitleIZTop.Text = String.Empty

                Case AltaLinCommandName.SelectAttributes
                    ' Attribute selection depends on the number of attributes, not records, so an
                    ' empty table that still has attributes keeps it enabled.
                    tsmItem.Enabled = If(IZTop.Table.Attributes.Count > 0, True, False)

                Case AltaLinCommandName.ExportToExcel
                    tsmItem.Enabled = If(IZTop.Table.GetAllRecords.Count > 0, True, False)

                Case AltaLinCommandName.CreateDateAttributes
                    tsmItem.Enabled = If(IZTop.Table.GetAllRecords.Count > 0, True, False)
                Case AltaLinCommandName.SelectAttributesWith
                    tsmItem.Enabled = If(IZTop.Table.GetAllRecords.Count > 0, True, False)
            End Select

        Next

        ' Applies the same rules as for the top table to the bottom table's own toolbar and its
        ' own title.
        For Each tsmItem As ToolStripItem In ToolStripIZBottom.Items
            Select Case tsmItem.Name
                Case AltaLinCommandName.PrintTable, AltaLinCommandName.EditPrintPreferences, AltaLinCommandName.PrintPreview
                    tsmItem.Enabled = If(IZBottom.Table.GetAllRecords.Count > 0, True, False)
                Case AltaLinCommandName.ReloadDataContainer
                    tsmItem.Enabled = Not TitleIZBottom.Text = String.Empty

                Case AltaLinCommandName.SelectAttributes
                    tsmItem.Enabled = If(IZBottom.Table.Attributes.Count > 0, True, False)


                Case AltaLinCommandName.ExportToExcel
                    tsmItem.Enabled = If(IZBottom.Table.GetAllRecords.Count > 0, True, False)

                Case AltaLinCommandName.CreateDateAttributes
                    tsmItem.Enabled = If(IZBottom.Table.GetAllRecords.Count > 0, True, False)
                Case AltaLinCommandName.SelectAttributesWith
                    tsmItem.Enabled = If(IZBottom.Table.GetAllRecords.Count > 0, True, False)
            End Select
        Next

        'menu

        MenuItemSaveProject.Enabled = False
        ' All project-dependent menu items are switched off first, so the early exit below leaves
        ' each of them disabled when no project is open.
        MenuItemSaveProjectCopyAs.Enabled = False
        MenuItemAddDataContainer.Enabled = False
        MenuItemRemoveDataContainer.Enabled = False
        MenuItemData.Enabled = False

        If g_CurrentProject Is Nothing Then Exit Sub

        MenuItemSaveProjectCopyAs.Enabled = True
        MenuItemAddDataContainer.Enabled = True
        MenuItemRemoveDataContainer.Enabled = True

        ' The Data menu is enabled only when the selected node's identifier is a key in the
        ' project's container collection.
        If g_CurrentProject.DataContainer.Contains(GetSelectedPUN) Then
            ' dc opened der tree
            MenuItemData.Enabled = True
        End If

        If g_CurrentProject.IsChanged Then
            MenuItemSaveProject.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Enables the context-menu items from the selected node's kind, then fills the property list.
    ''' With no selection it does nothing. With no project it still sets the four context items but
    ''' leaves the property list unchanged.
    ''' </summary>
    Private Sub UpdatePropertyListAndContextMenu()
        Dim CurrentNode As TreeNode = tvProject.SelectedNode
        If CurrentNode Is Nothing Then Exit Sub

        Dim pun As String = GetSelectedPUN()

        ' Show-at-top and show-at-bottom apply only to nodes that IsDataContainerNode accepts.
        CMenuItemShowDataContainerAtTop.Enabled = IsDataContainerNode(CurrentNode)
        CMenuItemShowDatacontainerAtBottom.Enabled = IsDataContainerNode(CurrentNode)

        ' Move up or down needs a top-level container node that has a neighbouring container in
        ' that direction. Other node kinds get both items disabled.
        CMenuItemMoveDataContainerUp.Enabled = IsMainDataContainerNode(CurrentNode) And Not IsFirstMainDataContainerInTree(CurrentNode)
        CMenuItemMoveDataContainerDown.Enabled = IsMainDataContainerNode(CurrentNode) And Not IsLastMainDataContainerInTree(CurrentNode)
        If g_CurrentProject Is Nothing Then Exit Sub

        ' The node's icon index doubles as its kind, so the image chosen for a node decides which
        ' branch runs here.
        Select Case CType(CurrentNode.ImageIndex, IconTreeView)
            Case IconTreeView.Project
                ' The project node shows the project's own properties instead of a container's.
                DumpProjectProperties(Me.lvProperties)
            Case IconTreeView.ACT7, IconTreeView.AP_SQL
                lvProperties.Items.Clear()
            Case IconTreeView.ACT7_Contact, IconTreeView.ACT7_Company, IconTreeView.ACT7_Group, IconTreeView.ACT7_OpportunityAll
                lvProperties.Items.Clear()

            Case IconTreeView.ProjectAddData, IconTreeView.ProjectNew, IconTreeView.ACT7_Contact_Data, IconTreeView.ACT7_Contact_Note, IconTreeView.ACT7_Contact_Activity, _
                 IconTreeView.ACT7_Contact_Opportunity, IconTreeView.ACT7_Contact_Accessor, IconTreeView.ACT7_Company_Data, IconTreeView.ACT7_Company_Note, _
                 IconTreeView.ACT7_Company_Activity, IconTreeView.ACT7_Company_Opportunity, IconTreeView.ACT7_Company_Accessor, _
                 IconTreeView.ACT7_Group_Data, IconTreeView.ACT7_Group_Note, IconTreeView.ACT7_Group_Activity, IconTreeView.ACT7_Group_Opportunity, _
                 IconTreeView.ACT7_Group_Accessor, IconTreeView.ACT7_OpportunityAll_Data, IconTreeView.ACT7_OpportunityAll_Note, IconTreeView.ACT7_OpportunityAll_Activity, _
                 IconTreeView.ACT7_OpportunityAll_Accessor, IconTreeView.OLEDB
                ' A node of a listed kind shows properties only if its identifier is a key in the
                ' project's container collection; otherwise the list is cleared.
                If g_CurrentProject.DataContainer.Contains(pun) Then
                    DumpDataContainerProperties(lvProperties, g_CurrentProject.DataContainer(pun))

                    ' The container's default table picks which show-at context item is selected;
                    ' any other value selects neither.
                    Select Case g_CurrentProject.DataContainer(pun).DefaultInfoZoomTable
                        Case Datacontainer.InfoZoomTables.Top
                            CMenuItemShowDataContainerAtTop.Select()
                        Case Datacontainer.InfoZoomTables.Bottom
                            CMenuItemShowDatacontainerAtBottom.Select()
                    End Select
                Else
                    lvProperties.Items.Clear()
                End If

            Case Else
                ' Kinds not named above take the same lookup, so any node whose identifier matches
                ' a container key shows that container's properties.
                If g_CurrentProject.DataContainer.Contains(pun) Then
                    DumpDataContainerProperties(lvProperties, g_CurrentProject.DataContainer(pun))

                    Select Case g_CurrentProject.DataContainer(pun).DefaultInfoZoomTable
                        Case Datacontainer.InfoZoomTables.Top
                            CMenuItemShowDataContainerAtTop.Select()
                        Case Datacontainer.InfoZoomTables.Bottom
                            CMenuItemShowDatacontainerAtBottom.Select()
                    End Select
                Else
                    lvProperties.Items.Clear()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Only the ACT7, AP_SQL, OLEDB and RegExpText kinds count as top-level containers that can be
    ''' reordered.
    ''' </summary>
    Private Function IsMainDataContainerNode(ByVal CurrentNode As TreeNode) As Boolean
        Select Case CType(CurrentNode.ImageIndex, IconTreeView)
            Case IconTreeView.ACT7, IconTreeView.AP_SQL, IconTreeView.OLEDB, IconTreeView.RegExpText
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Accepts the ACT7 sub-node kinds (data, history, note, activity, opportunity, accessor), the
    ''' listed AP kinds, OLEDB and RegExpText. OLEDB and RegExpText are therefore both top-level and
    ''' data container nodes, while ACT7 and AP_SQL are only top-level.
    ''' </summary>
    Private Function IsDataContainerNode(ByVal CurrentNode As TreeNode) As Boolean
        Select Case CType(CurrentNode.ImageIndex, IconTreeView)

            Case IconTreeView.ACT7_Company_Data, IconTreeView.ACT7_Company_History, IconTreeView.ACT7_Company_Note, _
                 IconTreeView.ACT7_Company_Activity, IconTreeView.ACT7_Company_Opportunity, _
                 IconTreeView.ACT7_Company_Accessor
                Return True

            Case IconTreeView.ACT7_Contact_Data, IconTreeView.ACT7_Contact_History, IconTreeView.ACT7_Contact_Note, _
                 IconTreeView.ACT7_Contact_Activity, IconTreeView.ACT7_Contact_Opportunity, _
                 IconTreeView.ACT7_Contact_Accessor
                Return True

            Case IconTreeView.ACT7_Group_Data, IconTreeView.ACT7_Group_History, IconTreeView.ACT7_Group_Note, _
                 IconTreeView.ACT7_Group_Activity, IconTreeView.ACT7_Group_Opportunity, _
                 IconTreeView.ACT7_Group_Accessor
                Return True

            Case IconTreeView.ACT7_OpportunityAll_Data, IconTreeView.ACT7_OpportunityAll_History, IconTreeView.ACT7_OpportunityAll_Note, _
                 IconTreeView.ACT7_OpportunityAll_Activity, _
                 IconTreeView.ACT7_OpportunityAll_Accessor
                Return True


            Case IconTreeView.AP_Access, IconTreeView.AP_Address, IconTreeView.AP_Contact, _
                 IconTreeView.AP_Keyword, IconTreeView.AP_Additional
                Return True
            Case IconTreeView.OLEDB
                Return True
            Case IconTreeView.RegExpText
                Return True

            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Defined as having no previous container. A node that is not top-level also yields Nothing
    ''' and counts as first, but the move items still stay disabled because of the
    ''' IsMainDataContainerNode check.
    ''' </summary>
    Private Function IsFirstMainDataContainerInTree(ByVal CurrentNode As TreeNode) As Boolean

        Return GetPreviousMainDataContainerNode(CurrentNode) Is Nothing

    End Function

    Private Function IsLastMainDataContainerInTree(ByVal CurrentNode As TreeNode) As Boolean

        Return GetNextMainDataContainerNode(CurrentNode) Is Nothing

    End Function

    ''' <summary>
    ''' A node whose Index equals FirstNode.Index + 1 under the root, that is index 1, counts as
    ''' first, so the root's child at index 0 is never returned as a previous container.
    ''' </summary>
    Private Function GetPreviousMainDataContainerNode(ByVal CurrentNode As TreeNode) As TreeNode
        If IsMainDataContainerNode(CurrentNode) Then
            If Not CurrentNode.Index = tvProject.Nodes(0).FirstNode.Index + 1 Then
                Return CurrentNode.PrevNode
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' A node whose Index equals the root's LastNode.Index counts as last; any other top-level node
    ''' returns its next sibling.
    ''' </summary>
    Private Function GetNextMainDataContainerNode(ByVal CurrentNode As TreeNode) As TreeNode
        If IsMainDataContainerNode(CurrentNode) Then
            If Not CurrentNode.Index = tvProject.Nodes(0).LastNode.Index Then
                Return CurrentNode.NextNode
            End If
        End If
        Return Nothing
    End Function
#End Region

#Region "AltaLin events"

    ''' <summary>
    ''' The top table's title text is the key into the project's container collection, so the info
    ''' line is refreshed only when a container is shown there.
    ''' </summary>
    Private Sub IZTop_CommandExecuted(ByVal sender As System.Object, ByVal e As AxAxTable._ITableEvents_CommandExecutedEvent) Handles IZTop.CommandExecuted
        With Me

            If .TitleIZTop.Text <> String.Empty Then
                .InfoIZTop.Text = g_CurrentProject.DataContainer(.TitleIZTop.Text).GetInfoText(.IZTop)
            End If

            ' Table commands that alter the tables mark the whole project as changed, which later
            ' enables Save.
            If .IZTablesChanged Then
                g_CurrentProject.IsChanged = True
            End If

        End With
        ' Runs after the changed flag is set, so Save and the record-dependent commands reflect
        ' the command just executed.
        UpdateCommandToolbarAndMenu()
    End Sub

    ''' <summary>
    ''' Mirrors the top handler for the bottom table, using the bottom title as the container key.
    ''' </summary>
    Private Sub IZBottom_CommandExecuted(ByVal sender As System.Object, ByVal e As AxAxTable._ITableEvents_CommandExecutedEvent) Handles IZBottom.CommandExecuted
        With Me
            If .TitleIZBottom.Text <> String.Empty Then
                .InfoIZBottom.Text = g_CurrentProject.DataContainer(.TitleIZBottom.Text).GetInfoText(.IZBottom)
            End If

            If .IZTablesChanged Then
                g_CurrentProject.IsChanged = True
            End If

        End With
        UpdateCommandToolbarAndMenu()
    End Sub

#End Region

#Region "IZ-Events"

    ''' <summary>
    ''' Key releases move the top table's bars: Q and A move the navigation bar, W and S the
    ''' analysis bar, E and D the query bar, up and down respectively. The bottom table has no
    ''' shortcuts here.
    ''' </summary>
    Private Sub FormMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.Q
                Me.IZTop.Table.MoveNavigationBar(AxTable.ToolbarDirection.DirectionUp)
            Case Keys.A
                Me.IZTop.Table.MoveNavigationBar(AxTable.ToolbarDirection.DirectionDown)

            Case Keys.W
                Me.IZTop.Table.MoveAnalysisBar(AxTable.ToolbarDirection.DirectionUp)
            Case Keys.S
                Me.IZTop.Table.MoveAnalysisBar(AxTable.ToolbarDirection.DirectionDown)

            Case Keys.E
                Me.IZTop.Table.MoveQueryBar(AxTable.ToolbarDirection.DirectionUp)
            Case Keys.D
                Me.IZTop.Table.MoveQueryBar(AxTable.ToolbarDirection.DirectionDown)
        End Select
    End Sub

#End Region

End Class
