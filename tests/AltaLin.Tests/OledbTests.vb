Imports System.Data.Odbc
Imports AltaLin.Datacontainer

''' <summary>
''' OLEDB containers through their ODBC branch (provider MSDASQL, unixodbc and the SQLite ODBC driver),
''' the query builder, the Data Link dialog and AdressPLUS containers, each begun from FormMain.
''' </summary>
Public Class OledbTests

    ''' <summary>A small SQLite database of its own, made through ODBC; returns the OLE DB connection string.</summary>
    Private Shared Function NewDatabase(ByVal Folder As String, Optional ByVal Extra As String = "") As String
        ' The file has a fixed name in Folder, and CREATE TABLE has no IF NOT EXISTS, so the
        ' helper expects one call per folder: a second call in the same folder would find the
        ' table already there.
        Dim sFile As String = Path.Combine(Folder, "kunden.db")
        ' The ODBC connection names the SQLite3 driver directly. The returned string reaches the
        ' same driver through MSDASQL, so the rows written here are the ones the containers read
        ' later.
        Using cn As New OdbcConnection("Driver=SQLite3;Database=" & sFile)
            cn.Open()
            ' The tests' expected values are traced against these three rows: names Meier, Schulz,
            ' Weber, towns Bonn, Köln, Ulm. For example, Id > 1 keeps Schulz and Weber, and Ort <>
            ' 'Ulm' keeps Meier and Schulz.
            For Each sSQL As String In {"CREATE TABLE Kunden (Id INTEGER, Name TEXT, Ort TEXT)",
                                        "INSERT INTO Kunden VALUES (1, 'Meier', 'Bonn'), (2, 'Schulz', 'Köln'), (3, 'Weber', 'Ulm')"}
                Using cmd As New OdbcCommand(sSQL, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' Extra is put in as it stands between the provider and Extended Properties, so it must
        ' carry its own trailing semicolon. For example, "Password=geheim;" gives
        ' Provider=MSDASQL;Password=geheim;Extended Properties="Driver=SQLite3;Database=…". The
        ' quotes keep the inner semicolons inside one value.
        Return "Provider=MSDASQL;" & Extra & "Extended Properties=""Driver=SQLite3;Database=" & sFile & """"
    End Function

    ''' <summary>Types a connection string into the Data Link dialog (stand-in) and confirms it; keeps the string it showed.</summary>
    Friend Shared Sub WhenDataLink(ByVal ConnectionString As String, Optional ByVal Shown As List(Of String) = Nothing)
        ' The dialog is matched by its caption, not by its form type. The handler is arranged
        ' before the caller clicks the button that opens the dialog.
        MainWindow.WhenOpens(Function(f) f.Text = "Data Link Properties",
                             Sub(f)
                                 ' Single throws unless the dialog holds exactly one TextBox, so a
                                 ' change in the dialog's controls fails the test at once.
                                 Dim box As TextBox = f.Controls.OfType(Of TextBox).Single
                                 ' The text the dialog was given is recorded before it is
                                 ' overwritten; tests use this to check which connection string a
                                 ' form handed to the dialog.
                                 If Shown IsNot Nothing Then Shown.Add(box.Text)
                                 box.Text = ConnectionString
                                 ' Confirms through the form's AcceptButton, the same path that
                                 ' pressing Enter takes.
                                 f.AcceptButton.PerformClick()
                             End Sub)
    End Sub

    ''' <summary>
    ''' A ToolBarButton has no PerformClick, so the protected OnButtonClick of the ToolBar is
    ''' invoked by reflection. It raises ButtonClick for that button as a real click would.
    ''' </summary>
    Friend Shared Sub ClickToolBar(ByVal Bar As ToolBar, ByVal Button As ToolBarButton)
        ' GetMethod returns Nothing if the name is not found, and Invoke on Nothing then throws a
        ' NullReferenceException.
        GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Bar, {New ToolBarButtonClickEventArgs(Button)})
    End Sub

    ''' <summary>The values of the table's column Name, record by record.</summary>
    Friend Shared Function Column(ByVal Table As AxTable.ITable, ByVal Name As String) As String()
        Dim Values As New List(Of String), Records As AxTable.IRecordIterator = Table.GetAllRecords
        ' Start comes before the loop. Each MoveNext then gives the next record, and the loop runs
        ' exactly Records.Count times rather than testing for an end.
        Records.Start()
        For i As Integer = 1 To Records.Count
            ' The attribute is looked up by name, so the result does not depend on where the
            ' column sits in the table.
            Values.Add(CStr(Records.MoveNext.Value(Table.GetAttributeAtName(Name, 1))))
        Next
        Return Values.ToArray
    End Function

    ''' <summary>Adds an OLEDB container with a connection string typed into the Data Link dialog.</summary>
    Friend Shared Sub AddOledb(ByVal Main As MainWindow, ByVal Name As String, ByVal Connection As String, ByVal SQL As String, Optional ByVal Work As Action(Of OLEDB.FormDataSource) = Nothing)
        ' All steps run inside the container's data-source form, in this order: name, connection
        ' string, SQL, optional extra work, then OK.
        AddContainer(Of OLEDB.FormDataSource)(Main, MainType.OLEDB, Sub(f)
                                                             f.txbDataName.Text = Name
                                                             ' Both handlers are arranged before the click that
                                                             ' starts them. The connection form comes first and
                                                             ' is continued with its default choice; after that
                                                             ' the Data Link dialog receives Connection.
                                                             MainWindow.WhenOpens(Of OLEDB.FormOLEDBConnection)(Sub(c) c.ButtonContinue.PerformClick())
                                                             WhenDataLink(Connection)
                                                             f.cmdNewConnectionString.PerformClick()
                                                             f.txbSQLQuery.Text = SQL
                                                             ' Work runs once name, connection and SQL are all
                                                             ' set and before OK, so it can test the query or
                                                             ' read the schema against the finished settings.
                                                             If Work IsNot Nothing Then Work(f)
                                                             f.cmdOK.PerformClick()
                                                         End Sub)
    End Sub

    ''' <summary>Shows the container of the project's node Index in the bottom table.</summary>
    Friend Shared Sub ShowAtBottom(ByVal Main As MainWindow, ByVal Index As Integer)
        ' Child node 0 of the project is the "add data" entry, so containers start at index 1, and
        ' Index 1 is the first container added.
        Main.Form.tvProject.SelectedNode = Main.Form.tvProject.Nodes(0).Nodes(Index)
        Main.Form.MenuItemShowDataAtBottom.PerformClick()
    End Sub

    <Fact>
    Public Sub AddOledbContainerShowsPreviewSchemaAndRows()
        ' Answers replies Yes to each message box and keeps the box texts in Answers.Texts for the
        ' asserts after the form has closed.
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            NewProject(Main, "Oledb")
            ' Preview and Tree are filled inside the form's handler and checked only after
            ' AddOledb has returned.
            Dim Preview As New List(Of String), Tree As Integer = 0
            AddOledb(Main, "Kunden", NewDatabase(Main.Folder), "SELECT Id, Name, Ort FROM Kunden",
                     Sub(f)
                         ' Testing the query fills lvData. SubItems(2) is the third column, Name,
                         ' because SubItems(0) holds the item's own text, the Id.
                         f.cmdTestQuery.PerformClick()
                         For Each Item As ListViewItem In f.lvData.Items
                             Preview.Add(Item.SubItems(2).Text)
                         Next
                         ' For an ODBC source, reading the scheme shows a message instead of a
                         ' structure. GetNodeCount(True) counts all levels, so 1 means the tree
                         ' holds a single node.
                         ClickToolBar(f.ToolBar, f.btnReadDataSourceScheme)
                         Tree = f.tvDataSource.GetNodeCount(True)
                     End Sub)
            Assert.Equal({"Meier", "Schulz", "Weber"}, Preview)
            ' The schema tree: an ODBC source says that it gives no structure (OLE DB sources list tables and columns).
            Assert.Equal(OLEDB.ResOLEDB.MessageCantGetDatabaseStructureFromODBCSource, Answers.Texts.Last)
            Assert.Equal(1, Tree)

            ' The tree node's text joins the main type and the container name.
            Assert.Equal("OLEDB [Kunden]", Main.Form.tvProject.Nodes(0).Nodes(1).Text)
            ShowAtBottom(Main, 1)
            ' The bottom table is checked column by column by name, Name and then Ort, against the
            ' three inserted rows.
            Assert.Equal({"Meier", "Schulz", "Weber"}, Column(Main.Form.IZBottom.Table, "Name"))
            Assert.Equal({"Bonn", "Köln", "Ulm"}, Column(Main.Form.IZBottom.Table, "Ort"))
        End Using
    End Sub

    <Fact>
    Public Sub EditDataSourceKeepsItsPasswordEncodedInTheProjectFile()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            ' The password goes in as an extra key before Extended Properties, so it is part of
            ' the string the Data Link dialog receives and the container stores.
            Dim sConnection As String = NewDatabase(Main.Folder, "Password=geheim;")
            NewProject(Main, "Passwort")
            AddOledb(Main, "Kunden", sConnection, "SELECT Name FROM Kunden")
            Main.Form.MenuItemSaveProject.PerformClick()
            ' Saved joins every file whose name starts with the project name, so the password is
            ' searched for in the project file and all its companion files.
            Dim Saved As String = String.Concat(Directory.GetFiles(Main.Folder, "Passwort*").Select(Function(f) File.ReadAllText(f)))
            ' The plain password must appear nowhere in the saved files, while its encoded form
            ' made with the key "AltaLin2" must appear.
            Assert.DoesNotContain("geheim", Saved)
            Assert.Contains(New GarraLia("AltaLin2").Encode("geheim"), Saved)

            ' Reopened, the edit shows the password in plain text in the Data Link dialog.
            Main.Form.CommandProjectOpen(Path.Combine(Main.Folder, "Passwort.proj"))
            Dim Shown As New List(Of String)
            ' The reopened container is selected so that Edit Data Source opens its form.
            Main.Form.tvProject.SelectedNode = Main.Form.tvProject.Nodes(0).Nodes(1)
            ' The data-source handler is arranged before the menu click. Inside it, the Data Link
            ' handler is arranged before "change" is clicked, so each handler answers in the order
            ' the forms open.
            MainWindow.WhenOpens(Of OLEDB.FormDataSource)(Sub(f)
                                                              WhenDataLink(sConnection, Shown)
                                                              f.cmdChangeConnectionString.PerformClick()
                                                              f.txbSQLQuery.Text = "SELECT Name FROM Kunden WHERE Ort <> 'Ulm'"
                                                              f.cmdOK.PerformClick()
                                                          End Sub)
            Main.Form.MenuItemEditDataSource.PerformClick()
            ' Shown holds only the string the dialog showed on "change". That string has the
            ' password back in plain text, with its value put in quotes.
            Assert.Contains("Password=""geheim""", Shown.Single)
            ShowAtBottom(Main, 1)
            ' Ort <> 'Ulm' drops Weber and leaves Meier and Schulz, which shows that the edited
            ' SQL was kept.
            Assert.Equal({"Meier", "Schulz"}, Column(Main.Form.IZBottom.Table, "Name"))
        End Using
    End Sub

    <Fact>
    Public Sub QueryBuilderGivesItsSQLBackToTheDataSourceForm()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            NewProject(Main, "Abfrage")
            ' Rows and Query are written in the nested handlers and read after AddOledb returns.
            Dim Rows As Integer = 0, Query As String = ""
            AddOledb(Main, "Kunden", NewDatabase(Main.Folder), "SELECT * FROM Kunden",
                     Sub(f)
                         ' The query builder opens from the cmdEditQuery click, so its handler
                         ' must be arranged first.
                         MainWindow.WhenOpens(Of OLEDB.FormQueryBuilder)(Sub(q)
                                                                             ' Setting SQL here replaces the "SELECT * FROM
                                                                             ' Kunden" that the form held.
                                                                             q.QueryBuilder.SQL = "SELECT Name FROM Kunden WHERE Id > 1"
                                                                             ' The data tab is selected before dgData is read. Of
                                                                             ' Ids 1 to 3, only 2 and 3 pass Id > 1, so Rows is
                                                                             ' 2.
                                                                             q.TabControl.SelectedTab = q.tabData
                                                                             Rows = CType(q.dgData.DataSource, DataTable).Rows.Count
                                                                             ' The builder's OK sits on a ToolBar, so it is
                                                                             ' clicked through ClickToolBar.
                                                                             ClickToolBar(q.ToolBar, q.btnOK)
                                                                         End Sub)
                         f.cmdEditQuery.PerformClick()
                         ' This is read after the builder has closed, so it shows the SQL the
                         ' builder handed back to the form.
                         Query = f.txbSQLQuery.Text
                     End Sub)
            Assert.Equal(2, Rows)
            Assert.Equal("SELECT Name FROM Kunden WHERE Id > 1", Query)
            ShowAtBottom(Main, 1)
            Assert.Equal({"Schulz", "Weber"}, Column(Main.Form.IZBottom.Table, "Name"))
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionFormBuildsExcelAndTextStringsAndWritesSchemaIni()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            NewProject(Main, "Dateien")
            ' sText lies in Main.Folder, so the text connection string names the folder as its
            ' Data Source, and schema.ini is written there.
            Dim Strings As New List(Of String), sText As String = Path.Combine(Main.Folder, "kunden.csv")
            ' Choose arranges the connection-form handler, fills the form through Fill, continues,
            ' and records the string the data-source form holds afterwards. There is one call per
            ' file type.
            Dim Choose As Action(Of OLEDB.FormDataSource, Action(Of OLEDB.FormOLEDBConnection)) =
                Sub(f, Fill)
                    MainWindow.WhenOpens(Of OLEDB.FormOLEDBConnection)(Sub(c)
                                                                           Fill(c)
                                                                           c.ButtonContinue.PerformClick()
                                                                       End Sub)
                    ' No Data Link dialog is arranged for these choices; the connection form
                    ' builds the string itself.
                    f.cmdNewConnectionString.PerformClick()
                    Strings.Add(f.txbConnectionString.Text)
                End Sub
            ' Opening these strings needs the Jet/ACE OLE DB providers (Windows), so the form is cancelled.
            AddContainer(Of OLEDB.FormDataSource)(Main, MainType.OLEDB, Sub(f)
                                                                Choose(f, Sub(c)
                                                                              ' The path is set before the radio button is
                                                                              ' checked. Format index 1 comes out as "Excel
                                                                              ' 8.0;IMEX=1" in the first expected string.
                                                                              c.TextBoxExcelFile.Text = "C:\Daten\Kunden.xls"
                                                                              c.RadioButtonExcel.Checked = True
                                                                              c.ComboBoxExcelFomat.SelectedIndex = 1
                                                                          End Sub)
                                                                Choose(f, Sub(c)
                                                                              c.TextBoxExcel2007File.Text = "C:\Daten\Kunden.xlsx"
                                                                              ' No format is chosen here, yet the string carries
                                                                              ' EXCEL 12.0 XML with HDR=YES and IMEX=1.
                                                                              c.RadioButtonExcel2007.Checked = True
                                                                          End Sub)
                                                                Choose(f, Sub(c)
                                                                              c.TextBoxTextFile.Text = sText
                                                                              c.RadioButtonTextFile.Checked = True
                                                                              ' Format index 2, header on and coding index 3 reach
                                                                              ' schema.ini as Format=Delimited(,),
                                                                              ' ColNameHeader=True and CharacterSet=65001, as the
                                                                              ' later assert shows.
                                                                              c.ComboBoxTextFormat.SelectedIndex = 2
                                                                              c.CheckBoxTextFileHDRYes.Checked = True
                                                                              c.ComboBoxTextCoding.SelectedIndex = 3
                                                                          End Sub)
                                                                f.cmdCancel.PerformClick()
                                                            End Sub)
            ' The text string holds only "Text;" as its properties; the format, header and coding
            ' details go into schema.ini instead.
            Assert.Equal({"Provider=""Microsoft.Jet.OLEDB.4.0"";Data Source=""C:\Daten\Kunden.xls"";Extended Properties=""Excel 8.0;IMEX=1""",
                          "Provider=""Microsoft.ACE.OLEDB.12.0"";Data Source=""C:\Daten\Kunden.xlsx"";Extended Properties=""EXCEL 12.0 XML;HDR=YES;IMEX=1""",
                          "Provider=""Microsoft.Jet.OLEDB.4.0"";Data Source=""" & Main.Folder & """;Extended Properties=""Text;"""}, Strings)
            ' schema.ini has a section named after the file, [kunden.csv], followed by its
            ' settings. The csv file itself is never written.
            Assert.Equal({"[kunden.csv]", "Format=Delimited(,)", "ColNameHeader=True", "CharacterSet=65001"}, File.ReadAllLines(Path.Combine(Main.Folder, "schema.ini")))
            Assert.Equal(1, Main.Form.tvProject.Nodes(0).Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DataLinkDialogEditsTheConnectionStringOfBothDataSourceForms()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            NewProject(Main, "DataLink")
            ' One database serves both forms; only the OLEDB container ever connects to it.
            Dim sConnection As String = NewDatabase(Main.Folder)
            Dim Shown As New List(Of String), Edited As String = ""
            ' OLEDB's copy: "change" shows the string the form holds and takes the one typed.
            AddOledb(Main, "Kunden", sConnection.Replace("SQLite3", "Falsch"), "SELECT Name FROM Kunden",
                     Sub(f)
                         ' Within Work and before OK, "change" opens the dialog with the broken
                         ' string and replaces it with sConnection.
                         WhenDataLink(sConnection, Shown)
                         f.cmdChangeConnectionString.PerformClick()
                     End Sub)
            ShowAtBottom(Main, 1)
            ' All three rows are read, so the corrected string was kept rather than the one with
            ' the wrong driver.
            Assert.Equal({"Meier", "Schulz", "Weber"}, Column(Main.Form.IZBottom.Table, "Name"))

            ' AdressPLUS's copy, on the ADL tab of its data-source form: "new" starts from the SQL Server provider.
            AddContainer(Of AdressPLUS.FormDataSource)(Main, MainType.AdressPLUS, Sub(f)
                                                                     ' The ADL tab is selected before "new" is clicked.
                                                                     f.TabControl.SelectedTab = f.tpADLDatabase
                                                                     ' The dialog is given a full SQL Server string with
                                                                     ' a password. The form is cancelled after the string
                                                                     ' is read, so no second container is added.
                                                                     WhenDataLink("Provider=SQLOLEDB.1;Data Source=srv;Initial Catalog=adl;User ID=sa;Password=geheim", Shown)
                                                                     f.cmdNewConnectionString.PerformClick()
                                                                     Edited = f.txbConnectionString.Text
                                                                     f.cmdCancel.PerformClick()
                                                                 End Sub)
            ' Shown(0) comes from the OLEDB form and Shown(1) from the AdressPLUS form, in the
            ' order of the calls.
            Assert.Contains("Driver=Falsch;", Shown(0))
            ' On "new", the AdressPLUS form gives the dialog only the quoted provider.
            Assert.Equal("Provider=""SQLOLEDB.1""", Shown(1))
            ' The form holds every value quoted and the password in its "AltaLin2" encoded form,
            ' while the OLEDB form's dialog showed the password in plain text.
            Assert.Equal("Provider=""SQLOLEDB.1"";Data Source=""srv"";Initial Catalog=""adl"";User ID=""sa"";Password=""" & New GarraLia("AltaLin2").Encode("geheim") & """", Edited)
        End Using
    End Sub

    <Fact>
    Public Sub AdressPlusFormChecksBothTabsAndItsContainersKeepTheirDomains()
        Using Main As New MainWindow, Answers As New MessageBoxes(DialogResult.Yes)
            NewProject(Main, "Adressen")
            ' Its form checks each tab before it connects; connecting and reading the tables need OLE DB (Windows).
            Dim Errors As New List(Of String)
            AddContainer(Of AdressPLUS.FormDataSource)(Main, MainType.AdressPLUS, Sub(f)
                                                                     ' The ADR tab is checked first, with a file path
                                                                     ' that is never created.
                                                                     f.TabControl.SelectedTab = f.tpADRDatabase
                                                                     f.txbADRFile.Text = Path.Combine(Main.Folder, "fehlt.adr")
                                                                     ' After each OK, the error text is read from the
                                                                     ' ErrorProvider for the box that was checked.
                                                                     f.cmdOK.PerformClick()
                                                                     Errors.Add(f.ErrorProvider.GetError(f.txbADRFile))
                                                                     ' On the ADL tab the connection string was never
                                                                     ' filled in, so OK reports that it is missing.
                                                                     f.TabControl.SelectedTab = f.tpADLDatabase
                                                                     f.cmdOK.PerformClick()
                                                                     Errors.Add(f.ErrorProvider.GetError(f.txbConnectionString))
                                                                     ' Cancel leaves the project without an AdressPLUS
                                                                     ' container, so its container count is still 0 for
                                                                     ' the loop below.
                                                                     f.cmdCancel.PerformClick()
                                                                 End Sub)
            Assert.Equal({AdressPLUS.ResAdressPLUS.ErrorProviderDatabaseFileDoesNotExist, AdressPLUS.ResAdressPLUS.ErrorProviderConnectionStringMissing}, Errors)

            ' The containers that its manager makes from the tables, as the project file gives them back.
            Dim Domains As AdressPLUS.DomainTypes() = {AdressPLUS.DomainTypes.Address, AdressPLUS.DomainTypes.Contact, AdressPLUS.DomainTypes.Keyword, AdressPLUS.DomainTypes.Additional03}
            For Each dc As AdressPLUS.ContainerBase In {New AdressPLUS.ContainerAddress, New AdressPLUS.ContainerContact, New AdressPLUS.ContainerKeyword, New AdressPLUS.ContainerAdditional}
                ' The domain is picked by the current container count. The count starts at 0, so
                ' the n-th container gets Domains(n): Address, Contact, Keyword, then
                ' Additional03.
                dc.Domain = Domains(g_CurrentProject.DataContainer.Count)
                CType(dc, IDataContainer).SourceName = "Kunden"
                CType(dc, IDataContainer).SourceString = "Provider=""Microsoft.Jet.OLEDB.4.0"";Data Source=""kunden.adr"""
                ' DataName is the domain's name, so each container can be told apart after it is
                ' reopened.
                CType(dc, IDataContainer).DataName = dc.Domain.ToString
                ' The containers are added straight to the project's list, without going through a
                ' form.
                g_CurrentProject.DataContainer.Add(CType(dc, IDataContainer))
            Next
            ' IsChanged is set by hand because no form recorded these adds.
            g_CurrentProject.IsChanged = True
            Main.Form.MenuItemSaveProject.PerformClick()
            Main.Form.CommandProjectOpen(Path.Combine(Main.Folder, "Adressen.proj"))
            ' After reopening, the domains come back in the same order, so each container kept its
            ' own domain.
            Assert.Equal(Domains, g_CurrentProject.DataContainer.Cast(Of AdressPLUS.ContainerBase).Select(Function(dc) dc.Domain).ToArray)
            ' The four containers show as four child nodes under the single node at index 1.
            Assert.Equal(4, Main.Form.tvProject.Nodes(0).Nodes(1).Nodes.Count)
        End Using
    End Sub

End Class
