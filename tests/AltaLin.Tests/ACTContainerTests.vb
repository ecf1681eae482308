Imports System.Data.SqlClient
Imports System.Reflection
Imports AltaLin.Datacontainer
Imports AltaLin.Datacontainer.ACT7

''' <summary>
''' ACT! containers against the database server stand-in (stubs/ACTDatabaseServer, started by tests/run)
''' with its demo database Demo/ACTDemo.pad, login Demo / demo.
''' </summary>
Public Class ACTContainerTests

    <Fact>
    Public Sub AddACTDataSourceChecksTheLoginAndShowsAllContainersInTheTree()
        Using Main As New MainWindow
            Dim Shown As String = Nothing, WrongLogin As String = Nothing
            AddACTDataSource(Main, Sub(f)
                                       LogOn(f, PadFile, "wrong")
                                       WrongLogin = f.ErrorProvider.GetError(f.txbUserName)
                                       LogOn(f, PadFile, "demo")
                                       Shown = f.txbHostName.Text & "|" & f.txbDatabaseName.Text & "|" & f.txbDatabaseVersion.Text & "|" & f.ErrorProvider.GetError(f.txbUserName)
                                   End Sub)
            Assert.Equal(ResACTDatabase.ErrorProviderPleaseEnterAValidUserName, WrongLogin)
            Assert.Equal("localhost\ACT7|ACTDemo|14.0.0.0|", Shown)

            Dim Database As TreeNode = DatabaseNode(Main)
            Assert.Equal("[ACTDemo]  localhost_ACT7", Database.Text)
            Dim Tree As String = String.Join(";", Database.Nodes.Cast(Of TreeNode).Select(Function(c) c.Text & ":" & String.Join(",", c.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))))
            Assert.Equal("ACT Contact:ACT,ACT History,ACT Notes,ACT Activity,ACT Opportunity,ACT Accessor;" & _
                         "ACT Company:ACT,ACT History,ACT Notes,ACT Activity,ACT Opportunity,ACT Accessor;" & _
                         "ACT Group:ACT,ACT History,ACT Notes,ACT Activity,ACT Opportunity,ACT Accessor;" & _
                         "ACT Opportunity All:ACT,ACT History,ACT Notes,ACT Activity,ACT Accessor", Tree)
            Assert.Equal(23, g_CurrentProject.DataContainer.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Sets the process time zone to Berlin so the local times in the rows match the expected
    ''' values built with `New Date(...).ToString`, and restores the previous zone in `Finally` even
    ''' when an assertion fails.
    ''' </summary>
    <Fact>
    Public Sub EachKindShowsTheRowsOfTheDemoDatabaseInATable()
        ' `TimeZone` caches its current zone in this private static field; setting it to `Nothing`
        ' together with `TimeZoneInfo.ClearCachedData` makes both `TimeZone.CurrentTimeZone` and
        ' `TimeZoneInfo` read `TZ` again.
        Dim ZoneField As FieldInfo = GetType(TimeZone).GetField("currentTimeZone", BindingFlags.NonPublic Or BindingFlags.Static)
        ' Keeps the previous value of `TZ`, which may be `Nothing`, so `Finally` can put it back
        ' unchanged.
        Dim Zone As String = Environment.GetEnvironmentVariable("TZ")
        ' ACT! keeps UTC; the tables show local time, here that of Berlin (winter +1 h, summer +2 h).
        Environment.SetEnvironmentVariable("TZ", "Europe/Berlin")
        ' Both caches are cleared after `TZ` changes; clearing them before would let the old zone
        ' be cached again.
        TimeZoneInfo.ClearCachedData()
        ZoneField.SetValue(Nothing, Nothing)
        Try
            ' `MessageBoxes` collects the texts of the message boxes shown while it lives; `Texts`
            ' is checked at the end.
            Using Main As New MainWindow, Boxes As New MessageBoxes
                AddACTDataSource(Main)
                Dim Counts As New List(Of String)
                ' Shows every child container of every category in tree order; `Count - 1` drops
                ' the header row, so each entry is the number of data rows.
                For Each Category As TreeNode In DatabaseNode(Main).Nodes
                    For Each Node As TreeNode In Category.Nodes
                        Counts.Add(ShowInTopTable(Main, Category.Text, Node.Text).Count - 1 & "")
                    Next
                Next
                ' Groups the 23 counts at the offsets 0, 6, 12 and 18, taking six per group but
                ' five from 18, so the string mirrors the tree. For example, "5,4,2,3,3,3" are the
                ' contact category's six children, from the contacts themselves to the accessors.
                Assert.Equal("5,4,2,3,3,3;4,2,1,1,3,3;4,1,1,1,2,3;3,2,1,1,3", String.Join(";", {0, 6, 12, 18}.Select(Function(i) String.Join(",", Counts.Skip(i).Take(If(i = 18, 5, 6))))))

                ' With only a category, `ShowInTopTable` returns the category's own rows, header
                ' first; the type column shows the number and its label, as in "1 (User)".
                Assert.Equal({"CONTACTID|Contact|Type",
                              "10000000-0000-0000-0000-000000000001|Demo User|1 (User)",
                              "10000000-0000-0000-0000-000000000002|Anna Berger|0 (Contact)",
                              "10000000-0000-0000-0000-000000000003|Max Huber|0 (Contact)",
                              "10000000-0000-0000-0000-000000000004|Eva Klein|0 (Contact)",
                              "10000000-0000-0000-0000-000000000005|Chris Miller|1 (User)"}, ShowInTopTable(Main, "ACT Contact"))
                ' Index 1 is the first data row after the header; the expected date goes through
                ' `ToString`, so it follows the current culture and the Berlin zone set above.
                Assert.Equal("40000000-0000-0000-0000-000000000001|Offer follow-up|" & New Date(2024, 2, 5, 10, 0, 0).ToString & "|Call Completed|Call|10000000-0000-0000-0000-000000000002",
                             ShowInTopTable(Main, "ACT Contact", "ACT History")(1))
                Assert.Equal("60000000-0000-0000-0000-000000000001|1|" & New Date(2024, 4, 2, 10, 30, 0).ToString & "|Call about delivery dates|Call|10000000-0000-0000-0000-000000000002|Demo User|0 (Accepted)|",
                             ShowInTopTable(Main, "ACT Contact", "ACT Activity")(1))
                Assert.Equal("50000000-0000-0000-0000-000000000002|" & New Date(2024, 2, 13, 11, 0, 0).ToString & "|Credit limit raised to 50.000 EUR.|20000000-0000-0000-0000-000000000001",
                             ShowInTopTable(Main, "ACT Company", "ACT Notes")(1))
                ' Index 2 is the second data row; the empty field between the contact ID and the
                ' company ID is an empty value in that row.
                Assert.Equal("70000000-0000-0000-0000-000000000002|Service contract 2024|10000000-0000-0000-0000-000000000003||20000000-0000-0000-0000-000000000002|Order",
                             ShowInTopTable(Main, "ACT Opportunity All")(2))
                Assert.Empty(Boxes.Texts)
            End Using
        Finally
            ' Restores `TZ` and clears both caches again, so later tests see the zone they started
            ' with.
            Environment.SetEnvironmentVariable("TZ", Zone)
            TimeZoneInfo.ClearCachedData()
            ZoneField.SetValue(Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts 1200 contacts directly into the database, so together with the five demo contacts
    ''' the table would have 1205 rows. It checks that the table stops at 1000 and shows one message
    ''' box about the licence.
    ''' </summary>
    <Fact>
    Public Sub TheDemoLicenceShowsAtMost1000Contacts()
        Using Connection As New SqlConnection("Data Source=localhost\ACT7;Initial Catalog=ACTDemo;User ID=" & ResACTSQLConnection.ConstSQLUserName)
            Connection.Open()
            ' The recursive CTE yields `i` from 1 to `@Count`; `printf` pads `i` to 12 digits, so
            ' `i` = 7 gives the ID `C0000000-0000-0000-0000-000000000007`. Every generated ID
            ' shares the prefix that the cleanup deletes by.
            Dim Command As New SqlCommand("INSERT INTO TBL_CONTACT (CONTACTID, FULLNAME, TYPENUM) WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < @Count) " & _
                                          "SELECT printf('C0000000-0000-0000-0000-%012d', i), 'Contact ' || i, 0 FROM n", Connection)
            Command.Parameters.AddWithValue("@Count", 1200)
            Command.ExecuteNonQuery()
            Try
                Using Main As New MainWindow, Boxes As New MessageBoxes
                    AddACTDataSource(Main)
                    ' 1001 rows are 1000 contacts plus the header row.
                    Assert.Equal(1001, ShowInTopTable(Main, "ACT Contact").Count)
                    ' Exactly one message: the demo restriction text, a CRLF, and the version
                    ' restriction naming the Basic application type.
                    Assert.Equal({ResAltaLin.VersionMsgOnly1000ACTContactsInDemoMode & vbCrLf & String.Format(ResAltaLin.VersionRestriction, License.ApplicationType.AltaLin_Basic.ToString)}, Boxes.Texts)
                End Using
            Finally
                ' Deletes by the `C0000000` prefix of the generated IDs, which the demo contact
                ' IDs seen above (starting `10000000`) do not share.
                Command = New SqlCommand("DELETE FROM TBL_CONTACT WHERE CONTACTID LIKE 'C0000000%'", Connection)
                Command.ExecuteNonQuery()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' After `SelectAttributes`, the header keeps the ID, name and link columns first, followed by
    ''' the selected fields in alphabetical order, as the expected header shows.
    ''' </summary>
    <Fact>
    Public Sub AttributesComeFromTheACTFieldCatalogue()
        Using Main As New MainWindow, Boxes As New MessageBoxes
            AddACTDataSource(Main)
            ShowInTopTable(Main, "ACT Company")
            SelectAttributes(Main)
            Dim Rows As List(Of String) = TableRows(Main.Form.IZTop)
            Assert.Equal("COMPANYID|Company|CONTACTID|Access Level|City|Company ID/Status|Contact ID|Create Date|Parent Company|Parent Company ID|Phone|Root Company|Web Site", Rows(0))
            ' Every company, with or without a parent company, once per contact of each of the two contact links.
            Assert.Equal(7, Rows.Count)
            ' The create date is expected as the stored value moved by the UTC offset of that date
            ' in the current zone. With an offset of +1 h, 12:00 becomes 13:00.
            Assert.Equal("20000000-0000-0000-0000-000000000002|Alpha Service GmbH|10000000-0000-0000-0000-000000000003|Public|Augsburg|Customer|10000000-0000-0000-0000-000000000003|" & _
                         New Date(2023, 3, 1, 12, 0, 0).Add(TimeZone.CurrentTimeZone.GetUtcOffset(New Date(2023, 3, 1, 12, 0, 0))).ToString & _
                         "|Alpha Maschinenbau GmbH|20000000-0000-0000-0000-000000000001|+49 821 555-0|Alpha Maschinenbau GmbH|www.alpha-service.example", Rows(5))
            ' Checks only the start of the row, because the rest holds a local date that depends
            ' on the process time zone.
            Assert.StartsWith("20000000-0000-0000-0000-000000000003|Beta Handel AG|10000000-0000-0000-0000-000000000004|Limited|Wien|Prospect|", Rows(6))

            ShowInTopTable(Main, "ACT Contact")
            SelectAttributes(Main)
            Rows = TableRows(Main.Form.IZTop)
            ' The contact fields include custom fields such as this one alongside the standard
            ' ones.
            Assert.Contains("|Hobby|", Rows(0))
            Assert.Contains("|Record Manager|", Rows(0))
            ' Row 2 is the second contact; the expected run of values checks that the selected
            ' fields line up with the header's columns.
            Assert.Contains("|Sailing|Customer|Berger|+49 89 1234-20|Demo|Purchasing", Rows(2))
            Assert.Contains("|K-10002|", Rows(4))
            Assert.Empty(Boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub EditTheDataSourceMovesAllContainersToTheNewServer()
        Using Main As New MainWindow, Boxes As New MessageBoxes
            AddACTDataSource(Main)
            Dim OtherPad As String = Path.Combine(Main.Folder, "ACTDemo127.pad")
            File.WriteAllText(OtherPad, "<ACTDatabase name=""ACTDemo"" host=""127.0.0.1"" />")
            Main.Form.tvProject.SelectedNode = DatabaseNode(Main)
            ' The handler is registered before the click, because the data source form opens
            ' inside `PerformClick` and must already have its handler then.
            MainWindow.WhenOpens(Of FormDataSource)(Sub(f) LogOn(f, OtherPad, "demo"))
            Main.Form.MenuItemEditDataSource.PerformClick()

            ' The warning shown before editing a data source is the only message box.
            Assert.Equal({ResAltaLin.MessageAttenttionBeforeEditDataSource}, Boxes.Texts)
            ' The node now shows the new host, with its backslash turned into an underscore as in
            ' the first test.
            Assert.Equal("[ACTDemo]  127.0.0.1_ACT7", DatabaseNode(Main).Text)
            ' Every container, not just the database node, now reports the new host with the same
            ' instance name as its source.
            Assert.All(g_CurrentProject.DataContainer.Cast(Of IDataContainer), Sub(dc) Assert.Equal("127.0.0.1\ACT7", dc.SourceName))
            ' Six rows are the header plus the five demo contacts, now read through the new host.
            Assert.Equal(6, ShowInTopTable(Main, "ACT Contact").Count)
        End Using
    End Sub

    ''' <summary>
    ''' Clicks the command twice: the first click adds a closed group of two attributes whose
    ''' is-unique values are all "yes"; the second click is refused with a message naming the group.
    ''' </summary>
    <Fact>
    Public Sub CreateTheUniqueAttributeGroupZoomsToItsYesRecordsAndRunsOnce()
        Using Main As New MainWindow, Boxes As New MessageBoxes
            AddACTDataSource(Main)
            ShowInTopTable(Main, "ACT Company")
            Click(Main.Form.ToolStripIZTop, ResACTCmdName.CreateUniqueAttributeGroup)
            Dim Table As AxTable.ITable = Main.Form.IZTop.Table
            ' The group follows the control's record number Kennung at the end: the expression, then the count per COMPANYID.
            Dim Group As AxTable.IAttributeGroup = CType(Table.GetAttributeAtIndex(Table.GetAllAttributes.Count - 3), AxTable.IAttributeGroup)
            Assert.Equal(ResACTContainer.AttributeNameUnique, Group.Name)
            Assert.False(Group.Opened)
            Assert.Equal(2, Group.Attributes.Count)
            Dim IsUnique As AxTable.IAttribute = Table.GetAttributeAtName(ResACTContainer.AttributeNameIsUnique, 1)
            Dim Values As AxTable.IAttrValueIterator = IsUnique.GetQualifiedValues
            ' `Start` positions the iterator; reading `Count` values through `MoveNext` collects
            ' all qualified values, which must be just "yes".
            Assert.True(Values.Start)
            Assert.Equal({"yes"}, Enumerable.Range(1, Values.Count).Select(Function(i) Values.MoveNext.Value.ToString))
            Assert.Empty(Boxes.Texts)

            ' The second click finds the group already present and must only show the message,
            ' adding nothing.
            Click(Main.Form.ToolStripIZTop, ResACTCmdName.CreateUniqueAttributeGroup)
            Assert.Equal({String.Format(ResACTContainer.MessageAttributeGroupAlreadyExist, ResACTContainer.AttributeNameUnique)}, Boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndReopenAProjectWithACTContainers()
        Dim Folder As String
        Using Main As New MainWindow, Boxes As New MessageBoxes
            AddACTDataSource(Main)
            ShowInTopTable(Main, "ACT Contact")
            SelectAttributes(Main)
            ' Saves the project with the selected contact attributes, so the reopened window can
            ' be compared with this one.
            Main.Form.MenuItemSaveProject.PerformClick()
            Folder = Main.Folder
            Using Reopened As New MainWindow
                ' Opens the saved project file from the first window's folder in a second window.
                Reopened.Form.CommandProjectOpen(Path.Combine(Folder, "ACTProject." & ResAltaLin.FileExtensionProject))
                Assert.Equal(23, g_CurrentProject.DataContainer.Count)
                ' Compares the number of category nodes under the database in both windows.
                Assert.Equal(DatabaseNode(Main).Nodes.Count, DatabaseNode(Reopened).Nodes.Count)
                Dim Rows As List(Of String) = ShowInTopTable(Reopened, "ACT Contact")
                ' The reopened table equals the original row for row, so the attribute selection
                ' was saved with the project.
                Assert.Equal(TableRows(Main.Form.IZTop), Rows)
                Assert.Contains("|Hobby|", Rows(0))
            End Using
            Assert.Empty(Boxes.Texts)
        End Using
    End Sub
End Class
