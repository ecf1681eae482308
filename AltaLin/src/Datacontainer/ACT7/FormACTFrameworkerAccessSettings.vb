' Lets the user pick which users and teams get access by moving accessor objects between two
' source list boxes, one per tab, and a one-column list view of granted accessors. InitAccessLists
' fills the sources and prepares the list view, so it runs before the dialog is used. The add and
' remove handlers, reached by buttons or double-clicks, move the selected accessor and select a
' neighbouring item. ValidateButtons then restores a selection and enables the buttons. A list
' view item's image index records whether it is a user or a team, and that index decides which
' list it goes back to.
Imports Act.Framework
Imports Act.Framework.MutableEntities
Namespace Datacontainer.ACT7
Public Class FormACTFrameworkerAccessSettings

    Public Sub New(ByVal oACTFrameworker As ACTFrameworker)
        InitializeComponent()
        Me.Icon = ResAltaLin.IconAltaLin
    End Sub

    ''' <summary>
    ''' Sorts each accessor into the user or team list by its AccessorType; accessors of any other
    ''' type are dropped.
    ''' </summary>
    Friend Sub InitAccessLists(ByVal oACTFwk As ActFramework, ByVal aAccessor() As Accessor)
        Dim oAccessor As Accessor
        ListBoxUser.Items.Clear()
        ListBoxTeam.Items.Clear()
        For Each oAccessor In aAccessor
            Select Case oAccessor.AccessorType
                Case AccessorType.Team
                    ' The admin team and the all-users team are matched by reference and kept out
                    ' of the choices, as is the admin user below.
                    If (Not (oAccessor Is oACTFwk.Contacts.GetAccessorAdminTeam) _
                    And Not (oAccessor Is oACTFwk.Contacts.GetAccessorAllUsersTeam)) Then
                        ListBoxTeam.Items.Add(oAccessor)
                    End If
                Case AccessorType.User
                    If Not (oAccessor Is oACTFwk.Contacts.GetAccessorAdminUser) Then
                        ListBoxUser.Items.Add(oAccessor)
                    End If
            End Select
        Next
        ' Clear also removes the columns, so the single Name column is re-added at full client
        ' width.
        ListViewAccessor.Clear()
        ListViewAccessor.MultiSelect = False
        ListViewAccessor.Columns.Add("Name").Width = ListViewAccessor.ClientSize.Width
        ListViewAccessor.FullRowSelect = True
        ListViewAccessor.AllowColumnReorder = False
        ListViewAccessor.HideSelection = False
        Me.ValidateButtons()
    End Sub

    Private Sub FormACTFrameworkerAccessSettings_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' The guard covers resizes that happen before InitAccessLists has created the column.
        If ListViewAccessor.Columns.Count > 0 Then ListViewAccessor.Columns(0).Width = ListViewAccessor.ClientSize.Width
    End Sub

    Private Sub FormACTFrameworkerAccessSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' Unless the result is Cancel, the dialog closes only for public access, or for custom
        ' access with at least one granted accessor; otherwise the close is cancelled and the
        ' dialog stays open.
        If (ListViewAccessor.Items.Count > 0 And RadioButtonSetCustomAccess.Checked) _
        Or RadioButtonSetPublicAccess.Checked Then e.Cancel = False _
        Else e.Cancel = True
        If e.Cancel Then Exit Sub
    End Sub

    Private Sub ButtonAddAccess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAddAccess.Click
        Dim iIndex As Integer
        ' The selected tab's ImageIndex is matched against the accessor type to decide which list
        ' box is the source.
        Select Case TabControlSource.SelectedTab.ImageIndex
            Case ACTFrameworker.AccessorType.User
                ' The Accessor object is kept in Tag so removal can hand the same object back, and
                ' the image index records its type.
                ListViewAccessor.Items.Add(ListBoxUser.SelectedItem.ToString, CInt(ACTFrameworker.AccessorType.User)).Tag = ListBoxUser.SelectedItem
                iIndex = ListBoxUser.SelectedIndex
                ' Selection moves before removal: with three items and index 0 selected, index 1
                ' is selected and index 0 removed, so the former second item stays selected at
                ' index 0; with index 2 selected, index 1 is selected first.
                If iIndex > 0 Then ListBoxUser.SelectedIndex = iIndex - 1 Else If ListBoxUser.Items.Count > 1 Then ListBoxUser.SelectedIndex = 1
                ListBoxUser.Items.RemoveAt(iIndex)
            Case ACTFrameworker.AccessorType.Team
                ListViewAccessor.Items.Add(ListBoxTeam.SelectedItem.ToString, CInt(ACTFrameworker.AccessorType.Team)).Tag = ListBoxTeam.SelectedItem
                iIndex = ListBoxTeam.SelectedIndex
                If iIndex > 0 Then ListBoxTeam.SelectedIndex = iIndex - 1 Else If ListBoxTeam.Items.Count > 1 Then ListBoxTeam.SelectedIndex = 1
                ListBoxTeam.Items.RemoveAt(iIndex)
        End Select
        Me.ValidateButtons()
    End Sub

    Private Sub ButtonRemoveAccess_Click(ByVal sender As Object, _
                                         ByVal e As System.EventArgs) Handles ButtonRemoveAccess.Click
        Dim iIndex As Integer
        If ListViewAccessor.SelectedItems.Count = 0 Then Exit Sub
        Select Case ListViewAccessor.SelectedItems(0).ImageIndex
            Case ACTFrameworker.AccessorType.User
                ' The returned accessor is appended at the end of its list, not at its former
                ' position.
                ListBoxUser.Items.Add(ListViewAccessor.SelectedItems(0).Tag)
            Case ACTFrameworker.AccessorType.Team
                ListBoxTeam.Items.Add(ListViewAccessor.SelectedItems(0).Tag)
        End Select
        iIndex = ListViewAccessor.SelectedItems(0).Index
        If iIndex > 0 Then ListViewAccessor.Items(iIndex - 1).Selected = True Else If ListViewAccessor.Items.Count > 1 Then ListViewAccessor.Items(1).Selected = True
        ListViewAccessor.Items.RemoveAt(iIndex)
        Me.ValidateButtons()
    End Sub

    Private Sub TabControlSource_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControlSource.SelectedIndexChanged
        Me.ValidateButtons()
    End Sub

    Private Sub ListBoxUser_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxUser.DoubleClick
        ' Double-click adds only when an item is selected, because the add handler reads
        ' SelectedItem.
        If ListBoxUser.SelectedItem Is Nothing Then Exit Sub _
        Else ButtonAddAccess.PerformClick()
    End Sub

    Private Sub ListBoxTeam_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxTeam.DoubleClick
        If ListBoxTeam.SelectedItem Is Nothing Then Exit Sub _
        Else ButtonAddAccess.PerformClick()
    End Sub

    Private Sub ListViewAccessor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewAccessor.DoubleClick
        If ListViewAccessor.SelectedItems.Count = 0 Then Exit Sub _
        Else ButtonRemoveAccess.PerformClick()
    End Sub


    Private Sub RadioButtonSetPublicAccess_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonSetPublicAccess.CheckedChanged
        ' Public access disables the whole selection area and the tabs.
        TableLayoutPanelMain.Enabled = Not RadioButtonSetPublicAccess.Checked
        TabControlSource.Enabled = Not RadioButtonSetPublicAccess.Checked
        Me.ValidateButtons()
    End Sub

    ''' <summary>
    ''' Keeps a selection in the active source list and in the list view whenever they hold items,
    ''' so the add and remove handlers find a selected item, then enables each button from the item
    ''' counts.
    ''' </summary>
    Private Sub ValidateButtons()
        Dim iItemsCount As Integer
        Select Case TabControlSource.SelectedTab.ImageIndex
            Case ACTFrameworker.AccessorType.User : iItemsCount = ListBoxUser.Items.Count
                If (ListBoxUser.SelectedIndex < 0) And (iItemsCount > 0) Then
                    ListBoxUser.SelectedIndex = 0
                End If
            Case ACTFrameworker.AccessorType.Team : iItemsCount = ListBoxTeam.Items.Count
                If (ListBoxTeam.SelectedIndex < 0) And (iItemsCount > 0) Then
                    ListBoxTeam.SelectedIndex = 0
                End If
        End Select
        ' If the tab's image index matches neither type, the count stays zero and Add is disabled.
        ButtonAddAccess.Enabled = iItemsCount > 0
        iItemsCount = ListViewAccessor.Items.Count
        If (ListViewAccessor.SelectedItems.Count = 0) And (iItemsCount > 0) Then
            ListViewAccessor.Items(0).Selected = True
        End If
        ButtonRemoveAccess.Enabled = iItemsCount > 0
        ButtonAccept.Enabled = _
            RadioButtonSetPublicAccess.Checked Or _
            (RadioButtonSetCustomAccess.Checked And _
            ListViewAccessor.Items.Count > 0)
    End Sub

End Class
End Namespace
