Imports System.Reflection
Imports AltaLin.Datacontainer

''' <summary>
''' Projects and RegExpText containers through FormMain's menus, toolbars, tree and dialogs, on a
''' small text file that each test writes (the example of the RegExpText notes).
''' </summary>
Public Class ProjectTests

    Private Const Pattern As String = "^(?<Name>[^;]*);(?<Vorname>[^;]*);(?<Alter>\d+)$"
    Private Shared ReadOnly Lines As String() = {"Meier;Hans;42", "Mueller;Eva;37", "", "bad line", "Schulz;;5"}

    ''' <summary>Answers each message box that opens with the next answer (OK when none is left) and keeps its text.</summary>
    Private Class Messages
        Implements IDisposable
        Public ReadOnly Shown As New List(Of String)
        Private ReadOnly Answers As Queue(Of DialogResult)
        Private ReadOnly OnIdle As EventHandler = AddressOf Answer

        Public Sub New(ParamArray Answers As DialogResult())
            Me.Answers = New Queue(Of DialogResult)(Answers)
            AddHandler Application.Idle, OnIdle
        End Sub

        Private Sub Answer(sender As Object, e As EventArgs)
            For Each Open As Form In Application.OpenForms
                If Open.GetType.Name = "MessageBoxForm" AndAlso Open.Visible AndAlso Open.DialogResult = DialogResult.None Then
                    Shown.Add(CStr(Open.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Open)))
                    Open.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.OK)
                    Return
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            RemoveHandler Application.Idle, OnIdle
        End Sub
    End Class

    ''' <summary>Types FileName into the next file dialog that opens and clicks its Open/Save button.</summary>
    Private Shared Sub ChooseFile(FileName As String)
        Dim OnIdle As EventHandler = Nothing
        OnIdle = Sub(sender, e)
                     For Each Open As Form In Application.OpenForms
                         If Open.GetType.Name = "DialogForm" AndAlso Open.Visible Then
                             RemoveHandler Application.Idle, OnIdle
                             Dim All = Controls(Open)
                             All.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                             All.OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                             Return
                         End If
                     Next
                 End Sub
        AddHandler Application.Idle, OnIdle
    End Sub

    Private Shared Function Controls(Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>Clicks a toolbar button: Mono's PerformClick raises only the button's Click, so the strip's
    ''' ItemClicked, which FormMain handles, is raised as a mouse click does.</summary>
    Private Shared Sub Click(Strip As ToolStrip, Name As String)
        Assert.True(Strip.Items(Name).Enabled, Name)
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Strip, {New ToolStripItemClickedEventArgs(Strip.Items(Name))})
    End Sub

    ''' <summary>Columns and rows of a table as text: "Name,Vorname,Alter" and "Meier;Hans;42".</summary>
    Private Shared Function Table(IZ As AxAxTable.AxCtrl) As String()
        Dim Attributes As New List(Of AxTable.IAttributeBase)
        For i As Integer = 0 To IZ.Table.GetAllAttributes.Count - 1
            Attributes.Add(IZ.Table.GetAttributeAtIndex(i))
        Next
        Dim Rows As New List(Of String) From {String.Join(",", Attributes.Select(Function(a) a.Name))}
        Dim Records = IZ.Table.GetAllRecords
        Records.Start()
        For i As Integer = 1 To Records.Count
            Dim Record = Records.MoveNext
            Rows.Add(String.Join(";", Attributes.Select(Function(a) CStr(Record.Value(a)))))
        Next
        Return Rows.ToArray
    End Function

    ''' <summary>A new project through the File menu and FormNewProject.</summary>
    Private Shared Sub NewProject(Main As MainWindow, Name As String)
        MainWindow.WhenOpens(Of FormNewProject)(Sub(f)
                                                    f.txbProjectName.Text = Name
                                                    f.txbProjectFolder.Text = Main.Folder
                                                    f.cmdCreate.PerformClick()
                                                End Sub)
        Main.Form.MenuItemNewProject.PerformClick()
    End Sub

    ''' <summary>A RegExpText container on a file of Lines through the main toolbar, FormAddDataContainer and its data-source form.</summary>
    Private Shared Function AddText(Main As MainWindow, Name As String, Optional RegExp As String = Pattern) As String
        Dim sFile As String = Path.Combine(Main.Folder, Name & ".txt")
        File.WriteAllLines(sFile, Lines)
        MainWindow.WhenOpens(Of FormAddDataContainer)(Sub(f)
                                                          f.lvMainDataTypes.Items.Cast(Of ListViewItem).Single(Function(i) i.ImageIndex = MainType.RegExpText).Selected = True
                                                          f.cmdAdd.PerformClick()
                                                      End Sub)
        MainWindow.WhenOpens(Of RegExpText.FormDataSource)(Sub(f)
                                                               f.txbDataName.Text = Name
                                                               f.txbFileName.Text = sFile
                                                               f.txbRegExp.Text = RegExp
                                                               f.cmdOK.PerformClick()
                                                           End Sub)
        Click(Main.Form.ToolStripMain, AltaLinCommandName.AddDataContainer)
        Return String.Format(RegExpText.ResRegExpText.NodeTextMaskRegExpText, Name)
    End Function

    Private Shared Function Node(Main As MainWindow, PUN As String) As TreeNode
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
                Assert.Equal(ResAltaLin.ProjectAddData, .Nodes(0).Text)
            End With
            Assert.True(File.Exists(Path.Combine(Main.Folder, "Demo." & ResAltaLin.FileExtensionProject)))
        End Using
    End Sub

    <Fact>
    Public Sub TextContainerShowsAtTopAndBottom()
        Using Box As New Messages(DialogResult.Yes), Main As New MainWindow
            NewProject(Main, "Demo")
            Dim PUN As String = AddText(Main, "Kunden")
            Dim Expected As String() = {"Name,Vorname,Alter", "Meier;Hans;42", "Mueller;Eva;37", "Schulz;;5"}
            With Main.Form
                Assert.Equal(IconTreeView.RegExpText, CType(Node(Main, PUN).ImageIndex, IconTreeView))
                ' The properties name the file as the source.
                Assert.Equal(String.Format("Kunden.txt ({0})", Path.Combine(Main.Folder, "Kunden.txt")), .lvProperties.Items(0).SubItems(1).Text)
                ' New data are read from the file.
                .MenuItemShowDataAtTop.PerformClick()
                Assert.Equal(PUN, .TitleIZTop.Text)
                Assert.Equal(Expected, Table(.IZTop))

                Node(Main, PUN)
                Assert.True(.CMenuItemShowDatacontainerAtBottom.Enabled)
                .CMenuItemShowDatacontainerAtBottom.PerformClick()
                Assert.Equal(PUN, .TitleIZBottom.Text)
                Assert.Equal(String.Empty, .TitleIZTop.Text)
                Assert.Equal(Expected, Table(.IZBottom))

                ' A double-click shows it in the table it was shown in last, there after asking to read it again.
                Node(Main, PUN)
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(.tvProject, {EventArgs.Empty})
                Assert.Equal({String.Format(ResAltaLin.MessageShouldReloadData, PUN)}, Box.Shown)
                Assert.Equal(PUN, .TitleIZBottom.Text)
                Assert.Equal(Expected, Table(.IZBottom))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub AttributesAreSelectedAndDataReloaded()
        Using Box As New Messages, Main As New MainWindow
            NewProject(Main, "Demo")
            Dim PUN As String = AddText(Main, "Kunden")
            Node(Main, PUN)
            With Main.Form
                .MenuItemShowDataAtTop.PerformClick()

                MainWindow.WhenOpens(Of FormAttributes)(Sub(f)
                                                            f.lvAttributes.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Vorname").Checked = False
                                                            f.cmdOK.PerformClick()
                                                        End Sub)
                Click(.ToolStripIZTop, AltaLinCommandName.SelectAttributes)
                Assert.Equal({"Name,Alter", "Meier;42", "Mueller;37", "Schulz;5"}, Table(.IZTop))

                ' The file gains a line, and a lookup table (it comes with the container's meta file) names the ages.
                File.AppendAllLines(Path.Combine(Main.Folder, "Kunden.txt"), {"Otto;Max;37"})
                With g_CurrentProject.DataContainer(PUN).SelectedAttributes.Item("Alter", True).ValueLookupTable
                    .Add(42, "old")
                    .Add(37, "middle")
                    .Add(5, "young")
                End With
                Click(.ToolStripIZTop, AltaLinCommandName.ReloadDataContainer)
                Assert.Equal({"Name,Alter", "Meier;old", "Mueller;middle", "Schulz;young", "Otto;middle"}, Table(.IZTop))
                Assert.Empty(Box.Shown)
            End With
        End Using
    End Sub

    ''' <summary>Kunden at the top, Alter at the bottom, a link between their names and a colour scheme for Kunden; then saved.</summary>
    Private Shared Sub TwoTables(Main As MainWindow, Name As String)
        NewProject(Main, Name)
        Dim Kunden As String = AddText(Main, "Kunden")
        Dim Alter As String = AddText(Main, "Alter", "^(?<Name>[^;]*);[^;]*;(?<Alter>\d+)$")
        With Main.Form
            Node(Main, Kunden)
            .MenuItemShowDataAtTop.PerformClick()
            Node(Main, Alter)
            .CMenuItemShowDatacontainerAtBottom.PerformClick()

            MainWindow.WhenOpens(Of FormAddContainerLink)(Sub(f)
                                                              f.cbxTopAttribute.SelectedItem = "Name"
                                                              f.txbDescription.Text = "Same name"
                                                              f.cmdAdd.PerformClick()
                                                          End Sub)
            Click(.ToolStripMain, AltaLinCommandName.AddAttributeLink)

            Node(Main, Kunden)
            MainWindow.WhenOpens(Of FormSelectColorScheme)(Sub(f)
                                                               f.lvColorSchemes.Items.Cast(Of ListViewItem).Single(Function(i) CType(i.Tag, ColorSchemeTypes) = ColorSchemeTypes.Rose).Checked = True
                                                               f.cmdOK.PerformClick()
                                                           End Sub)
            .MenuItemSelectColorScheme.PerformClick()
            Assert.Equal(g_Configuration.ColorSchemes(ColorSchemeTypes.Rose).Dark.SystemColor, .TitleIZTop.BackColor)

            Click(.ToolStripMain, AltaLinCommandName.SaveProject)
            Assert.False(g_CurrentProject.IsChanged)
        End With
    End Sub

    ''' <summary>What TwoTables made, as it comes back: containers, link, colour scheme and the saved table.</summary>
    Private Shared Sub AssertTwoTables(Main As MainWindow, Name As String)
        Dim Kunden As String = String.Format(RegExpText.ResRegExpText.NodeTextMaskRegExpText, "Kunden")
        Assert.Equal(Name, g_CurrentProject.Name)
        Assert.Equal({ResAltaLin.ProjectAddData, Kunden, String.Format(RegExpText.ResRegExpText.NodeTextMaskRegExpText, "Alter")},
                     Main.Form.tvProject.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal("Same name", g_CurrentProject.LinkList(0).Description)
        Assert.Equal(ColorSchemeTypes.Rose, g_CurrentProject.DataContainer(Kunden).DefaultInfoZoomColorScheme)
        ' The table comes from its saved file: the text file is gone.
        Node(Main, Kunden)
        Main.Form.MenuItemShowDataAtTop.PerformClick()
        Assert.Equal({"Name,Vorname,Alter", "Meier;Hans;42", "Mueller;Eva;37", "Schulz;;5"}, Table(Main.Form.IZTop))
        Assert.Equal(g_Configuration.ColorSchemes(ColorSchemeTypes.Rose).Dark.SystemColor, Main.Form.TitleIZTop.BackColor)
    End Sub

    <Fact>
    Public Sub SavedProjectOpensFromTheMenuAndTheCommandLine()
        Using Box As New Messages, Main As New MainWindow
            TwoTables(Main, "Demo")
            Dim sProject As String = Path.Combine(Main.Folder, "Demo." & ResAltaLin.FileExtensionProject)
            File.Delete(Path.Combine(Main.Folder, "Kunden.txt"))
            ' A later start opens it from the File menu.
            Using Again As New MainWindow
                ChooseFile(sProject)
                Again.Form.MenuItemOpenProject.PerformClick()
                AssertTwoTables(Again, "Demo")
            End Using
            ' And with -o from the command line, as Sub Main opens it.
            Using Again As New MainWindow("-o", sProject)
                OpenCommandLineProject(Again.Form, New Label)
                AssertTwoTables(Again, "Demo")
            End Using
            Assert.Empty(Box.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub ProjectCopyOpensUnderItsNewName()
        Using Box As New Messages, Main As New MainWindow
            TwoTables(Main, "Demo")
            Dim sCopy As String = Path.Combine(Main.Folder, "Copy")
            Directory.CreateDirectory(sCopy)
            ChooseFile(Path.Combine(sCopy, "Kopie." & ResAltaLin.FileExtensionProject))
            Main.Form.MenuItemSaveProjectCopyAs.PerformClick()
            Assert.Equal({String.Format(ResAltaLin.MessageCopyOfProjectCreated, "Kopie", sCopy)}, Box.Shown)
            Assert.Equal("Demo", g_CurrentProject.Name)
            File.Delete(Path.Combine(Main.Folder, "Kunden.txt"))

            g_CurrentProject = Nothing
            ChooseFile(Path.Combine(sCopy, "Kopie." & ResAltaLin.FileExtensionProject))
            Main.Form.MenuItemOpenProject.PerformClick()
            AssertTwoTables(Main, "Kopie")
        End Using
    End Sub

    <Fact>
    Public Sub ContainersMoveUpAndDownAndAreRemoved()
        Using Box As New Messages(DialogResult.OK, DialogResult.Yes), Main As New MainWindow
            NewProject(Main, "Demo")
            Dim Kunden As String = AddText(Main, "Kunden")
            Dim Alter As String = AddText(Main, "Alter")
            Dim Order = Function() Main.Form.tvProject.Nodes(0).Nodes.Cast(Of TreeNode).Skip(1).Select(Function(n) n.Text).ToArray
            With Main.Form
                Node(Main, Alter)
                Assert.False(.CMenuItemMoveDataContainerDown.Enabled)
                .CMenuItemMoveDataContainerUp.PerformClick()
                Assert.Equal({Alter, Kunden}, Order())
                Node(Main, Alter)
                .CMenuItemMoveDataContainerDown.PerformClick()
                Assert.Equal({Kunden, Alter}, Order())

                ' A text file's source cannot be edited: the message says so.
                Node(Main, Alter)
                .MenuItemEditDataSource.PerformClick()
                Assert.StartsWith(String.Format(ResAltaLin.MessageCantEditDataSourceFromThisDataMainType, MainType.RegExpText), Box.Shown(0))

                Node(Main, Kunden)
                .MenuItemRemoveDataContainer.PerformClick()
                Assert.Equal(String.Format(ResAltaLin.MessageShouldRemoveData, Kunden), Box.Shown(1))
                Assert.Equal({Alter}, Order())
                Assert.False(File.Exists(g_CurrentProject.GetMetaFileFullPathFromPUN(Kunden)))
                Assert.True(File.Exists(g_CurrentProject.GetMetaFileFullPathFromPUN(Alter)))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveAChangedProject()
        Using Box As New Messages(DialogResult.Yes), Main As New MainWindow
            NewProject(Main, "Demo")
            Dim Kunden As String = AddText(Main, "Kunden")
            Main.Form.MenuItemExitProgramm.PerformClick()
            Assert.Equal({String.Format(ResAltaLin.MessageShouldSaveProjectChangesFirst, "Demo")}, Box.Shown)
            Assert.True(File.Exists(g_CurrentProject.GetMetaFileFullPathFromPUN(Kunden)))
            Assert.True(Main.Form.IsDisposed)
        End Using
        ' Unchanged, it closes without asking.
        Using Box As New Messages, Main As New MainWindow
            NewProject(Main, "Demo")
            Main.Form.MenuItemExitProgramm.PerformClick()
            Assert.Empty(Box.Shown)
            Assert.True(Main.Form.IsDisposed)
        End Using
    End Sub

End Class
