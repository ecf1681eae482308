Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Each test builds a fresh MainWindow and a MessageBoxes that answers Yes and records every
''' message text. It then drives the program only through its tree, menus, toolbars and modal
''' dialogs, and checks the links between the top and bottom tables, the derived date attributes,
''' attribute selection, and the Excel and CSV exports.
''' </summary>
Public Class LinkAndExportTests

    ''' <summary>
    ''' The menu item acts on the tree's selected node, so the node is selected before the click.
    ''' Nodes are visited parents first, so when several texts contain the bracketed name the last
    ''' match in that order is selected. When none matches, the selection stays as it was.
    ''' </summary>
    Private Shared Sub Show(ByVal Main As MainWindow, ByVal Name As String, ByVal Item As ToolStripMenuItem)
        With Main.Form.tvProject
            For Each Node As TreeNode In All(.Nodes)
                If Node.Text.Contains("[" & Name & "]") Then .SelectedNode = Node
            Next
        End With
        Item.PerformClick()
    End Sub

    ''' <summary>
    ''' A recursive pre-order walk: each node is yielded before its children, and every nesting
    ''' depth is reached, not just the top level.
    ''' </summary>
    Private Shared Iterator Function All(ByVal Nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        For Each Node As TreeNode In Nodes
            Yield Node
            For Each Child As TreeNode In All(Node.Nodes)
                Yield Child
            Next
        Next
    End Function

    ''' <summary>A new project with the customers at the top and their orders at the bottom.</summary>
    Private Shared Sub ShowCustomersAndOrders(ByVal Main As MainWindow)
        NewProject(Main, "Links")
        ' Each line becomes one record, and the pattern's named groups become the attributes, here
        ' Nr, Name, City and Since at indices 0 to 3.
        AddTextContainer(Main, "Customers", {"1;Meier;Bonn;2020-01-15", "2;Schulz;Köln;2021-06-30", "3;Weber;Bonn;2019-12-31"}, "^(?<Nr>\d+);(?<Name>[^;]*);(?<City>[^;]*);(?<Since>.*)$")
        ' The rows carry the cases later tests rely on. Customer 7 of the last order has no
        ' customer row. Two orders have an empty Shipped. One Note starts with "|" and so holds
        ' several values. Extra is empty in all four.
        AddTextContainer(Main, "Orders", {"A1;1;Tea;2020-02-01;;", "A2;1;Coffee;;|gift|urgent;", "A3;3;Tea;2020-03-01;;", "A4;7;Milk;;;"}, "^(?<Order>\w+);(?<Customer>\d+);(?<Item>[^;]*);(?<Shipped>[^;]*);(?<Note>[^;]*);(?<Extra>.*)$")
        ' Which container sits at the top decides the link directions: Down runs from the
        ' customers to the orders, and Up runs back.
        Show(Main, "Customers", Main.Form.MenuItemShowDataAtTop)
        Show(Main, "Orders", Main.Form.MenuItemShowDataAtBottom)
    End Sub

    Private Shared Sub AddLink(ByVal Main As MainWindow, ByVal TopAttribute As String, ByVal BottomAttribute As String)
        ' The dialog opens modally inside the click below, so its answer has to be registered
        ' first; the handler then runs from Application.Idle while the modal loop waits.
        MainWindow.WhenOpens(Of FormAddContainerLink)(Sub(f)
                                                          f.cbxTopAttribute.SelectedItem = TopAttribute
                                                          f.cbxBottomAttribute.SelectedItem = BottomAttribute
                                                          f.cmdAdd.PerformClick()
                                                      End Sub)
        Click(Main.Form.ToolStripMain, AltaLinCommandName.AddAttributeLink)
    End Sub

    ''' <summary>The message the table shows in its status line.</summary>
    Private Shared Function StatusOf(ByVal IZ As AxAxTable.AxCtrl) As String
        ' Reads the first item of the first StatusStrip among the table control's direct children;
        ' First throws if the control has no StatusStrip.
        Return DirectCast(IZ.Table, Control).Controls.OfType(Of StatusStrip).First.Items(0).Text
    End Function

    ''' <summary>The values of an attribute in the shown (or the marked) records.</summary>
    Private Shared Function Values(ByVal IZ As AxAxTable.AxCtrl, ByVal Name As String, ByVal Optional Marked As Boolean = False) As String
        ' Marked records are the selected ones, and shown records are the qualified ones; a zoom
        ' changes the qualified set.
        Dim Records As AxTable.IRecordIterator = If(Marked, IZ.Table.GetSelectedRecords, IZ.Table.GetQualifiedRecords)
        Dim Attribute As AxTable.IAttribute = IZ.Table.GetAttributeAtName(Name, 1)
        ' The iterator is rewound first, and MoveNext is then called exactly Count times. An empty
        ' value gives an empty field between commas, so four records with one non-empty Note yield
        ' ",!gift|urgent,,".
        Records.Start()
        Return String.Join(",", Enumerable.Range(0, Records.Count).Select(Function(i) CStr(Records.MoveNext.Value(Attribute))))
    End Function

    ''' <summary>
    ''' Four top names times three bottom names give twelve pairs; Take(10) keeps the first ten in
    ''' query order, which ends with Since linked to Order.
    ''' </summary>
    <Fact>
    Public Sub AddingAttributeLinksAddsTheirButtonsToBothTables()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            ShowCustomersAndOrders(Main)
            Dim Pairs = From t In {"Nr", "Name", "City", "Since"} From b In {"Order", "Customer", "Item"} Select t, b
            For Each Pair In Pairs.Take(10)
                AddLink(Main, Pair.t, Pair.b)
            Next
            ' Repeats the first pair, so the program refuses it with its one message, and the list
            ' stays at ten links.
            AddLink(Main, "Nr", "Order")
            Assert.Equal({ResAltaLin.MessageDataContainerLinkAlreadyExist}, Answers.Texts)
            Assert.Equal(10, g_CurrentProject.LinkList.Count)
            ' Button names carry the link's 1-based position as two digits, for example
            ' UseAttributeLinkDown01 for LinkList(0). The same link object is the Tag of the Down
            ' button in the top bar and of the Up button in the bottom bar.
            For i As Integer = 1 To 10
                Dim Down As ToolStripItem = Main.Form.ToolStripIZTop.Items("UseAttributeLinkDown" & i.ToString("00"))
                Assert.Same(g_CurrentProject.LinkList(i - 1), Down.Tag)
                Assert.Same(Down.Tag, Main.Form.ToolStripIZBottom.Items("UseAttributeLinkUp" & i.ToString("00")).Tag)
            Next
            Assert.Equal("Nr<->Order", g_CurrentProject.LinkList(0).Description)
        End Using
    End Sub

    ''' <summary>
    ''' The first attempt fails because Since is not a date attribute yet, and the program answers
    ''' with the message asked for below; only after a date format is set does the dialog open.
    ''' </summary>
    <Fact>
    Public Sub DerivedDateAttributesFollowTheSelectedDateAttribute()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            ShowCustomersAndOrders(Main)
            Dim Table As AxTable.ITable = Main.Form.IZTop.Table
            Dim Since As AxTable.IAttribute = Table.GetAttributeAtName("Since", 1)
            Since.Selected = True
            Click(Main.Form.ToolStripIZTop, AltaLinCommandName.CreateDateAttributes)
            Assert.Equal({ResAltaLin.MessagePleaseSelectOneAttributeWithDateValues}, Answers.Texts)

            Since.Format = "tt.mm.jjjj" ' the user gives the column a date format
            Dim Names As New List(Of String)
            MainWindow.WhenOpens(Of FormSelectDateAttributes)(Sub(f)
                                                                  ' Names collects the expected attribute names in the
                                                                  ' order the nine boxes are checked; each is "Since-"
                                                                  ' followed by the box's caption.
                                                                  For Each Box As CheckBox In {f.ckbAgeInDays, f.ckbDayOfYear, f.ckbWeekDay, f.ckbCalendarWeek, f.ckbCalendarWeekISO, f.ckbQuarter, f.ckbDay, f.ckbMonth, f.ckbYear}
                                                                      Box.Checked = True
                                                                      Names.Add("Since-" & Box.Text)
                                                                  Next
                                                                  f.cmdCreate.PerformClick()
                                                              End Sub)
            Click(Main.Form.ToolStripIZTop, AltaLinCommandName.CreateDateAttributes)
            ' Each one is placed right after Since, so the last one made comes first.
            Dim Shown As String() = Enumerable.Range(3, 10).Select(Function(i) Table.GetAttributeAtIndex(i).Name).ToArray
            Assert.Equal({"Since"}.Concat(Names.AsEnumerable.Reverse), Shown)
            ' Meier, customer since Wednesday 15 January 2020 (week 3 by every rule).
            Dim Day As New Date(2020, 1, 15)
            ' The values follow the box order. The age in days is computed from today, so the test
            ' does not go stale. The day name comes from the culture of the program's language
            ' code, not the machine's. Because the date lies in the first month, day of year and
            ' day of month are both 15.
            Dim Expected As Object() = {(Date.Today - Day).Days, 15, New Globalization.CultureInfo(g_CommandLineOption.LanguageCode).DateTimeFormat.GetDayName(DayOfWeek.Wednesday), 3, 3, 1, 15, 1, 2020}
            ' The first record of all records is the first customer line of the text container.
            Dim Meier As AxTable.IRecord = Table.GetAllRecords.MoveNext
            Assert.Equal(Expected.Select(Function(v) CStr(v)), Names.Select(Function(n) CStr(Meier.Value(Table.GetAttributeAtName(n, 1)))))
            ' Only the refusal from the first attempt was shown; creating the attributes raised no
            ' message.
            Assert.Single(Answers.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub AttributesWithSeveralOrEmptyValuesAreSelected()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            ShowCustomersAndOrders(Main)
            Dim Table As AxTable.ITable = Main.Form.IZBottom.Table
            Dim Chosen As New List(Of String)
            ' Answers the dialog with the chosen radio button and the conversion setting. It then
            ' records which of the six order attributes, indices 0 to 5, are selected, together
            ' with the status line. Each Run replaces the earlier selection, as the three results
            ' show.
            Dim Run = Sub(Choose As Func(Of FormSelectAttributesWith, RadioButton), Convert As Boolean)
                          MainWindow.WhenOpens(Of FormSelectAttributesWith)(Sub(f)
                                                                                Choose(f).Checked = True
                                                                                f.ckConvertToSingleValueAttribute.Checked = Convert
                                                                                f.cmdCreate.PerformClick()
                                                                            End Sub)
                          Click(Main.Form.ToolStripIZBottom, AltaLinCommandName.SelectAttributesWith)
                          Dim Selected = Enumerable.Range(0, 6).Select(Function(i) Table.GetAttributeAtIndex(i)).Where(Function(a) a.Selected).Select(Function(a) a.Name)
                          Chosen.Add(String.Join(",", Selected) & " " & StatusOf(Main.Form.IZBottom))
                      End Sub
            ' Only Note holds a value starting with "|", so only Note is a multi-value attribute;
            ' with Convert set it is also turned into a single-value attribute.
            Run(Function(f) f.optWithMultiValues, True)
            Run(Function(f) f.optWithAllValuesAreEmpty, False)
            ' Shipped, Note and Extra each have at least one empty value, while Order, Customer
            ' and Item have none, so the status counts 3.
            Run(Function(f) f.optAtLeastOneValueIsEmpty, False)
            Assert.Equal({"Note " & String.Format(ResAltaLin.StatusAttrributesSelected, 1),
                          "Extra " & String.Format(ResAltaLin.StatusAttrributesSelected, 1),
                          "Shipped,Note,Extra " & String.Format(ResAltaLin.StatusAttrributesSelected, 3)}, Chosen)
            ' Converted to a single value: the leading "|" becomes "!".
            Assert.Equal(",!gift|urgent,,", Values(Main.Form.IZBottom, "Note"))
            ' Selecting attributes asks nothing, so no message box may appear.
            Assert.Empty(Answers.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub RemovingALinkRemovesItsButtons()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            ShowCustomersAndOrders(Main)
            AddLink(Main, "Nr", "Customer")
            AddLink(Main, "Name", "Item")
            Dim Listed As New List(Of String)
            ' The dialog lists links in the order they were added, with the bottom attribute in
            ' the second column; the first entry, Nr-Customer, is removed.
            MainWindow.WhenOpens(Of FormRemoveContainerLink)(Sub(f)
                                                                 For Each Item As ListViewItem In f.lvLinkList.Items
                                                                     Listed.Add(Item.Text & "-" & Item.SubItems(1).Text)
                                                                 Next
                                                                 f.lvLinkList.Items(0).Selected = True
                                                                 f.cmdRemove.PerformClick()
                                                             End Sub)
            Click(Main.Form.ToolStripMain, AltaLinCommandName.RemoveAttributeLink)
            Assert.Equal({"Nr-Customer", "Name-Item"}, Listed)
            Assert.Equal("Name<->Item", g_CurrentProject.LinkList.Cast(Of Datacontainer.ContainerLink).Single.Description)
            ' The remaining link moves up to position 1, so the Down01 button now carries it, and
            ' no button numbered 02 is left.
            Assert.Same(g_CurrentProject.LinkList(0), Main.Form.ToolStripIZTop.Items(AltaLinCommandName.UseAttributeLinkDown01).Tag)
            Assert.False(Main.Form.ToolStripIZBottom.Items.ContainsKey(AltaLinCommandName.UseAttributeLinkUp02))
            Assert.Empty(Answers.Texts)
        End Using
    End Sub

    ''' <summary>
    ''' Customers Nr 1 and 3 live in Bonn. Zooming the top table to them and following the link down
    ''' keeps the orders whose Customer is 1 or 3: A1, A2 and A3. That is 2 found values and 3
    ''' records.
    ''' </summary>
    <Fact>
    Public Sub ALinkZoomsOrMarksTheRecordsWithTheSameValuesInTheOtherTable()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            ShowCustomersAndOrders(Main)
            AddLink(Main, "Nr", "Customer")
            Dim Top As AxAxTable.AxCtrl = Main.Form.IZTop, Bottom As AxAxTable.AxCtrl = Main.Form.IZBottom
            ' Down: the customers in Bonn zoom the orders to theirs.
            Top.Table.GetAttributeAtName("City", 1).SelectValue("Bonn", True)
            Top.Table.ZoomIn()
            Click(Main.Form.ToolStripIZTop, AltaLinCommandName.UseAttributeLinkDown01)
            Assert.Equal("A1,A2,A3", Values(Bottom, "Order"))
            Assert.Equal(String.Format(ResAltaLin.MessageCountOfFoundValuesAndZoomed, 2, "Customer", 3), StatusOf(Bottom))

            ' Up, mark only: all customers stay shown, those with these orders are marked.
            Click(Main.Form.ToolStripMain, AltaLinCommandName.SetLinkActionToMarkOnly)
            ' The orders shown still hold customers 1, 1 and 3, which are two distinct values. In
            ' mark-only mode the top table keeps all three customers shown and marks Nr 1 and 3.
            Click(Main.Form.ToolStripIZBottom, AltaLinCommandName.UseAttributeLinkUp01)
            Assert.Equal("1,2,3", Values(Top, "Nr"))
            Assert.Equal("1,3", Values(Top, "Nr", True))
            Assert.Equal(String.Format(ResAltaLin.MessageCountOfFoundValuesAndMarked, 2, "Nr", 2), StatusOf(Top))

            ' Up, combine: of the customers shown (Meier), those with orders stay; 3 and 7 are not found.
            Click(Main.Form.ToolStripMain, AltaLinCommandName.SetLinkActionToMarkOnly)
            Click(Main.Form.ToolStripMain, AltaLinCommandName.SetLinkActionToCombine)
            ' Both tables are reset to all records, so the combine step starts from the full order
            ' list with customers 1, 1, 3 and 7.
            Bottom.Table.ShowAll()
            Top.Table.ShowAll()
            Top.Table.GetAttributeAtName("Name", 1).SelectValue("Meier", True)
            Top.Table.ZoomIn()
            ' Only Nr 1 is shown at the top, and it is found, so 1 value and 1 record remain.
            ' Customers 3 and 7 have no shown customer: these 2 values are selected in Customer,
            ' which marks orders A3 and A4.
            Click(Main.Form.ToolStripIZBottom, AltaLinCommandName.UseAttributeLinkUp01)
            Assert.Equal("1", Values(Top, "Nr"))
            Assert.Equal(String.Format(ResAltaLin.MessageCountOfFoundValuesAndZoomed, 1, "Nr", 1), StatusOf(Top))
            Assert.Equal(String.Format(ResAltaLin.MessageCountOfNotFoundValuesSelectedInAttribute, 2, "Customer"), StatusOf(Bottom))
            Assert.Equal("A3,A4", Values(Bottom, "Order", True))
            Assert.Empty(Answers.Texts)
        End Using
    End Sub

    ''' <summary>Exports the marked columns of the bottom table in a format to the target typed into FormEdit.</summary>
    Private Shared Sub Export(ByVal Main As MainWindow, ByVal Format As Func(Of ExcelExport.FormFormat, RadioButton), ByVal Target As String, Optional ByVal StartCell As String = "A1", Optional ByVal ClearRange As Boolean = False, Optional ByVal Pivot As Action(Of ExcelExport.FormFormat) = Nothing)
        MainWindow.WhenOpens(Of ExcelExport.FormFormat)(Sub(f)
                                                            Format(f).Checked = True
                                                            If Pivot IsNot Nothing Then Pivot(f)
                                                            f.cmdOK.PerformClick()
                                                        End Sub)
        MainWindow.WhenOpens(Of ExcelExport.FormEdit)(Sub(f)
                                                          f.txbExcelFile.Text = Target
                                                          If Not f.IsCSVFileExport Then f.cmdCurrentWorksheet.PerformClick() ' creates a new workbook
                                                          f.txbStartCell.Text = StartCell
                                                          f.ckClearDataRange.Checked = ClearRange
                                                          f.cmdOK.PerformClick()
                                                      End Sub)
        Click(Main.Form.ToolStripIZBottom, AltaLinCommandName.ExportToExcel)
    End Sub

    ''' <summary>
    ''' Every attribute's Selected flag is rewritten, so attributes not named are unmarked; names
    ''' must match exactly.
    ''' </summary>
    Private Shared Sub Mark(ByVal Table As AxTable.ITable, ByVal ParamArray Names As String())
        For i As Integer = 0 To Table.GetAllAttributes.Count - 1
            Table.GetAttributeAtIndex(i).Selected = Names.Contains(Table.GetAttributeAtIndex(i).Name)
        Next
    End Sub

    ''' <summary>The used rows of the first sheet of the workbook open in Excel, cells separated by "|".</summary>
    Private Shared Function Workbook(ByVal FullName As String) As String()
        Dim Application As Excel.Application = DirectCast(CreateObject("Excel.Application"), Excel.Application)
        ' Single throws unless exactly one open workbook of that application has this full name,
        ' and only its first worksheet is read.
        Dim Sheet As Excel.Worksheet = Application.Workbooks.Cast(Of Excel.Workbook).Single(Function(b) b.FullName = FullName).Worksheets.Cast(Of Excel.Worksheet).First
        Dim Last As Excel.Range = Sheet.Range("A1").SpecialCells(Excel.XlCellType.xlCellTypeLastCell)
        ' The last used cell bounds the rows and columns. Empty cells become empty strings, and
        ' the invariant culture keeps numbers and dates independent of the machine's locale.
        Return (From r In Enumerable.Range(1, Last.Row) Select String.Join("|", From c In Enumerable.Range(1, Last.Column) Select Convert.ToString(DirectCast(Sheet.Cells(r, c), Excel.Range).Value, Globalization.CultureInfo.InvariantCulture))).ToArray
    End Function

    ''' <summary>
    ''' The license manager starts in demo mode, so the raw-data option is disabled. This handler
    ''' only reads it, so WhenOpens closes the dialog with Cancel, and the program reports the demo
    ''' limit once.
    ''' </summary>
    <Fact>
    Public Sub ExportToExcelAsHistogramRawDeduplicatedAndPivotData()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            ShowCustomersAndOrders(Main)
            Dim Table As AxTable.ITable = Main.Form.IZBottom.Table
            Dim Book As String = Path.Combine(Main.Folder, "Orders.xlsx")
            Mark(Table, "Order", "Customer", "Shipped")
            ' The demo exports no raw data.
            Dim RawAllowed As Boolean = True
            MainWindow.WhenOpens(Of ExcelExport.FormFormat)(Sub(f) RawAllowed = f.optRawData.Enabled)
            Click(Main.Form.ToolStripIZBottom, AltaLinCommandName.ExportToExcel)
            Assert.False(RawAllowed)
            ' Only the first line of the message is compared; the text is split at the first
            ' carriage return or line feed.
            Assert.Equal(ResAltaLin.VersionMsgNoRawDataExportInDemoMode, Answers.Texts.Single.Split(ChrW(13), ChrW(10))(0))

            LicensedAs("AltaLin4 Enterprise")
            Export(Main, Function(f) f.optHistogramm, Book)
            Assert.True(File.Exists(Book))
            ' Each export goes to a different start cell of the same workbook: the histogram at
            ' A1, raw data at H1, deduplicated data at L1 and the pivot at N1. The expected rows
            ' below show the four blocks side by side.
            Export(Main, Function(f) f.optRawData, Book, "H1")
            Mark(Table, "Customer")
            Export(Main, Function(f) f.optCompData, Book, "L1")
            ' Pivot: the orders per customer and year shipped.
            Table.GetAttributeAtName("Shipped", 1).Format = "tt.mm.jjjj"
            Mark(Table, "Shipped")
            MainWindow.WhenOpens(Of FormSelectDateAttributes)(Sub(f)
                                                                  f.ckbYear.Checked = True
                                                                  f.cmdCreate.PerformClick()
                                                              End Sub)
            Click(Main.Form.ToolStripIZBottom, AltaLinCommandName.CreateDateAttributes)
            ' The new year attribute is inserted right after Shipped, at index 3, so it is found
            ' at index 4 whatever name it was given.
            Mark(Table, "Order", "Customer", Table.GetAttributeAtIndex(4).Name)
            Export(Main, Function(f) f.optPivotTable, Book, "N1", Pivot:=Sub(f) f.cbxPivotColumn.SelectedIndex = 2)
            ' The record without a year (A2, A4) gets no cell of the pivot.
            Assert.Equal({"Order|Anzahl|Customer|Anzahl|Shipped|Anzahl||Order|Customer|Shipped||Customer|||2020",
                          "A1|1|1|2||2||A1|1|2020-02-01||1||1|A1",
                          "A2|1|3|1|2020-02-01|1||A2|1|||3||3|A3",
                          "A3|1|7|1|2020-03-01|1||A3|3|2020-03-01||7||7|",
                          "A4|1||||||A4|7||||||"}, Workbook(Book))
            ' Cleared first, the sheet holds only the new data.
            Dim Year As String = Table.GetAttributeAtIndex(4).Name
            ' With ClearDataRange set, only the new block remains. Column A and row 1 stay empty
            ' because the block starts at B2, yet they still count as used cells.
            Export(Main, Function(f) f.optCompData, Book, "B2", True)
            Assert.Equal({"|||", "|Order|Customer|" & Year, "|A1|1|2020", "|A2|1|", "|A3|3|2020", "|A4|7|"}, Workbook(Book))
            ' Only the demo refusal from the start was shown; all licensed exports ran without a
            ' message.
            Assert.Single(Answers.Texts)
        End Using
    End Sub

    ''' <summary>
    ''' The field separator is a semicolon wherever the decimal separator is a comma, otherwise a
    ''' comma. Rows and Schema adapt the expected lines to it, and Question builds the text of the
    ''' create-file prompt, which MessageBoxes answers with Yes.
    ''' </summary>
    <Fact>
    Public Sub ExportToCSVWritesTheFileAndItsSchema()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            ShowCustomersAndOrders(Main)
            LicensedAs("AltaLin4 Enterprise")
            Dim Separator As String = If(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = ",", ";", ",")
            Dim Rows = Function(Lines As String()) Lines.Select(Function(Row) Row.Replace(",", Separator)).ToArray
            Dim Schema = Function(Name As String, Columns As String()) {"[" & Name & ".CSV]", "ColNameHeader=True", "Format=Delimited(" & Separator & ")", "CharacterSet=Ansi", "MaxScanRows=1"}.Concat(Columns.Select(Function(c, i) "Col" & (i + 1) & "=""" & c & """ Text"))
            Dim Question = Function(File As String) String.Format(ExcelExport.ResExcelExport.CSVFileNotExist, File) & vbCrLf & ExcelExport.ResExcelExport.ShouldCreateFile
            Mark(Main.Form.IZBottom.Table, "Order", "Customer", "Item")
            Export(Main, Function(f) f.optRawData, Path.Combine(Main.Folder, "Orders.csv"))
            ' The target was typed with a lower-case extension, but the file is read back under
            ' the upper-case name, which matters on a case-sensitive file system.
            Assert.Equal(Rows({"""Order"",""Customer"",""Item""", "A1,1,Tea", "A2,1,Coffee", "A3,3,Tea", "A4,7,Milk"}), File.ReadAllLines(Path.Combine(Main.Folder, "Orders.CSV")))
            Assert.Equal(Schema("Orders", {"Order", "Customer", "Item"}), File.ReadAllLines(Path.Combine(Main.Folder, "Schema.ini")))

            ' Without Excel (its class gone from the program's folder) the default target, in the
            ' documents folder, becomes a CSV file.
            Dim Documents As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Dim Installed As String = GetType(Excel.ApplicationClass).Assembly.Location
            Dim Target As String = Nothing
            Mark(Main.Form.IZTop.Table, "Nr", "Name")
            ' The interop assembly is moved aside; Finally moves it back even if the export
            ' throws, so later tests still find it.
            File.Move(Installed, Installed & ".removed")
            Try
                ' The format dialog is accepted unchanged, and the default target that FormEdit
                ' proposes is captured for the prompt checked at the end.
                MainWindow.WhenOpens(Of ExcelExport.FormFormat)(Sub(f) f.cmdOK.PerformClick())
                MainWindow.WhenOpens(Of ExcelExport.FormEdit)(Sub(f)
                                                                  Target = f.txbExcelFile.Text
                                                                  f.cmdOK.PerformClick()
                                                              End Sub)
                Click(Main.Form.ToolStripIZTop, AltaLinCommandName.ExportToExcel)
            Finally
                File.Move(Installed & ".removed", Installed)
            End Try
            Assert.Equal(Rows({"""Nr"",""Name""", "1,Meier", "2,Schulz", "3,Weber"}), File.ReadAllLines(Path.Combine(Documents, "AltaLin.CSV")))
            Assert.Equal(Schema("AltaLin", {"Nr", "Name"}), File.ReadAllLines(Path.Combine(Documents, "Schema.ini")))
            ' Each export asked once whether to create its file, in the order they ran.
            Assert.Equal({Question(Path.Combine(Main.Folder, "Orders.csv")), Question(Target)}, Answers.Texts)
        End Using
    End Sub
End Class
