Imports System.Reflection
Imports AltaLin.Datacontainer

''' <summary>
''' The steps that several test classes take as a user does: toolbar clicks, file dialogs, a new project and its data
''' containers, the licence a successful check leaves, and the rows of a table read back.
''' </summary>
Friend Module UserSteps

    ''' <summary>The demo database of the ACT! database server stand-in (stubs/ACTDatabaseServer, started by tests/run); login Demo / demo.</summary>
    Public ReadOnly PadFile As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(MainWindow).Assembly.Location), _
        "../../../../../stubs/ACTDatabaseServer/Demo/ACTDemo.pad"))

    ''' <summary>Clicks a toolbar button as a mouse click does: Mono's PerformClick raises only the button's Click, so the
    ''' strip's ItemClicked, which the forms handle, is raised first.</summary>
    Public Sub Click(Strip As ToolStrip, Name As String)
        Dim Item As ToolStripItem = Strip.Items(Name)
        Assert.True(Item.Enabled, Name)
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Strip, {New ToolStripItemClickedEventArgs(Item)})
        Item.PerformClick()
    End Sub

    ''' <summary>Types FileName into the next file dialog that shows (Mono's own dialog form) and clicks its Open/Save button.</summary>
    Public Sub WhenFileDialog(FileName As String)
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim Dialog = Function(f As Form) If(f.GetType.Name = "DialogForm", TryCast(f.GetType.GetField("owner", Flags).GetValue(f), FileDialog), Nothing)
        MainWindow.WhenOpens(Function(f) Dialog(f) IsNot Nothing,
                             Sub(f)
                                 CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Dialog(f)), ComboBox).Text = FileName
                                 CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Dialog(f)), Button).PerformClick()
                             End Sub)
    End Sub

    ''' <summary>The licence state that a successful check of a licence named Name leaves.</summary>
    Public Sub LicensedAs(Name As String)
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim Apps As License.ApplicationVersionList = CType(GetType(License.Manager).GetField("m_oApps", Flags).GetValue(g_Registrierung), License.ApplicationVersionList)
        GetType(License.Manager).GetField("m_oCurrentLicense", Flags).SetValue(g_Registrierung, Apps.Item(Name))
    End Sub

    ''' <summary>A new project through the File menu and FormNewProject.</summary>
    Public Sub NewProject(Main As MainWindow, Name As String)
        MainWindow.WhenOpens(Of FormNewProject)(Sub(f)
                                                    f.txbProjectName.Text = Name
                                                    f.txbProjectFolder.Text = Main.Folder
                                                    f.cmdCreate.PerformClick()
                                                End Sub)
        Main.Form.MenuItemNewProject.PerformClick()
    End Sub

    ''' <summary>A data container through the main toolbar: its type chosen in FormAddDataContainer, then Fill run on its data-source form.</summary>
    Public Sub AddContainer(Of T As Form)(Main As MainWindow, Type As MainType, Fill As Action(Of T))
        MainWindow.WhenOpens(Of FormAddDataContainer)(Sub(f)
                                                          f.lvMainDataTypes.Items.Cast(Of ListViewItem).Single(Function(i) i.ImageIndex = Type).Selected = True
                                                          MainWindow.WhenOpens(Of T)(Fill)
                                                          f.cmdAdd.PerformClick()
                                                      End Sub)
        Click(Main.Form.ToolStripMain, AltaLinCommandName.AddDataContainer)
    End Sub

    ''' <summary>A RegExpText container on the file Name.txt of Lines, read by Pattern; returns its name in the tree.</summary>
    Public Function AddTextContainer(Main As MainWindow, Name As String, Lines As String(), Pattern As String) As String
        Dim sFile As String = Path.Combine(Main.Folder, Name & ".txt")
        File.WriteAllLines(sFile, Lines)
        AddContainer(Of RegExpText.FormDataSource)(Main, MainType.RegExpText, Sub(f)
                                                                                 f.txbDataName.Text = Name
                                                                                 f.txbFileName.Text = sFile
                                                                                 f.txbRegExp.Text = Pattern
                                                                                 f.cmdOK.PerformClick()
                                                                             End Sub)
        Return String.Format(RegExpText.ResRegExpText.NodeTextMaskRegExpText, Name)
    End Function

    ''' <summary>A new project, then the ACT! data source of the demo database; Answer fills its FormDataSource instead of the Demo login.</summary>
    Public Sub AddACTDataSource(Main As MainWindow, Optional Answer As Action(Of ACT7.FormDataSource) = Nothing)
        NewProject(Main, "ACTProject")
        AddContainer(Of ACT7.FormDataSource)(Main, MainType.ACT7, If(Answer, Sub(f) LogOn(f, PadFile, "demo")))
    End Sub

    Public Sub LogOn(f As ACT7.FormDataSource, Pad As String, Password As String)
        f.txbACTPadFile.Text = Pad
        f.txbUserName.Text = "Demo"
        f.txbUserPassword.Text = Password
        f.cmdOK.PerformClick()
    End Sub

    Public Function DatabaseNode(Main As MainWindow) As TreeNode
        Return Main.Form.tvProject.Nodes(0).Nodes(1)
    End Function

    ''' <summary>Selects the tree node of the ACT! container and shows it in the top table; returns the table's rows.</summary>
    Public Function ShowInTopTable(Main As MainWindow, Category As String, Optional DataName As String = "ACT") As List(Of String)
        Main.Form.tvProject.SelectedNode = DatabaseNode(Main).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = Category).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = DataName)
        Main.Form.MenuItemShowDataAtTop.PerformClick()
        Return TableRows(Main.Form.IZTop)
    End Function

    ''' <summary>The attributes of the table, without the control's own record number "Kennung".</summary>
    Public Function DataAttributes(Table As AxTable.ITable) As List(Of AxTable.IAttributeBase)
        Dim Attributes As New List(Of AxTable.IAttributeBase)
        For i As Integer = 0 To Table.GetAllAttributes.Count - 1
            If Table.GetAttributeAtIndex(i).Name <> ResAltaLin.IZAttributeNameKennung Then Attributes.Add(Table.GetAttributeAtIndex(i))
        Next
        Return Attributes
    End Function

    ''' <summary>The names of the table's attributes (DataAttributes), then its records, each joined by "|".</summary>
    Public Function TableRows(IZ As AxAxTable.AxCtrl) As List(Of String)
        Dim Rows As New List(Of String)
        With IZ.Table
            Dim Attributes As List(Of AxTable.IAttributeBase) = DataAttributes(IZ.Table)
            Rows.Add(String.Join("|", Attributes.Select(Function(a) a.Name)))
            Dim Records As AxTable.IRecordIterator = .GetQualifiedRecords
            Records.Start()
            For i As Integer = 0 To Records.Count - 1
                Dim r As AxTable.IRecord = Records.MoveNext
                Rows.Add(String.Join("|", Attributes.Select(Function(a) If(a.BaseType = AxTable.AttributeBaseType.btAttribute, Convert.ToString(r(a)), ""))))
            Next
        End With
        Return Rows
    End Function

    ''' <summary>Shows only the named attributes (all without names) in the top table through FormAttributes.</summary>
    Public Sub SelectAttributes(Main As MainWindow, ParamArray Names As String())
        MainWindow.WhenOpens(Of FormAttributes)(Sub(f)
                                                   For Each Item As ListViewItem In f.lvAttributes.Items
                                                       Item.Checked = Names.Length = 0 OrElse Names.Contains(Item.Text)
                                                   Next
                                                   f.cmdOK.PerformClick()
                                               End Sub)
        Click(Main.Form.ToolStripIZTop, AltaLinCommandName.SelectAttributes)
    End Sub
End Module

''' <summary>
''' Answers every message box that Mono shows (its form MessageBox.MessageBoxForm) while in use, each with the next of
''' Answers (the last one for all that follow, OK when none is given), and keeps their texts.
''' </summary>
Friend Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly OnIdle As EventHandler

    Public Sub New(ParamArray Answers As DialogResult())
        Dim Kind As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
        Dim Queue As New Queue(Of DialogResult)(If(Answers.Length > 0, Answers, {DialogResult.OK}))
        OnIdle = Sub(sender, e)
                     For Each Open As Form In Application.OpenForms.Cast(Of Form).ToArray
                         If Kind.IsInstanceOfType(Open) AndAlso Open.Visible AndAlso Open.DialogResult = DialogResult.None Then
                             Texts.Add(CStr(Kind.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Open)))
                             Open.DialogResult = If(Queue.Count > 1, Queue.Dequeue, Queue.Peek)
                         End If
                     Next
                 End Sub
        AddHandler Application.Idle, OnIdle
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Application.Idle, OnIdle
    End Sub
End Class
