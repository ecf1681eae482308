Imports System.Data.SqlClient
Imports AltaLin.Datacontainer
Imports AltaLin.Datacontainer.ACT7

''' <summary>
''' Jobs that write to ACT! through the SDK stand-in (stubs/ACT/Act.Framework), against the database server stand-in
''' (stubs/ACTDatabaseServer, started by tests/run) with its demo database Demo/ACTDemo.pad; logins Demo / demo
''' (administrator) and Chris / chris. Each test puts back the tables it writes.
''' </summary>
Public Class ACTWriteTests

    ''' <summary>Runs Answer on the next form of type T shown modally (WhenOpens would also catch a form shown modeless).</summary>
    Private Shared Sub WhenModal(Of T As Form)(Answer As Action(Of T))
        ' The predicate checks both the type and `f.Modal`, so a modeless form of the same type
        ' does not take the handler.
        MainWindow.WhenOpens(Function(f) TypeOf f Is T AndAlso f.Modal, Sub(f) Answer(DirectCast(f, T)))
    End Sub

    ''' <summary>The ACT! login form with the user and password, then the protocol of the status window.</summary>
    Private Shared Function LogOnAndReadProtocol(User As String, Password As String, Optional Between As Action = Nothing, Optional ProtocolFile As String = Nothing) As Func(Of String)
        ' Set only when the status window opens later during the command; the returned function
        ' reads it then.
        Dim Protocol As String = Nothing
        ' The login handler fills in the user and password, closes the form with OK, and only then
        ' registers the status handler, so that handler can only catch a status window opened
        ' after this login.
        WhenModal(Of FormACTFrameworkerLogin)(Sub(f)
                                                  f.txbUserName.Text = User
                                                  f.txbUserPassword.Text = Password
                                                  f.DialogResult = DialogResult.OK
                                                  ' `Between` runs after the login is answered and
                                                  ' before the status handler is registered, letting a
                                                  ' test queue a dialog such as the access settings.
                                                  If Between IsNot Nothing Then Between()
                                                  WhenModal(Of FormACTFrameworkerStatus)(Sub(s)
                                                                                             Protocol = s.txbProtocol.Text
                                                                                             If ProtocolFile IsNot Nothing Then
                                                                                                 ' The file dialog answer is queued before `mnuSave`
                                                                                                 ' is clicked, so the save dialog returns
                                                                                                 ' `ProtocolFile`.
                                                                                                 WhenFileDialog(ProtocolFile)
                                                                                                 s.mnuSave.PerformClick()
                                                                                             End If
                                                                                             s.DialogResult = DialogResult.OK
                                                                                         End Sub)
                                              End Sub)
        ' The closure returns `Nothing` until the status window has been shown; call it only after
        ' the command has run.
        Return Function() Protocol
    End Function

    ''' <summary>Copies the tables a test writes and puts them back when disposed.</summary>
    Private Class DemoTables
        Implements IDisposable
        ''' <summary>
        ''' The tables to restore, kept for `Dispose`; as the first `Using` resource, the object is
        ''' disposed last, after the window has closed.
        ''' </summary>
        Private ReadOnly Tables As String()

        Public Sub New(ParamArray Tables As String())
            Me.Tables = Tables
            ' Copies each table to `SAVED_<name>` in one batch before the test writes anything.
            Execute(Tables.Select(Function(t) String.Format("CREATE TABLE dbo.SAVED_{0} AS SELECT * FROM dbo.{0};", t)))
        End Sub

        Public Shared Sub Execute(Statements As IEnumerable(Of String))
            Using Connection As New SqlConnection("Data Source=localhost\ACT7;Initial Catalog=ACTDemo;User ID=" & ResACTSQLConnection.ConstSQLUserName)
                Connection.Open()
                ' `String.Concat` joins the statements with no separator, so each statement must
                ' end with ";" itself; `Call` lets VB invoke a method directly on a `New`
                ' expression.
                Call New SqlCommand(String.Concat(Statements), Connection).ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Empties each table and copies its saved rows back by `SELECT *`, which works because
            ' the copy was made from the same table with `SELECT *`; then drops the copy.
            Execute(Tables.Select(Function(t) String.Format("DELETE FROM dbo.{0}; INSERT INTO dbo.{0} SELECT * FROM dbo.SAVED_{0}; DROP TABLE dbo.SAVED_{0};", t)))
        End Sub
    End Class

    <Fact>
    Public Sub TheLoginFormRefusesAWrongPasswordAndLogsOnWithTheRightOne()
        Using Main As New MainWindow, Boxes As New MessageBoxes(DialogResult.No)
            AddACTDataSource(Main)
            ShowInTopTable(Main, "ACT Contact", "ACT Accessor")
            ' The first attempt uses a wrong password: the protocol must report the failed log-on
            ' and must not contain the connected line.
            Dim Protocol As Func(Of String) = LogOnAndReadProtocol("Demo", "wrong")
            Click(Main.Form.ToolStripIZTop, ResACTCmdName.EditAccessors)
            Assert.Contains(String.Format(ResACTFrameworker.CantLogOnACTDatabase, "ACTDemo"), Protocol())
            ' The connected line takes the database, the host in capitals and the user.
            Assert.DoesNotContain(String.Format(ResACTFrameworker.ProtocolConnected, "ACTDemo", "LOCALHOST", "Demo"), Protocol())

            ' Logged on, the access dialog opens; cancelling it changes nothing.
            Protocol = LogOnAndReadProtocol("Demo", "demo", Sub() WhenModal(Of FormACTFrameworkerAccessSettings)(Sub(f) f.DialogResult = DialogResult.Cancel))
            Click(Main.Form.ToolStripIZTop, ResACTCmdName.EditAccessors)
            Assert.Contains(String.Format(ResACTFrameworker.ProtocolConnected, "ACTDemo", "LOCALHOST", "Demo"), Protocol())
        End Using
    End Sub

    <Fact>
    Public Sub EditAccessRightsOfTheRecordsInAnAccessorContainer()
        ' `DemoTables` restores the access list table after the test; the Professional licence is
        ' set before the data source is added.
        Using Tables As New DemoTables("TBL_CONTACT_ACL"), Main As New MainWindow, Boxes As New MessageBoxes(DialogResult.Yes)
            LicensedAs("AltaLin4 Professional")
            AddACTDataSource(Main)
            Dim Before As List(Of String) = ShowInTopTable(Main, "ACT Contact", "ACT Accessor")
            ' In the access dialog, chooses custom access, adds one user, clicks Remove with
            ' nothing selected, and confirms with OK.
            Dim Protocol As Func(Of String) = LogOnAndReadProtocol("Demo", "demo", Sub() WhenModal(Of FormACTFrameworkerAccessSettings)(
                Sub(f)
                    f.RadioButtonSetCustomAccess.Checked = True
                    f.ListBoxUser.SelectedItem = f.ListBoxUser.Items.Cast(Of Object).First(Function(a) a.ToString = "Chris Miller")
                    f.ButtonAddAccess.PerformClick()
                    ' Remove with no accessor selected (a click beside the items) removes none.
                    f.ListViewAccessor.SelectedItems.Clear()
                    f.ButtonRemoveAccess.PerformClick()
                    f.DialogResult = DialogResult.OK
                End Sub))
            Click(Main.Form.ToolStripIZTop, ResACTCmdName.EditAccessors)
            ' The protocol counts one changed contact.
            Assert.Contains(String.Format(ResACTFrameworker.ProtocolCountChanged, ResACTFrameworker.Contacts, 1), Protocol())
            ' Eva Klein was seen by Demo User and the Sales Team, now (the reload shows it) only by Chris Miller.
            Dim Eva As Func(Of List(Of String), String) = Function(Rows) String.Join(",", Rows.Where(Function(r) r.EndsWith("|10000000-0000-0000-0000-000000000004")).Select(Function(r) r.Substring(0, 36)))
            Assert.Equal("80000000-0000-0000-0000-000000000001,80000000-0000-0000-0000-000000000003", Eva(Before))
            ' `TableRows` reads the table as it stands after the command's reload, so it shows the
            ' new access list.
            Assert.Equal("80000000-0000-0000-0000-000000000002", Eva(TableRows(Main.Form.IZTop)))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteContactActivitiesOnlyAsAnACTAdministrator()
        ' Besides the activity tables, the restored tables include the link, accessor and
        ' attachment tables, all of which the deletion may touch.
        Using Tables As New DemoTables("TBL_ACTIVITY", "TBL_CONTACT_ACTIVITY", "TBL_COMPANY_ACTIVITY", "TBL_GROUP_ACTIVITY", "TBL_OPPORTUNITY_ACTIVITY",
                                      "TBL_ACCESSOR_ACTIVITY", "TBL_ACCESSOR_ACTIVITY_CLEARED", "TBL_ATTACHMENT"),
              Main As New MainWindow, Boxes As New MessageBoxes(DialogResult.Yes)
            LicensedAs("AltaLin4 Professional")
            AddACTDataSource(Main)
            ' Four rows are the header plus three activities.
            Assert.Equal(4, ShowInTopTable(Main, "ACT Contact", "ACT Activity").Count)
            ' A non-administrator login first: the protocol reports that only administrators may
            ' delete, and the table keeps its four rows.
            Dim Protocol As Func(Of String) = LogOnAndReadProtocol("Chris", "chris")
            Click(Main.Form.ToolStripIZTop, ResACTCmdName.DeleteContactActivities)
            Assert.Contains(ResACTContainer.ProtocolOnlyACTAdminsCanDeleteHistories, Protocol())
            Assert.Equal(4, TableRows(Main.Form.IZTop).Count)

            ' The administrator deletes their own two activities (one of them cleared); Chris's activity has no grantor for Demo.
            Protocol = LogOnAndReadProtocol("Demo", "demo")
            Click(Main.Form.ToolStripIZTop, ResACTCmdName.DeleteContactActivities)
            ' As administrator, two activities are deleted and one is not, leaving the header and
            ' activity `…0002`.
            Assert.Contains(String.Format(ResACTFrameworker.ProtocolCountDeleted, ResACTFrameworker.Activities, 2), Protocol())
            Assert.Contains(String.Format(ResACTFrameworker.ProtocolCountNotDeleted, ResACTFrameworker.Activities, 1), Protocol())
            Dim Rows As List(Of String) = TableRows(Main.Form.IZTop)
            Assert.Equal(2, Rows.Count)
            Assert.StartsWith("60000000-0000-0000-0000-000000000002|", Rows(1))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteContactHistories()
        Using Tables As New DemoTables("TBL_HISTORY", "TBL_CONTACT_HISTORY", "TBL_COMPANY_HISTORY", "TBL_GROUP_HISTORY", "TBL_OPPORTUNITY_HISTORY", "TBL_ATTACHMENT"),
              Main As New MainWindow, Boxes As New MessageBoxes(DialogResult.Yes)
            LicensedAs("AltaLin4 Professional")
            AddACTDataSource(Main)
            ' Five rows are the header plus four histories, and all four are deleted.
            Assert.Equal(5, ShowInTopTable(Main, "ACT Contact", "ACT History").Count)
            Dim Protocol As Func(Of String) = LogOnAndReadProtocol("Demo", "demo")
            Click(Main.Form.ToolStripIZTop, ResACTCmdName.DeleteContactHistories)
            Assert.Contains(String.Format(ResACTFrameworker.ProtocolCountDeleted, ResACTFrameworker.Histories, 4), Protocol())
            Assert.Equal(1, TableRows(Main.Form.IZTop).Count)
            ' Afterwards the company history view has only its header row too.
            Assert.Equal(1, ShowInTopTable(Main, "ACT Company", "ACT History").Count)
        End Using
    End Sub

    ''' <summary>Runs the import into the ACT! contacts at the top from the table at the bottom; returns the protocol.</summary>
    Private Shared Function ImportContacts(Main As MainWindow) As String
        ' Auto mapping by name, with overwriting of existing data and creation of new records both
        ' switched on.
        Return ImportInto(Main, ResACTCmdName.ImportContact, Sub(f)
                                                                 Click(f.ToolStripMapping, Import.ResImportCmdName.AutoMapping)
                                                                 f.CheckBoxDataOverwrites.Checked = True
                                                                 f.CheckBoxCreateNewRecords.Checked = True
                                                             End Sub)
    End Function

    <Fact>
    Public Sub ImportContactsFromTheOtherTable()
        Using Tables As New DemoTables("TBL_CONTACT", "TBL_COMPANY_CONTACT"), Main As New MainWindow, Boxes As New MessageBoxes(DialogResult.Yes)
            AddACTDataSource(Main)
            ShowInTopTable(Main, "ACT Contact")
            SelectAttributes(Main)
            ' The source: a text file with the contact name to link on and the values to import, linked on the name.
            SourceAtBottom(Main, {"Anna Berger;Hamburg;Head of Purchasing;20000000-0000-0000-0000-000000000003", "Nina Neu;Berlin;CEO;20000000-0000-0000-0000-000000000002"},
                           "^(?<Contact>[^;]*);(?<City>[^;]*);(?<Title>[^;]*);(?<CompanyID>.*)$", "Contact")
            ' Reads the top table anew on each call, so it reflects the latest reload.
            Dim Anna As Func(Of String) = Function() TableRows(Main.Form.IZTop).Single(Function(r) r.Contains("|Anna Berger|"))

            ' The demo licence imports in test mode: the protocol and the log columns tell, the database stays as it was.
            Assert.Contains(Import.ResImport.ProtocolDemoExecution, ImportContacts(Main))
            ' Under the demo licence, the contact still shows its old city and company, and the
            ' table keeps its header plus five contacts.
            Assert.Contains("|München|Alpha Maschinenbau GmbH|", Anna())
            Assert.Equal(6, TableRows(Main.Form.IZTop).Count)

            LicensedAs("AltaLin4 Professional")
            ' The same import under the Professional licence writes to the database.
            Dim Protocol As String = ImportContacts(Main)
            ' One created record (the name not yet in the table) and no errors.
            Assert.Contains(String.Format(Import.ResImport.ProtocolCountOfCreatedRecords, 1), Protocol)
            Assert.Contains(String.Format(Import.ResImport.ProtocolCountOfNotChangedBecauseOfAnError, 0), Protocol)
            ' The reload shows the linked contact changed and linked with another company, and the new one.
            Assert.Contains("|Hamburg|Beta Handel AG|20000000-0000-0000-0000-000000000003|", Anna())
            Assert.EndsWith("|Head of Purchasing", Anna())
            Dim Nina As String = TableRows(Main.Form.IZTop).Single(Function(r) r.Contains("|Nina Neu|"))
            Assert.Contains("|Nina Neu|0 (Contact)|", Nina)
            Assert.Contains("|Berlin|Alpha Service GmbH|20000000-0000-0000-0000-000000000002|", Nina)
            Assert.EndsWith("|CEO", Nina)
            ' The log columns in the source table.
            Dim Source As List(Of String) = TableRows(Main.Form.IZBottom)
            ' The import adds an info column and an error column to the source table.
            Assert.Equal("Contact|City|Title|CompanyID|" & Import.ResImport.AttributeNameACTImportInfo & "|" & Import.ResImport.AttributeNameACTImportError, Source(0))
            ' The matched row gets the record info with an empty error column; the new row's info
            ' is wrapped in the created log text.
            Assert.EndsWith("|" & String.Format(ResACTFrameworker.MaskRecordImportInfo, 3, 1, 0) & "|", Source(1))
            Assert.EndsWith("|" & String.Format(Import.ResImport.LogCreated, String.Format(ResACTFrameworker.MaskRecordImportInfo, 3, 1, 0)) & "|", Source(2))
        End Using
    End Sub

    ''' <summary>A text file of Lines, read by Pattern, in the bottom table (made in code: the Professional licence offers no text
    ''' containers in FormAddDataContainer); linked on the column Link with the top table's column of that name.</summary>
    Private Shared Sub SourceAtBottom(Main As MainWindow, Lines As String(), Pattern As String, Optional Link As String = Nothing)
        ' Writes the lines to a file in the window's folder, adds it as a regex text container,
        ' and refreshes the tree so the new node exists before it is selected.
        Dim sFile As String = Path.Combine(Main.Folder, "Import.txt")
        File.WriteAllLines(sFile, Lines)
        g_CurrentProject.DataContainer.Add(New RegExpText.ContainerRegExpText("Import", sFile, Pattern))
        g_CurrentProject.ShowInTreeView(Main.Form.tvProject)
        ' `Nodes(0)` is the tree's first root; the container's node is found by its name in
        ' brackets.
        Main.Form.tvProject.SelectedNode = Main.Form.tvProject.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text.Contains("[Import]"))
        Main.Form.MenuItemShowDataAtBottom.PerformClick()
        ' Without `Link`, no link is made; the history and activity import chooses its link in the
        ' import settings instead.
        If Link Is Nothing Then Return
        ' The link form handler is registered before the command that opens it; the same column
        ' name is chosen on both sides.
        MainWindow.WhenOpens(Of FormAddContainerLink)(Sub(f)
                                                          f.cbxTopAttribute.SelectedItem = Link
                                                          f.cbxBottomAttribute.SelectedItem = Link
                                                          f.cmdAdd.PerformClick()
                                                      End Sub)
        Click(Main.Form.ToolStripMain, AltaLinCommandName.AddAttributeLink)
    End Sub

    ''' <summary>Maps the source attribute with the destination attribute in the import settings.</summary>
    Private Shared Sub Map(f As Import.FormSetting, Source As String, Destination As String)
        ' Selects both list items by their display text; `First` throws if either name is missing.
        f.ListBoxSource.SelectedItem = f.ListBoxSource.Items.Cast(Of Object).First(Function(a) a.ToString = Source)
        f.ListBoxDestination.SelectedItem = f.ListBoxDestination.Items.Cast(Of Object).First(Function(a) a.ToString = Destination)
        Click(f.ToolStripMapping, Import.ResImportCmdName.AddMap)
    End Sub

    ''' <summary>Runs the top table's import Command with the settings Setting makes (then OK) as Demo; returns the protocol.</summary>
    Private Shared Function ImportInto(Main As MainWindow, Command As String, Setting As Action(Of Import.FormSetting), Optional ProtocolFile As String = Nothing) As String
        ' Inside the handler, the test applies `Setting` and confirms with OK; the Demo login and
        ' the status window are answered by `LogOnAndReadProtocol`.
        WhenModal(Of Import.FormSetting)(Sub(f)
                                             Setting(f)
                                             f.ButtonOK.PerformClick()
                                         End Sub)
        Dim Protocol As Func(Of String) = LogOnAndReadProtocol("Demo", "demo", ProtocolFile:=ProtocolFile)
        ' By the time `Click` returns, the status window has been handled, so the protocol can be
        ' read.
        Click(Main.Form.ToolStripIZTop, Command)
        Return Protocol()
    End Function

    <Fact>
    Public Sub ImportOpportunitiesWithStageStatusAndTotalSavingMappingAndProtocol()
        ' The product tables are restored too, since the reload shows the total together with a
        ' new product line.
        Using Tables As New DemoTables("TBL_OPPORTUNITY", "TBL_PRODUCTSERVICE", "TBL_OPPORTUNITY_PRODUCTSERVICE"), Main As New MainWindow, Boxes As New MessageBoxes(DialogResult.Yes)
            LicensedAs("AltaLin4 Professional")
            AddACTDataSource(Main)
            ShowInTopTable(Main, "ACT Opportunity All")
            ' Limits the top table to these attribute columns, so the expected rows below stay
            ' short.
            SelectAttributes(Main, "OPPORTUNITYID", "Opportunity", "Stage", "Stage ID", "Status", "Total")
            SourceAtBottom(Main, {"Beta first order;B0000000-0000-0000-0000-000000000003;Won;1500", "Gamma pilot plant;B0000000-0000-0000-0000-000000000002;Open;900"},
                           "^(?<Opportunity>[^;]*);(?<StageID>[^;]*);(?<Status>[^;]*);(?<Total>.*)$", "Opportunity")
            Dim sMapping As String = Path.Combine(Main.Folder, "Opportunity.map"), sProtocol As String = Path.Combine(Main.Folder, "Protocol.txt")
            Dim Protocol As String = ImportInto(Main, ResACTCmdName.ImportOpportunity, Sub(f)
                                                                                          Click(f.ToolStripMapping, Import.ResImportCmdName.AutoMapping)
                                                                                          ' The source column `StageID` has no blank, so auto
                                                                                          ' mapping leaves it out; `Map` adds it by hand, and
                                                                                          ' it is saved last in the mapping file.
                                                                                          Map(f, "StageID", "Stage ID")
                                                                                          WhenFileDialog(sMapping)
                                                                                          Click(f.ToolStripMapping, Import.ResImportCmdName.SaveMappingFile)
                                                                                          f.CheckBoxDataOverwrites.Checked = True
                                                                                          f.CheckBoxCreateNewRecords.Checked = True
                                                                                      End Sub, sProtocol)
            ' The mapping file has one "source->destination" line per map, in the order the maps
            ' were added.
            Assert.Equal({"Opportunity->Opportunity", "Status->Status", "Total->Total", "StageID->Stage ID"}, File.ReadAllLines(sMapping))
            Assert.Contains(String.Format(Import.ResImport.ProtocolCountOfCreatedRecords, 1), Protocol)
            Assert.Contains(String.Format(Import.ResImport.ProtocolCountOfNotChangedBecauseOfAnError, 0), Protocol)
            ' The status window saved its protocol (Mono's text box breaks long lines where it wraps them).
            Assert.Equal(Text.RegularExpressions.Regex.Replace(Protocol, "\s", ""), Text.RegularExpressions.Regex.Replace(File.ReadAllText(sProtocol), "\s", ""))
            ' The reload: stage, status and the total with its new product line; the new opportunity at its stage.
            Dim Rows As List(Of String) = TableRows(Main.Form.IZTop)
            ' The stage ID appears in lower case although the source has upper case; the total has
            ' four decimals.
            Assert.Contains("70000000-0000-0000-0000-000000000003|Beta first order|Order|b0000000-0000-0000-0000-000000000003|1 (Won)|5100.0000", Rows)
            ' Row 4 is the new opportunity at the end of the table.
            Assert.EndsWith("|Gamma pilot plant|Offer|b0000000-0000-0000-0000-000000000002|0 (Open)|900.0000", Rows(4))
            Assert.Equal({"Opportunity|StageID|Status|Total|" & Import.ResImport.AttributeNameACTImportInfo & "|" & Import.ResImport.AttributeNameACTImportError,
                          "Beta first order|B0000000-0000-0000-0000-000000000003|Won|1500|" & String.Format(ResACTFrameworker.MaskRecordImportInfo, 3, 1, 0) & "|",
                          "Gamma pilot plant|B0000000-0000-0000-0000-000000000002|Open|900|" & String.Format(Import.ResImport.LogCreated, String.Format(ResACTFrameworker.MaskRecordImportInfo, 2, 1, 0)) & "|"},
                         TableRows(Main.Form.IZBottom))
        End Using
    End Sub
    <Theory>
    <InlineData("ACT Company", "TBL_COMPANY", "COMPANYID", "Company", "City", "Beta Handel AG|Graz", "Gamma Werke KG|Linz")>
    <InlineData("ACT Group", "TBL_GROUP", "GROUPID", "Group", "Description", "Trade Fair 2024|Visitors 2024", "Newsletter|Readers")>
    Public Sub ImportCompaniesAndGroups(Category As String, Table As String, ID As String, Name As String, Other As String, Changed As String, Created As String)
        ' Runs once for companies and once for groups; `Changed` names an existing record,
        ' `Created` a new one, and "Refused" is blocked by a trigger.
        Using Tables As New DemoTables(Table), Main As New MainWindow, Boxes As New MessageBoxes(DialogResult.Yes)
            LicensedAs("AltaLin4 Professional")
            AddACTDataSource(Main)
            ShowInTopTable(Main, Category)
            SelectAttributes(Main, ID, Name, Other)
            ' The database refuses to store the third record (as a rule on its server would).
            SourceAtBottom(Main, {Changed, Created, "Refused|"}, String.Format("^(?<{0}>[^|]*)\|(?<{1}>.*)$", Name, Other), Name)
            ' The trigger aborts inserts whose `NAME` is "Refused"; it is dropped right after the
            ' import, before `DemoTables` restores the table.
            DemoTables.Execute({String.Format("CREATE TRIGGER dbo.REFUSE BEFORE INSERT ON {0} WHEN NEW.NAME = 'Refused' BEGIN SELECT RAISE(ABORT, 'Refused'); END;", Table)})
            Dim Protocol As String = ImportInto(Main, If(Table = "TBL_COMPANY", ResACTCmdName.ImportCompany, ResACTCmdName.ImportGroup),
                                                Sub(f)
                                                    Click(f.ToolStripMapping, Import.ResImportCmdName.AutoMapping)
                                                    f.CheckBoxDataOverwrites.Checked = True
                                                    f.CheckBoxCreateNewRecords.Checked = True
                                                End Sub)
            DemoTables.Execute({"DROP TRIGGER dbo.REFUSE;"})
            Assert.Contains(String.Format(Import.ResImport.ProtocolCountOfCreatedRecords, 1), Protocol)
            ' One record created and one refused with an error.
            Assert.Contains(String.Format(Import.ResImport.ProtocolCountOfNotChangedBecauseOfAnError, 1), Protocol)
            ' The reload shows the linked record changed and the new one.
            Dim Rows As List(Of String) = TableRows(Main.Form.IZTop)
            Assert.Equal(5, Rows.Count)
            ' Exactly one row ends with the changed values and exactly one with the created
            ' values.
            Assert.Single(Rows, Function(r) r.EndsWith("|" & Changed))
            Assert.Single(Rows, Function(r) r.EndsWith("|" & Created))
            Assert.EndsWith("|" & String.Format(ResACTFrameworker.MaskRecordImportInfo, 1, 1, 0) & "|", TableRows(Main.Form.IZBottom)(1))
            ' Row 3 is the refused source row: an empty second column, then the not-created log
            ' text.
            Assert.StartsWith("Refused||" & Import.ResImport.LogNotCreated & "|", TableRows(Main.Form.IZBottom)(3))
        End Using
    End Sub
    <Theory>
    <InlineData("ACT History", "TBL_HISTORY|TBL_CONTACT_HISTORY|TBL_COMPANY_HISTORY|TBL_ATTACHMENT", "History Type|Regarding|Details|Start Time|End Time|Reference Field|Record Manager|Attachment",
                "Call Completed;Price list;Sent the price list.;2024-05-02 10:00;2024-05-02 10:15;anna.berger@alpha.example;Demo;", "10000000-0000-0000-0000-000000000002|")>
    <InlineData("ACT Activity", "TBL_ACTIVITY|TBL_ACCESSOR_ACTIVITY|TBL_CONTACT_ACTIVITY|TBL_ATTACHMENT", "Activity Type|Priority|Regarding|Details|Location|Start Time|End Time|Scheduled For|Reference Field|Attachment",
                "Meeting;High;Plant tour;Show the new line.;Augsburg;2024-06-03 09:00;2024-06-03 11:00;Demo;max.huber@alpha-service.example;",
                "10000000-0000-0000-0000-000000000003|10000000-0000-0000-0000-000000000001")>
    Public Sub ImportContactHistoriesAndActivitiesWithAMappingFile(DataName As String, Tables As String, Fields As String, Line As String, ExpectedContacts As String)
        ' Runs for histories and activities, restoring each table listed in `Tables`.
        Using Saved As New DemoTables(Tables.Split("|"c)), Main As New MainWindow, Boxes As New MessageBoxes(DialogResult.Yes)
            LicensedAs("AltaLin4 Professional")
            AddACTDataSource(Main)
            Dim Before As List(Of String) = ShowInTopTable(Main, "ACT Contact", DataName)
            ' The source names its columns like the fields without blanks; the mapping file maps them. The second row's contact
            ' is unknown: a history is not created, an activity is created for the contact of the user it is scheduled for.
            Dim Names As String() = Fields.Split("|"c)
            SourceAtBottom(Main, {Line, Line.Replace("@", "@unknown.")}, "^" & String.Join(";", Names.Select(Function(n) "(?<" & n.Replace(" ", "") & ">[^;]*)")) & "$")
            Dim sMapping As String = Path.Combine(Main.Folder, "Mapping.txt")
            ' One line per field, such as "HistoryType -> History Type", joined by CRLF.
            File.WriteAllText(sMapping, String.Join(vbCrLf, Names.Select(Function(n) n.Replace(" ", "") & " -> " & n)))
            Dim Command As String = If(DataName = "ACT History", ResACTCmdName.ImportContactHistory, ResACTCmdName.ImportContactActivity)
            Dim Protocol As String = ImportInto(Main, Command, Sub(f)
                                                                   ' Links source rows to contacts through the map
                                                                   ' whose source ID is "E-mail".
                                                                   f.ComboBoxDataContainerLink.SelectedItem = f.ComboBoxDataContainerLink.Items.Cast(Of Import.Map).First(Function(m) m.Source.ID = "E-mail")
                                                                   WhenFileDialog(sMapping)
                                                                   Click(f.ToolStripMapping, Import.ResImportCmdName.OpenMappingFile)
                                                               End Sub)
            ' One entry per source row: an empty entry means no record is created. For histories
            ' that gives one created and one not found; for activities, two created, the second
            ' for contact `…0001`.
            Dim Contacts As String() = ExpectedContacts.Split("|"c)
            Assert.Contains(String.Format(Import.ResImport.ProtocolCountOfCreatedRecords, Contacts.Count(Function(c) c <> "")), Protocol)
            Assert.Contains(String.Format(Import.ResImport.ProtocolCountOfNotFoundedReferences, Contacts.Count(Function(c) c = ""), "Contact"), Protocol)
            ' The error log column names each new record, which the reload shows with its contact.
            Dim Rows As List(Of String) = TableRows(Main.Form.IZTop), Source As List(Of String) = TableRows(Main.Form.IZBottom)
            ' The "Regarding" value is taken from the line at the index of "Regarding" in `Names`.
            Dim Regarding As String = Line.Split(";"c)(Array.IndexOf(Names, "Regarding"))
            Assert.Equal(Before.Count + Contacts.Count(Function(c) c <> ""), Rows.Count)
            For i As Integer = 0 To 1
                ' The log columns follow the `Names.Length` source columns: `Log(0)` is the info
                ' column and `Log(1)` the error column, which holds the new record's ID.
                Dim Log As String() = Source(i + 1).Split("|"c).Skip(Names.Length).ToArray
                If Contacts(i) = "" Then
                    Assert.Equal(Import.ResImport.LogNotFoundInDestinationData, Log(0))
                Else
                    Assert.Equal(String.Format(Import.ResImport.LogCreated, ""), Log(0))
                    ' Exactly one reloaded row starts with that ID and also contains the
                    ' "Regarding" text and the expected contact.
                    Assert.Single(Rows, Function(r) r.StartsWith(Log(1) & "|") AndAlso r.Contains("|" & Regarding & "|") AndAlso r.Contains("|" & Contacts(i)))
                End If
            Next
        End Using
    End Sub
End Class
