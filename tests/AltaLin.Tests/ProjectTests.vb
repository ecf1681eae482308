Imports System.Reflection
Imports AltaLin.Datacontainer

''' <summary>
''' Projects and RegExpText containers through FormMain's menus, toolbars, tree and dialogs, on a
''' small text file that each test writes (the example of the RegExpText notes).
''' </summary>
Public Class ProjectTests

    ''' <summary>
    ''' The named groups Name, Vorname and Alter become the columns, in that order. The whole line
    ''' must match, and Alter needs at least one digit: "Meier;Hans;42" gives Meier, Hans, 42, and
    ''' "Schulz;;5" gives an empty Vorname.
    ''' </summary>
    Private Const Pattern As String = "^(?<Name>[^;]*);(?<Vorname>[^;]*);(?<Alter>\d+)$"
    ''' <summary>
    ''' Three of the five lines match Pattern. The empty line and "bad line" do not, so each table
    ''' built from them has three rows.
    ''' </summary>
    Private Shared ReadOnly Lines As String() = {"Meier;Hans;42", "Mueller;Eva;37", "", "bad line", "Schulz;;5"}

    ''' <summary>Columns and rows of a table as text: "Name,Vorname,Alter" and "Meier;Hans;42".</summary>
    Private Shared Function Table(IZ As AxAxTable.AxCtrl) As String()
        ' The same attribute list is used for the header and for every row, so the names and
        ' values stay in the same order.
        Dim Attributes As List(Of AxTable.IAttributeBase) = DataAttributes(IZ.Table)
        ' The header is joined with commas and each row with semicolons, so matched rows read like
        ' the input lines.
        Dim Rows As New List(Of String) From {String.Join(",", Attributes.Select(Function(a) a.Name))}
        Dim Records = IZ.Table.GetAllRecords
        Records.Start()
        ' Start comes before the loop, then there is exactly one MoveNext per record,
        ' Records.Count times.
        For i As Integer = 1 To Records.Count
            Dim Record = Records.MoveNext
            ' An empty Vorname comes out as an empty field, as in "Schulz;;5".
            Rows.Add(String.Join(";", Attributes.Select(Function(a) CStr(Record.Value(a)))))
        Next
        Return Rows.ToArray
    End Function

    Private Shared Function Node(Main As MainWindow, PUN As String) As TreeNode
        ' Single throws unless exactly one container node has the text PUN. The node is also
        ' selected, because the menu commands in these tests act on the selected node.
        Dim Found = Main.Form.tvProject.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = PUN)
        Main.Form.tvProject.SelectedNode = Found
        Return Found
    End Function

    <Fact>
    Public Sub NewProjectShowsItInTheTree()
        Using Main As New MainWindow
            NewProject(Main, "Demo")
            With Main.Form.tvProject.Nodes(0)
                Assert.Equal("Demo", .Text)
                ' A new project's first child is the "add data" entry; containers follow it.
                Assert.Equal(ResAltaLin.ProjectAddData, .Nodes(0).Text)
            End With
            ' NewProject writes the project file at once, named after the project with the
            ' resource's extension.
            Assert.True(File.Exists(Path.Combine(Main.Folder, "Demo." & ResAltaLin.FileExtensionProject)))
        End Using
    End Sub

    <Fact>
    Public Sub TextContainerShowsAtTopAndBottom()
        Using Box As New MessageBoxes(DialogResult.Yes), Main As New MainWindow
            NewProject(Main, "Demo")
            ' The returned PUN is also the container's node text, which is how Node finds the
            ' node.
            Dim PUN As String = AddTextContainer(Main, "Kunden", Lines, Pattern)
            ' A header plus the three lines that match Pattern.
            Dim Expected As String() = {"Name,Vorname,Alter", "Meier;Hans;42", "Mueller;Eva;37", "Schulz;;5"}
            With Main.Form
                Assert.Equal(IconTreeView.RegExpText, CType(Node(Main, PUN).ImageIndex, IconTreeView))
                ' The properties name the file as the source.
                Assert.Equal(String.Format("Kunden.txt ({0})", Path.Combine(Main.Folder, "Kunden.txt")), .lvProperties.Items(0).SubItems(1).Text)
                ' New data are read from the file.
                .MenuItemShowDataAtTop.PerformClick()
                ' The top title takes the PUN of the container shown there.
                Assert.Equal(PUN, .TitleIZTop.Text)
                Assert.Equal(Expected, Table(.IZTop))

                ' The node is selected again before its context menu item is checked and clicked.
                Node(Main, PUN)
                Assert.True(.CMenuItemShowDatacontainerAtBottom.Enabled)
                .CMenuItemShowDatacontainerAtBottom.PerformClick()
                Assert.Equal(PUN, .TitleIZBottom.Text)
                ' Once the container is shown at the bottom, the top title is empty.
                Assert.Equal(String.Empty, .TitleIZTop.Text)
                Assert.Equal(Expected, Table(.IZBottom))

                ' A double-click shows it in the table it was shown in last, there after asking to read it again.
                Node(Main, PUN)
                ' The tree's protected OnDoubleClick is invoked by reflection to raise DoubleClick
                ' on the selected node.
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(.tvProject, {EventArgs.Empty})
                ' Exactly one message appears, the question to read the data again, and Box
                ' answers it with Yes.
                Assert.Equal({String.Format(ResAltaLin.MessageShouldReloadData, PUN)}, Box.Texts)
                Assert.Equal(PUN, .TitleIZBottom.Text)
                Assert.Equal(Expected, Table(.IZBottom))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub AttributesAreSelectedAndDataReloaded()
        ' Box has no answers here; the last assert checks that no message appeared.
        Using Box As New MessageBoxes, Main As New MainWindow
            NewProject(Main, "Demo")
            Dim PUN As String = AddTextContainer(Main, "Kunden", Lines, Pattern)
            Node(Main, PUN)
            With Main.Form
                .MenuItemShowDataAtTop.PerformClick()

                MainWindow.WhenOpens(Of FormAttributes)(Sub(f)
                                                            ' Unchecking Vorname leaves Name and Alter as the
                                                            ' shown attributes.
                                                            f.lvAttributes.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Vorname").Checked = False
                                                            f.cmdOK.PerformClick()
                                                        End Sub)
                Click(.ToolStripIZTop, AltaLinCommandName.SelectAttributes)
                Assert.Equal({"Name,Alter", "Meier;42", "Mueller;37", "Schulz;5"}, Table(.IZTop))

                ' The file gains a line, and a lookup table (it comes with the container's meta file) names the ages.
                File.AppendAllLines(Path.Combine(Main.Folder, "Kunden.txt"), {"Otto;Max;37"})
                ' The lookup keys are the ages the file holds: 42, 37 and 5.
                With g_CurrentProject.DataContainer(PUN).SelectedAttributes.Item("Alter", True).ValueLookupTable
                    .Add(42, "old")
                    .Add(37, "middle")
                    .Add(5, "young")
                End With
                Click(.ToolStripIZTop, AltaLinCommandName.ReloadDataContainer)
                ' The reload reads the file again, so Otto appears as the fourth row, and each age
                ' shows its lookup text; 37 maps to "middle" twice.
                Assert.Equal({"Name,Alter", "Meier;old", "Mueller;middle", "Schulz;young", "Otto;middle"}, Table(.IZTop))
                ' Neither selecting the attributes nor reloading asked anything.
                Assert.Empty(Box.Texts)
            End With
        End Using
    End Sub

    ''' <summary>Kunden at the top, Alter at the bottom, a link between their names and a colour scheme for Kunden; then saved.</summary>
    Private Shared Sub TwoTables(Main As MainWindow, Name As String)
        NewProject(Main, Name)
        Dim Kunden As String = AddTextContainer(Main, "Kunden", Lines, Pattern)
        ' This pattern skips the middle field, so the Alter container has only the columns Name
        ' and Alter.
        Dim Alter As String = AddTextContainer(Main, "Alter", Lines, "^(?<Name>[^;]*);[^;]*;(?<Alter>\d+)$")
        With Main.Form
            Node(Main, Kunden)
            .MenuItemShowDataAtTop.PerformClick()
            Node(Main, Alter)
            .CMenuItemShowDatacontainerAtBottom.PerformClick()

            ' Arranged before the AddAttributeLink click. The link joins the top table's Name with
            ' the bottom table while both are shown.
            MainWindow.WhenOpens(Of FormAddContainerLink)(Sub(f)
                                                              f.cbxTopAttribute.SelectedItem = "Name"
                                                              f.txbDescription.Text = "Same name"
                                                              f.cmdAdd.PerformClick()
                                                          End Sub)
            Click(.ToolStripMain, AltaLinCommandName.AddAttributeLink)

            ' Kunden is selected again so that the colour scheme goes to it; it is shown at the
            ' top, so the top title takes the colour.
            Node(Main, Kunden)
            MainWindow.WhenOpens(Of FormSelectColorScheme)(Sub(f)
                                                               f.lvColorSchemes.Items.Cast(Of ListViewItem).Single(Function(i) CType(i.Tag, ColorSchemeTypes) = ColorSchemeTypes.Rose).Checked = True
                                                               f.cmdOK.PerformClick()
                                                           End Sub)
            .MenuItemSelectColorScheme.PerformClick()
            Assert.Equal(g_Configuration.ColorSchemes(ColorSchemeTypes.Rose).Dark.SystemColor, .TitleIZTop.BackColor)

            Click(.ToolStripMain, AltaLinCommandName.SaveProject)
            ' After saving, IsChanged is False.
            Assert.False(g_CurrentProject.IsChanged)
        End With
    End Sub

    ''' <summary>What TwoTables made, as it comes back: containers, link, colour scheme and the saved table.</summary>
    Private Shared Sub AssertTwoTables(Main As MainWindow, Name As String)
        ' The node text is built with the same resource mask the tree uses.
        Dim Kunden As String = String.Format(RegExpText.ResRegExpText.NodeTextMaskRegExpText, "Kunden")
        Assert.Equal(Name, g_CurrentProject.Name)
        ' The tree keeps the order in which the containers were added: the add-data entry, Kunden,
        ' then Alter.
        Assert.Equal({ResAltaLin.ProjectAddData, Kunden, String.Format(RegExpText.ResRegExpText.NodeTextMaskRegExpText, "Alter")},
                     Main.Form.tvProject.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal("Same name", g_CurrentProject.LinkList(0).Description)
        Assert.Equal(ColorSchemeTypes.Rose, g_CurrentProject.DataContainer(Kunden).DefaultInfoZoomColorScheme)
        ' The table comes from its saved file: the text file is gone.
        Node(Main, Kunden)
        Main.Form.MenuItemShowDataAtTop.PerformClick()
        ' All three columns and rows come back although Kunden.txt was deleted.
        Assert.Equal({"Name,Vorname,Alter", "Meier;Hans;42", "Mueller;Eva;37", "Schulz;;5"}, Table(Main.Form.IZTop))
        ' The Rose scheme is applied again on reopening.
        Assert.Equal(g_Configuration.ColorSchemes(ColorSchemeTypes.Rose).Dark.SystemColor, Main.Form.TitleIZTop.BackColor)
    End Sub

    <Fact>
    Public Sub SavedProjectOpensFromTheMenuAndTheCommandLine()
        Using Box As New MessageBoxes, Main As New MainWindow
            TwoTables(Main, "Demo")
            Dim sProject As String = Path.Combine(Main.Folder, "Demo." & ResAltaLin.FileExtensionProject)
            ' Deleting the text file shows that the reopened table comes from the project's saved
            ' files.
            File.Delete(Path.Combine(Main.Folder, "Kunden.txt"))
            ' A later start opens it from the File menu.
            Using Again As New MainWindow
                ' The file dialog's answer is arranged before the menu click that opens the
                ' dialog.
                WhenFileDialog(sProject)
                Again.Form.MenuItemOpenProject.PerformClick()
                AssertTwoTables(Again, "Demo")
            End Using
            ' And with -o from the command line, as Sub Main opens it.
            Using Again As New MainWindow("-o", sProject)
                ' This window was started with "-o" and the project path, and
                ' OpenCommandLineProject is called here to open that project.
                OpenCommandLineProject(Again.Form, New Label)
                AssertTwoTables(Again, "Demo")
            End Using
            ' Box covers both nested windows, so neither way of opening asked anything.
            Assert.Empty(Box.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub ProjectCopyOpensUnderItsNewName()
        Using Box As New MessageBoxes, Main As New MainWindow
            TwoTables(Main, "Demo")
            Dim sCopy As String = Path.Combine(Main.Folder, "Copy")
            Directory.CreateDirectory(sCopy)
            ' The copy goes into a subfolder under the name Kopie.
            WhenFileDialog(Path.Combine(sCopy, "Kopie." & ResAltaLin.FileExtensionProject))
            Main.Form.MenuItemSaveProjectCopyAs.PerformClick()
            ' One message confirms the copy, giving the copy's name and its folder.
            Assert.Equal({String.Format(ResAltaLin.MessageCopyOfProjectCreated, "Kopie", sCopy)}, Box.Texts)
            ' Saving a copy leaves Demo as the current project.
            Assert.Equal("Demo", g_CurrentProject.Name)
            File.Delete(Path.Combine(Main.Folder, "Kunden.txt"))

            g_CurrentProject = Nothing
            WhenFileDialog(Path.Combine(sCopy, "Kopie." & ResAltaLin.FileExtensionProject))
            Main.Form.MenuItemOpenProject.PerformClick()
            ' The copy opens as Kopie with both containers, the link, the scheme and the table,
            ' although Kunden.txt was deleted after the copy was saved.
            AssertTwoTables(Main, "Kopie")
        End Using
    End Sub

    <Fact>
    Public Sub ContainersMoveUpAndDownAndAreRemoved()
        ' Box answers the first message with OK and the second with Yes, in that order.
        Using Box As New MessageBoxes(DialogResult.OK, DialogResult.Yes), Main As New MainWindow
            NewProject(Main, "Demo")
            Dim Kunden As String = AddTextContainer(Main, "Kunden", Lines, Pattern)
            Dim Alter As String = AddTextContainer(Main, "Alter", Lines, Pattern)
            ' Order skips the add-data node and lists only the container names.
            Dim Order = Function() Main.Form.tvProject.Nodes(0).Nodes.Cast(Of TreeNode).Skip(1).Select(Function(n) n.Text).ToArray
            With Main.Form
                Node(Main, Alter)
                ' Alter was added last, so Down is disabled for it.
                Assert.False(.CMenuItemMoveDataContainerDown.Enabled)
                .CMenuItemMoveDataContainerUp.PerformClick()
                Assert.Equal({Alter, Kunden}, Order())
                Node(Main, Alter)
                .CMenuItemMoveDataContainerDown.PerformClick()
                Assert.Equal({Kunden, Alter}, Order())

                ' A text file's source cannot be edited: the message says so.
                Node(Main, Alter)
                .MenuItemEditDataSource.PerformClick()
                ' Only the start of the first message is fixed by this assert.
                Assert.StartsWith(String.Format(ResAltaLin.MessageCantEditDataSourceFromThisDataMainType, MainType.RegExpText), Box.Texts(0))

                Node(Main, Kunden)
                .MenuItemRemoveDataContainer.PerformClick()
                ' The second message is the removal question, and Box answers it with Yes.
                Assert.Equal(String.Format(ResAltaLin.MessageShouldRemoveData, Kunden), Box.Texts(1))
                Assert.Equal({Alter}, Order())
                ' Removing a container deletes its meta file and leaves the other container's meta
                ' file in place.
                Assert.False(File.Exists(g_CurrentProject.GetMetaFileFullPathFromPUN(Kunden)))
                Assert.True(File.Exists(g_CurrentProject.GetMetaFileFullPathFromPUN(Alter)))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveAChangedProject()
        Using Box As New MessageBoxes(DialogResult.Yes), Main As New MainWindow
            NewProject(Main, "Demo")
            Dim Kunden As String = AddTextContainer(Main, "Kunden", Lines, Pattern)
            Main.Form.MenuItemExitProgramm.PerformClick()
            ' Exit asked exactly once, naming the project; Box answered Yes.
            Assert.Equal({String.Format(ResAltaLin.MessageShouldSaveProjectChangesFirst, "Demo")}, Box.Texts)
            ' The Yes saved the container's meta file before the program exited.
            Assert.True(File.Exists(g_CurrentProject.GetMetaFileFullPathFromPUN(Kunden)))
            Assert.True(Main.Form.IsDisposed)
        End Using
        ' A save that fails keeps the changes unsaved, so exit still asks (a folder stands where the meta file goes).
        Using Box As New MessageBoxes(DialogResult.OK, DialogResult.No), Main As New MainWindow
            NewProject(Main, "Demo")
            Dim Kunden As String = AddTextContainer(Main, "Kunden", Lines, Pattern)
            ' A folder at the meta file's path makes the save fail.
            Directory.CreateDirectory(g_CurrentProject.GetMetaFileFullPathFromPUN(Kunden))
            Main.Form.MenuItemSaveProject.PerformClick()
            Main.Form.MenuItemExitProgramm.PerformClick()
            ' The first message comes from the failed save and is answered with OK. The second is
            ' the exit question, answered with No.
            Assert.Equal(2, Box.Texts.Count)
            Assert.Equal(String.Format(ResAltaLin.MessageShouldSaveProjectChangesFirst, "Demo"), Box.Texts(1))
        End Using
        ' Unchanged, it closes without asking.
        Using Box As New MessageBoxes, Main As New MainWindow
            ' A new project with no containers added counts as unchanged.
            NewProject(Main, "Demo")
            Main.Form.MenuItemExitProgramm.PerformClick()
            Assert.Empty(Box.Texts)
            Assert.True(Main.Form.IsDisposed)
        End Using
    End Sub

End Class
