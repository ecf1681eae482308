' Menu command handlers for the main form. They work on two table panels, IZTop and IZBottom, each
' identified by the text of its title label. The GetXFromPUN helpers map that text back to a
' panel, title or info label, and the project tree's selected node supplies the current name
' through GetSelectedPUN. Shared state comes from g_CurrentProject (data containers, link lists,
' the changed flag) and g_Registrierung (license type, which blocks some commands). Long loops
' update a status text and call DoEvents so the window keeps repainting. Several commands end with
' UpdateCommandToolbarAndMenu so menu and toolbar states match the new selection.
#Region " Imports "

Imports System
Imports System.IO
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.Win32

Imports AxTable
Imports Act.Framework
Imports APUtil

Imports AxAxTable

#End Region


Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region " Methods and functions "

#Region " Menu commands "

#Region " Commands File and selection "


    ''' <summary>
    ''' Marks in the destination attribute every source value that also occurs there, and marks in
    ''' the source every value that does not. Destination values are first put into a Hashtable so
    ''' that each source value costs one lookup rather than a scan. Example: source values {A,B,C}
    ''' and destination values {B,C,D} give B and C selected in the destination (SelectedCount 2)
    ''' and A selected in the source (OnlyInSourceCount 1).
    ''' </summary>
    Private Sub CommandSelectDataInLinkedAttribute(ByVal SourceITable As ITable, ByVal SourceIAttribute As IAttribute, ByVal DestinationITable As ITable, ByVal DestinationIAttribute As IAttribute, Optional ByVal ZoomDestination As Boolean = True, Optional ByVal FirstZoomAllInDestination As Boolean = True)

        Dim SourceIAttrValueIterator As IAttrValueIterator
        Dim DestinationIAttrValueIterator As IAttrValueIterator

        ' The wait cursor is set and pumped through DoEvents before any work, so it shows during
        ' the long loops below.
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' ShowAll runs before reading the destination values, so by default the whole destination
        ' table is the basis for matching rather than its current zoom.
        If FirstZoomAllInDestination Then
            DestinationITable.ShowAll()
        End If

        Dim SourceCount, DestinationCount As Long, I As Long
        Dim SelectedCount As Long
        Dim OnlyInSourceCount As Long

        Dim StartTime As Date

        ' Start is called on the source iterator before the MoveNext loop further down; the
        ' iterator is created here, ahead of the destination pass.
        SourceIAttrValueIterator = SourceIAttribute.GetQualifiedValues()
        SourceCount = SourceIAttrValueIterator.Count()
        SourceIAttrValueIterator.Start()

        Dim SourceIAttrValue As IAttrValue

        Dim DestinationIAttrValue As IAttrValue
        Dim SourceIAttrValueText As String
        Dim SourceHashText As String

        Dim DestinationLinks As String
        Dim DestinationHash As Hashtable

        StartTime = Date.Now()

        ' Selecting the destination attribute itself comes before any of its values are selected
        ' below.
        DestinationIAttribute.Selected = True
        System.Windows.Forms.Application.DoEvents()


        ' Keys are the text form of each value prefixed with "k"; the source side builds keys the
        ' same way, so a match means equal text. Duplicate destination values collapse to one key,
        ' and the stored 0 is never read.
        DestinationHash = New Hashtable
        'Reading all aktual link in destination
        DestinationIAttrValueIterator = DestinationIAttribute.GetQualifiedValues()
        DestinationCount = DestinationIAttrValueIterator.Count
        For I = 1 To DestinationCount
            DestinationIAttrValue = DestinationIAttrValueIterator.MoveNext()
            DestinationLinks = "k" & CStr(DestinationIAttrValue.Value)
            If Not DestinationHash.ContainsKey(DestinationLinks) Then
                DestinationHash.Add(DestinationLinks, 0)
            End If
            ' The status text and DoEvents run only every 250 values, for example at 250, 500 and
            ' 750 of 800, to keep the UI responsive without slowing the loop.
            If I Mod 250 = 0 Then
                plStatus.Text = String.Format(ResAltaLin.StatusReadingValuesFromDestinationAttribute, I.ToString, DestinationCount.ToString)
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

        For I = 1 To SourceCount
            SourceIAttrValue = SourceIAttrValueIterator.MoveNext()
            SourceIAttrValueText = CStr(SourceIAttrValue.Value)
            SourceHashText = "k" & SourceIAttrValueText

            If DestinationHash.Contains(SourceHashText) Then
                ' A match selects the value by its plain text (without the "k" prefix) in the
                ' destination attribute.
                DestinationIAttribute.SelectValue(SourceIAttrValueText, True)
                SelectedCount = SelectedCount + 1
            Else
                OnlyInSourceCount += 1
                ' An unmatched value is selected in the source instead, so that afterwards the
                ' source shows what has no counterpart.
                SourceIAttrValue.Selected = True
            End If
            If I Mod 250 = 0 Then
                plStatus.Text = String.Format(ResAltaLin.StatusSynchronizeAttributes, I.ToString, SourceCount.ToString)
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

        ' The table is emptied and released here, because it can hold every distinct destination
        ' value.
        DestinationHash.Clear()
        DestinationHash = Nothing

        ' Both tables are refreshed only once, after all selections are made, so the value changes
        ' appear together.
        DestinationITable.Refresh()
        SourceITable.Refresh()

        plStatus.Text = String.Empty
        System.Windows.Forms.Application.DoEvents()


        ' Zooming only happens when at least one value matched; an empty selection would otherwise
        ' zoom to nothing.
        If ZoomDestination And SelectedCount > 0 Then
            DestinationITable.ZoomIn()
        End If
        If OnlyInSourceCount > 0 Then
            SourceITable.ShowStatusMessage(String.Format(ResAltaLin.MessageCountOfNotFoundValuesSelectedInAttribute, OnlyInSourceCount.ToString, SourceIAttribute.Name))
        End If


        ' The final message reports a qualified-record count after zooming, or a selected-record
        ' count when only marking.
        If SelectedCount = 0 Then
            DestinationITable.ShowStatusMessage(String.Format(ResAltaLin.MessageNoValueFoundInAttribute, DestinationIAttribute.Name))
        Else
            If ZoomDestination Then
                DestinationITable.ShowStatusMessage(String.Format(ResAltaLin.MessageCountOfFoundValuesAndZoomed, SelectedCount.ToString, DestinationIAttribute.Name, DestinationITable.GetQualifiedRecords.Count.ToString))
            Else
                DestinationITable.ShowStatusMessage(String.Format(ResAltaLin.MessageCountOfFoundValuesAndMarked, SelectedCount.ToString, DestinationIAttribute.Name, DestinationITable.GetSelectedRecords.Count.ToString))
            End If
        End If
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
        UpdateCommandToolbarAndMenu()
    End Sub

    'Color schemes
    Private Sub CommandSelectColorScheme(ByVal CurrentPUN As String)

        ' Without an open project or a name there is nothing to configure; an unknown container
        ' name also ends the command.
        If g_CurrentProject Is Nothing Then Exit Sub
        If CurrentPUN.Length = 0 Then Exit Sub

        Dim oIDataContainer As Datacontainer.IDataContainer
        oIDataContainer = g_CurrentProject.DataContainer.Item(CurrentPUN)
        If oIDataContainer Is Nothing Then Exit Sub

        Dim oAxCtrl As AxAxTable.AxCtrl
        ' oAxCtrl is Nothing when neither panel title equals CurrentPUN; the scheme is then only
        ' stored, not repainted.
        oAxCtrl = GetIZFromPUN(CurrentPUN)

        Dim oTitle As Label = GetTitleFromPUN(CurrentPUN)
        Dim oInfo As Label = GetInfoFromPUN(CurrentPUN)


        Dim oFormSelectColorScheme As New FormSelectColorScheme()
        With oFormSelectColorScheme
            .lbDataContainer.Text = CurrentPUN
            .picDataContainer.Image = GetSelectedImage()
            .lvColorSchemes.Items.Clear()

            Dim oColorScheme As Datacontainer.ColorScheme
            ' Each configured scheme becomes one list row: its name, the scheme type in Tag for
            ' reading back later, and four sub-items showing its dark, middle, brighter and
            ' brightest colors as swatches.
            For Each oColorScheme In g_Configuration.ColorSchemes
                Dim oListViewItem As ListViewItem
                oListViewItem = .lvColorSchemes.Items.Add(oColorScheme.ToString)
                oListViewItem.Tag = oColorScheme.SchemeType
                ' UseItemStyleForSubItems must be False, or the ListView draws every sub-item with
                ' the row's style and the colored swatches would not appear.
                oListViewItem.UseItemStyleForSubItems = False
                oListViewItem.SubItems.Add("").BackColor = oColorScheme.Dark.SystemColor
                oListViewItem.SubItems.Add("").BackColor = oColorScheme.Middle.SystemColor
                oListViewItem.SubItems.Add("").BackColor = oColorScheme.Brighter.SystemColor
                oListViewItem.SubItems.Add("").BackColor = oColorScheme.Brightest.SystemColor
                ' The row of the container's current scheme starts checked.
                If (oIDataContainer.DefaultInfoZoomColorScheme = oColorScheme.SchemeType) Then oListViewItem.Checked = True
            Next

            .ShowDialog()


            ' Cancel leaves the scheme unchanged and also skips the menu update at the end.
            If (.DialogResult = DialogResult.Cancel) Then Exit Sub

            Dim oThemeType As Datacontainer.ColorSchemeTypes
            ' The scheme type is read from the Tag of the first checked row.
            oThemeType = CType(.lvColorSchemes.CheckedItems(0).Tag, Datacontainer.ColorSchemeTypes)

            ' Only a real change updates the container and sets the project's changed flag, so
            ' reopening and confirming the same scheme does not mark the project as modified.
            If (oIDataContainer.DefaultInfoZoomColorScheme <> oThemeType) Then
                oIDataContainer.DefaultInfoZoomColorScheme = oThemeType
                g_CurrentProject.IsChanged = True

                If Not (oAxCtrl Is Nothing) Then
                    SetColorSchemeForIZAndTitle(oAxCtrl, oTitle, oInfo, oIDataContainer.DefaultInfoZoomColorScheme)
                End If

            End If
        End With

        UpdateCommandToolbarAndMenu()
    End Sub


#End Region

#Region " Commands Export "

    ''' <summary>
    ''' Exports attributes of the current panel's table to Excel in a layout the user picks. Data is
    ''' built by IZAttributeList and handed to the container's ExcelExporter.
    ''' </summary>
    Private Sub CommandExcelExport(ByVal CurrentPUN As String, ByVal CurrentIZ As AxAxTable.AxCtrl)
        Dim objectValues(,) As Object = Nothing

        If (g_CurrentProject Is Nothing) Then Exit Sub
        If Not (g_CurrentProject.DataContainer.Contains(CurrentPUN)) Then Exit Sub

        Dim oFormFormat As AltaLin.ExcelExport.FormFormat = Nothing
        Dim oIZAttrList As AltaLin.ExcelExport.IZAttributeList = Nothing
        Dim oLicenseType As License.ApplicationType = g_Registrierung.License.Type

        ' The viewer license cannot export at all; the message names the basic edition as the
        ' required license.
        If (oLicenseType = License.ApplicationType.AltaLin_Viewer) Then
            MsgBox(String.Format(ResAltaLin.VersionRestriction, License.ApplicationType.AltaLin_Basic.ToString), MsgBoxStyle.Information)
        Else
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' The attribute list is built from the panel's table; a count of zero means there is
            ' nothing to export, and the user is told to mark attributes.
            oIZAttrList = New AltaLin.ExcelExport.IZAttributeList(CurrentIZ.Table)
            If oIZAttrList.Count = 0 Then
                MsgBox(ResAltaLin.MessageMarkSomeAttributesToExport, MsgBoxStyle.Information)
            Else

                oFormFormat = New AltaLin.ExcelExport.FormFormat()
                With oFormFormat
                    ' A pivot table needs exactly three attributes. Each combo box lists all
                    ' three, with defaults column = first, row = second and value = third.
                    If oIZAttrList.Count = 3 Then
                        .cbxPivotColumn.Items.Clear()
                        .cbxPivotRow.Items.Clear()
                        .cbxPivotValue.Items.Clear()
                        Dim i As Integer
                        For i = 0 To oIZAttrList.Count - 1
                            .cbxPivotColumn.Items.Add(oIZAttrList.Item(i).Name)
                            .cbxPivotRow.Items.Add(oIZAttrList.Item(i).Name)
                            .cbxPivotValue.Items.Add(oIZAttrList.Item(i).Name)
                        Next
                        .cbxPivotColumn.SelectedIndex = 0
                        .cbxPivotRow.SelectedIndex = 1
                        .cbxPivotValue.SelectedIndex = 2
                        .optPivotTable.Enabled = True
                    Else
                        .optPivotTable.Enabled = False
                    End If

                    ' In demo mode raw-data export is disabled and histogram is preselected, after
                    ' an explanatory message.
                    Select Case (g_Registrierung.License.Type)
                        Case License.ApplicationType.Demo
                            MsgBox(ResAltaLin.VersionMsgNoRawDataExportInDemoMode & vbCrLf & String.Format(ResAltaLin.VersionRestriction, License.ApplicationType.AltaLin_Basic.ToString()), MsgBoxStyle.Information)
                            .optRawData.Enabled = False
                            .optHistogramm.Checked = True
                    End Select

                    .ShowDialog()

                    If .DialogResult = DialogResult.OK Then
                        ' The option checks run in sequence, so if more than one were checked the
                        ' last one would decide objectValues.
                        If .optHistogramm.Checked Then
                            objectValues = oIZAttrList.GetDataHistogramm()
                        End If
                        If .optRawData.Checked Then
                            objectValues = oIZAttrList.GetDataRaw()
                        End If
                        If .optCompData.Checked Then
                            objectValues = oIZAttrList.GetDataComp()
                        End If
                        If .optPivotTable.Checked Then
                            ' GetDataPivot takes the row index first, then column, then value,
                            ' which is not the order the combo boxes were filled in above.
                            objectValues = oIZAttrList.GetDataPivot(.cbxPivotRow.SelectedIndex, .cbxPivotColumn.SelectedIndex, .cbxPivotValue.SelectedIndex)
                        End If

                        ' A Nothing result, for example when no option was chosen, skips the
                        ' export.
                        If Not (objectValues Is Nothing) Then

                            Dim oExcelExporter As ExcelExport.Manager
                            Dim TransferFailed As Boolean = False

                            oExcelExporter = g_CurrentProject.DataContainer.Item(CurrentPUN).ExcelExporter
                            oExcelExporter.SetIZTableForStatus(CurrentIZ.Table)


                            ' Data is sent only if EditTarget succeeds. A transfer error is shown
                            ' and keeps the Excel window from being brought to the front.
                            If oExcelExporter.EditTarget() Then
                                oExcelExporter.TransferData(objectValues)
                                If oExcelExporter.HasAnError Then
                                    MsgBox(oExcelExporter.ErrorMessage, MsgBoxStyle.Exclamation)
                                    TransferFailed = True
                                End If
                            End If

                            If Not TransferFailed Then
                                ' Any exception while bringing the Excel window forward is
                                ' ignored, so a completed transfer is not reported as failed.
                                Try
                                    oExcelExporter.BringWindowToFront()
                                Catch ex As Exception
                                End Try

                                oExcelExporter = Nothing
                            End If
                        End If

                    End If

                End With
            End If
        End If


        objectValues = Nothing

        oIZAttrList = Nothing
        oFormFormat = Nothing

        ' The cursor is reset and the menus updated on every path through the export, including
        ' the license and empty-list exits.
        Me.Cursor = Cursors.Default
        UpdateCommandToolbarAndMenu()
    End Sub

#End Region

#Region " Commands Import "

    ''' <summary>
    ''' Imports records from the other panel into the ACT container shown in the current panel. This
    ''' needs the professional license, and the current panel must hold an ACT7 container.
    ''' </summary>
    Private Sub CommandImportACTData(ByVal CurrentPUN As String, ByVal CurrentIZ As AxAxTable.AxCtrl, ByVal Picture As Image)

        Dim oLicenseType As License.ApplicationType = g_Registrierung.License.Type

        ' Viewer and basic licenses are refused with a message naming the professional edition.
        Select Case (oLicenseType)
            Case License.ApplicationType.AltaLin_Viewer, License.ApplicationType.AltaLin_Basic
                MsgBox(String.Format(ResAltaLin.VersionRestriction, License.ApplicationType.AltaLin_Professional.ToString), MsgBoxStyle.Information)
                Exit Sub
        End Select


        Dim oIZFrom As AxCtrl
        Dim oIZTo As AxCtrl
        Dim oToPUN As String
        Dim oFromPUN As String

        ' The data comes from the other panel (oIZFrom, oFromPUN) into the current one (oIZTo,
        ' oToPUN).
        If (CurrentPUN = TitleIZTop.Text) Then
            oIZFrom = IZBottom
            oIZTo = IZTop
            oFromPUN = TitleIZBottom.Text
            oToPUN = TitleIZTop.Text
        ElseIf (CurrentPUN = TitleIZBottom.Text) Then
            oIZFrom = IZTop
            oIZTo = IZBottom
            oFromPUN = TitleIZTop.Text
            oToPUN = TitleIZBottom.Text
        Else
            ' A name that matches neither panel title ends the command without a message.
            Exit Sub
        End If

        ' An empty source table has nothing to import.
        If oIZFrom.Table.Attributes.Count = 0 Then
            MsgBox(ResAltaLin.MessageNoDataContainerToImportToACT, MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim oACTContainer As Datacontainer.ACT7.ContainerBase
        Try
            ' The cast fails when the destination container is not an ACT7 container; the
            ' exception text is shown and the command ends.
            oACTContainer = CType(g_CurrentProject.DataContainer.Item(oToPUN), Datacontainer.ACT7.ContainerBase)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        Select Case (oACTContainer.ACTDomain)
            ' Contact, group, company and all-opportunity imports need at least one attribute link
            ' between the two containers, and that link list is passed to the import.
            Case Datacontainer.ACT7.ACTDomainTypes.Contact, Datacontainer.ACT7.ACTDomainTypes.Group, Datacontainer.ACT7.ACTDomainTypes.Company, Datacontainer.ACT7.ACTDomainTypes.OpportunityAll
                If (g_CurrentProject.LinkList.GetLinkListFromPUN(oFromPUN, oToPUN).Count = 0) Then
                    MsgBox(ResAltaLin.MessageNoAttributeLinkBetweenDataContainers, MsgBoxStyle.Information)
                    Exit Sub
                Else
                    If oACTContainer.ImportDataFromIZ(oIZFrom, oIZTo, oFromPUN, oToPUN, g_CurrentProject.LinkList.GetLinkListFromPUN(oFromPUN, oToPUN), Picture) Then
                        If MsgBox(String.Format(ResAltaLin.MessageShouldReloadData, g_CurrentProject.DataContainer.Item(CurrentPUN).PUN), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            CommandDataReloadInIZ(oToPUN, oIZTo)
                        End If
                    End If
                End If
            ' History and activity imports run without a link list. Any other domain falls through
            ' the Select and does nothing.
            Case Datacontainer.ACT7.ACTDomainTypes.ContactHistory, Datacontainer.ACT7.ACTDomainTypes.ContactActivity
                If oACTContainer.ImportDataFromIZ(oIZFrom, oIZTo, oFromPUN, oToPUN, Nothing, Picture) Then
                    If MsgBox(String.Format(ResAltaLin.MessageShouldReloadData, g_CurrentProject.DataContainer.Item(CurrentPUN).PUN), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        CommandDataReloadInIZ(oToPUN, oIZTo)
                    End If
                End If
        End Select
    End Sub

#End Region

#Region " Commands Tools "


    ''' <summary>
    ''' Clears the stored license, runs the license change, reports errors from either step and then
    ''' closes the main form after asking the user to restart.
    ''' </summary>
    Private Sub CommandChangeLicense()

        ' A demo license is replaced without confirmation; any other license asks first, and
        ' answering No keeps it.
        If (g_Registrierung.License.Type <> License.ApplicationType.Demo) Then
            If (MsgBox(ResAltaLin.MessageSureToChangeRegistration, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No) Then Exit Sub
        End If

        ' ClearLicense runs before ChangeLicense, so the old license is already removed even if
        ' the change then fails.
        g_Registrierung.ClearLicense()
        If (g_Registrierung.HasAnError) Then
            MsgBox(g_Registrierung.ErrorMessage)
        End If

        Try
            If Not (g_Registrierung.ChangeLicense) Then
                If (g_Registrierung.HasAnError) Then
                    MsgBox(g_Registrierung.ErrorMessage)
                End If
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Exclamation)
        End Try
        If (g_Registrierung.HasAnError) Then
            MsgBox(g_Registrierung.ErrorMessage)
        End If

        ' The restart notice and Close run whatever the outcome of the change above.
        MsgBox(ResAltaLin.MessageRestartApplication, MsgBoxStyle.Information)
        Me.Close()
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Adds derived date attributes (age in days, day of year, weekday, calendar weeks, quarter,
    ''' day, month, year) computed from the selected date attribute of the panel's table.
    ''' </summary>
    Private Sub CommandCreateDateAttributes(ByVal IZ As AxAxTable.AxCtrl)
        Dim IDateAttribute As IAttribute = Nothing
        Dim i As Integer, AttributeNo As Integer
        Dim oIAttributeIterator As IAttributeIterator
        Dim IAttributeBase As IAttributeBase
        oIAttributeIterator = IZ.Table.GetAllAttributes()

        AttributeNo = oIAttributeIterator.Count

        ' Start returning False, for example for a table without attributes, ends the command
        ' silently.
        If Not oIAttributeIterator.Start() Then
            Exit Sub
        End If

        For i = 0 To AttributeNo - 1
            IAttributeBase = oIAttributeIterator.MoveNext()
            ' The scan keeps the first selected plain attribute whose DataType is DATE or
            ' DATETIME. A selected attribute of another type is reset to Nothing so the scan
            ' continues past it.
            If (IAttributeBase.BaseType = AttributeBaseType.btAttribute) Then
                If IAttributeBase.Selected Then
                    IDateAttribute = DirectCast(IAttributeBase, IAttribute)
                    If (IDateAttribute.DataType = "DATE") Or (IDateAttribute.DataType = "DATETIME") Then
                        Exit For
                    Else
                        IDateAttribute = Nothing
                    End If
                End If
            End If
        Next

        If (IDateAttribute Is Nothing) Then
            MsgBox(ResAltaLin.MessagePleaseSelectOneAttributeWithDateValues)
            Exit Sub
        End If
        Dim d As FormSelectDateAttributes = New FormSelectDateAttributes()
        With d
            ' The name prefix defaults to the date attribute's name; each derived attribute is
            ' named prefix-checkbox text.
            .txbAttributeNamePrefix.Text = IDateAttribute.Name
            .ShowDialog()
            If .DialogResult = DialogResult.Cancel Then Exit Sub

            If .ckbAgeInDays.Checked Then
                ' Each mask holds {0}, which CreateDateAttribute replaces with the source
                ' attribute's name. Example: attribute "Created" with the year box labeled "Year"
                ' gives attribute "Created-Year" with expression "year([Created])".
                CreateDateAttribute(IZ.Table, IDateAttribute, .txbAttributeNamePrefix.Text.Trim & "-" & .ckbAgeInDays.Text, "Today() - [{0}]")
            End If

            If .ckbDayOfYear.Checked Then
                CreateDateAttribute(IZ.Table, IDateAttribute, .txbAttributeNamePrefix.Text.Trim & "-" & .ckbDayOfYear.Text, "dayofyear([{0}])")
            End If

            If .ckbWeekDay.Checked Then
                ' The weekday expression also receives the command-line language code and "Yes" as
                ' quoted arguments.
                CreateDateAttribute(IZ.Table, IDateAttribute, .txbAttributeNamePrefix.Text.Trim & "-" & .ckbWeekDay.Text, "weekday([{0}],""" & g_CommandLineOption.LanguageCode.ToString & """,""Yes"")")
            End If

            If .ckbCalendarWeek.Checked Then
                CreateDateAttribute(IZ.Table, IDateAttribute, .txbAttributeNamePrefix.Text.Trim & "-" & .ckbCalendarWeek.Text, "calendarweek([{0}])")
            End If

            If .ckbCalendarWeekISO.Checked Then
                CreateDateAttribute(IZ.Table, IDateAttribute, .txbAttributeNamePrefix.Text.Trim & "-" & .ckbCalendarWeekISO.Text, "calendarweekiso([{0}])")
            End If

            If .ckbQuarter.Checked Then
                CreateDateAttribute(IZ.Table, IDateAttribute, .txbAttributeNamePrefix.Text.Trim & "-" & .ckbQuarter.Text, "quarter([{0}])")
            End If

            If .ckbDay.Checked Then
                CreateDateAttribute(IZ.Table, IDateAttribute, .txbAttributeNamePrefix.Text.Trim & "-" & .ckbDay.Text, "day([{0}])")
            End If

            If .ckbMonth.Checked Then
                CreateDateAttribute(IZ.Table, IDateAttribute, .txbAttributeNamePrefix.Text.Trim & "-" & .ckbMonth.Text, "month([{0}])")
            End If

            If .ckbYear.Checked Then
                CreateDateAttribute(IZ.Table, IDateAttribute, .txbAttributeNamePrefix.Text.Trim & "-" & .ckbYear.Text, "year([{0}])")
            End If

        End With

        ' A single refresh after all additions shows the new attributes together.
        IZ.Table.Refresh()
    End Sub


    ''' <summary>
    ''' Selects the table's attributes that meet the condition chosen in FormSelectAttributesWith:
    ''' multi-valued, all values empty, or at least one empty value. It can also rewrite multi-value
    ''' texts, and it reports how many attributes were selected.
    ''' </summary>
    Private Sub CommandSelectAttributesWith(ByVal IZ As AxAxTable.AxCtrl)
        Dim Index As Integer
        Dim oIAttribute As IAttribute = Nothing
        Dim i As Integer, AttributeNo As Integer
        Dim oIAttributeIterator As IAttributeIterator
        Dim IAttributeBase As IAttributeBase
        oIAttributeIterator = IZ.Table.GetAllAttributes()

        AttributeNo = oIAttributeIterator.Count

        ' Start is called before the dialog opens, so the MoveNext loop below begins at the first
        ' attribute; Cancel ends the command with selections untouched.
        If Not oIAttributeIterator.Start() Then
            Exit Sub
        End If

        Dim d As FormSelectAttributesWith = New FormSelectAttributesWith()
        With d
            .ShowDialog()
            If .DialogResult = DialogResult.Cancel Then Exit Sub
            Dim SelectAttributeCount As Integer = 0
            For i = 0 To AttributeNo - 1
                IAttributeBase = oIAttributeIterator.MoveNext()
                If (IAttributeBase.BaseType = AttributeBaseType.btAttribute) Then
                    oIAttribute = DirectCast(IAttributeBase, IAttribute)
                    IZ.Table.ShowStatusMessage(String.Format(ResAltaLin.StatusAnalyzingAttribute, oIAttribute.Name, 0, 0))

                    ' Every plain attribute is deselected first, so the result reflects only this
                    ' run's condition.
                    oIAttribute.Selected = False

                    If (oIAttribute.HasMultipleValues And .optWithMultiValues.Checked) Then
                        oIAttribute.Selected = True
                        SelectAttributeCount += 1

                        ' The conversion rewrites each record value longer than one character that
                        ' starts with "|" so it starts with "!" instead. Example: "|a|b" becomes
                        ' "!a|b", while a lone "|" is left as it is.
                        If (.ckConvertToSingleValueAttribute.Checked) Then
                            Dim oIRecord As IRecord
                            Dim oIRecordIterator As IRecordIterator
                            oIRecordIterator = IZ.Table.GetAllRecords()

                            Dim Text As String
                            Dim Value As Object
                            For Index = 1 To oIRecordIterator.Count
                                oIRecord = oIRecordIterator.MoveNext
                                Value = oIRecord.Value(oIAttribute)
                                If Not Value Is Nothing Then
                                    Text = Value.ToString
                                    If Text.Length > 1 AndAlso Text.Chars(0) = "|"c Then
                                        oIRecord.Value(oIAttribute) = "!" & Text.Substring(1)
                                    End If

                                End If
                                If Index Mod 1000 = 0 Then
                                    IZ.Table.ShowStatusMessage(String.Format(ResAltaLin.StatusAnalyzingAttribute, oIAttribute.Name, Index, oIRecordIterator.Count))
                                    System.Windows.Forms.Application.DoEvents()
                                End If
                            Next

                        End If
                    End If

                    ' An attribute with no qualified values at all counts as all-empty.
                    If oIAttribute.GetQualifiedValues().Count = 0 Then
                        If .optWithAllValuesAreEmpty.Checked Then
                            oIAttribute.Selected = True
                            SelectAttributeCount += 1
                        End If
                    Else
                        Dim Wert As String
                        Dim IAttrValue As IAttrValue
                        Dim IAttrValueIterator As IAttrValueIterator
                        IAttrValueIterator = oIAttribute.GetQualifiedValues()
                        IAttrValueIterator.Start()
                        For Index = 0 To IAttrValueIterator.Count - 1
                            IAttrValue = IAttrValueIterator.MoveNext()
                            ' A Nothing value satisfies the at-least-one-empty condition and stops
                            ' the scan of this attribute.
                            If IAttrValue.Value Is Nothing Then
                                If .optAtLeastOneValueIsEmpty.Checked Then
                                    oIAttribute.Selected = True
                                    SelectAttributeCount += 1
                                    Exit For
                                End If
                            Else
                                Wert = IAttrValue.Value.ToString
                                ' An empty-string value under the all-empty option selects the
                                ' attribute only when it is the sole distinct value (Count = 1).
                                ' Either way it stops scanning, because finding out more cannot
                                ' change the result.
                                If Wert = String.Empty Then
                                    If .optWithAllValuesAreEmpty.Checked Then
                                        If IAttrValueIterator.Count = 1 Then
                                            oIAttribute.Selected = True
                                            SelectAttributeCount += 1
                                        End If
                                        Exit For
                                    ElseIf .optAtLeastOneValueIsEmpty.Checked Then
                                        oIAttribute.Selected = True
                                        SelectAttributeCount += 1
                                        Exit For
                                    End If
                                End If
                            End If

                            ' The index starts at 0, so the status is shown for the first value
                            ' and then every 1000 values.
                            If Index Mod 1000 = 0 Then
                                IZ.Table.ShowStatusMessage(String.Format(ResAltaLin.StatusAnalyzingAttribute, oIAttribute.Name, Index, IAttrValueIterator.Count))
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        Next

                    End If
                End If
            Next

            IZ.Table.Refresh()
            IZ.Table.ShowStatusMessage(String.Format(ResAltaLin.StatusAttrributesSelected, SelectAttributeCount))

        End With
    End Sub

    ''' <summary>
    ''' Adds one expression attribute named Name, built from ExpressionMask with {0} replaced by
    ''' oIAttribute's name, and places it right after oIAttribute.
    ''' </summary>
    Private Sub CreateDateAttribute(ByVal oITable As ITable, ByVal oIAttribute As IAttribute, ByVal Name As String, ByVal ExpressionMask As String)
        Dim IAttributeBase As IAttributeBase
        Dim i As Integer, AttributeNo As Integer

        Dim oIAttributeIterator As IAttributeIterator
        oIAttributeIterator = oITable.GetAllAttributes()

        AttributeNo = oIAttributeIterator.Count
        ' The name is refused if any plain attribute already has it, compared without case;
        ' "created-year" collides with "Created-Year".
        If oIAttributeIterator.Start() Then
            For i = 0 To AttributeNo - 1
                IAttributeBase = oIAttributeIterator.MoveNext()
                If (IAttributeBase.BaseType = AttributeBaseType.btAttribute) Then
                    If String.Compare(IAttributeBase.Name, Name, True) = 0 Then
                        MsgBox(String.Format(ResAltaLin.MessageAttributeNameAlreadyExist, Name))
                        Exit Sub
                    End If
                End If
            Next
        End If

        Dim NewIAttributeBase As IAttributeBase
        ' An expression the table rejects is reported together with the exception text, and no
        ' attribute is added.
        Try
            NewIAttributeBase = oITable.Attributes.AddExpression(String.Format(ExpressionMask, oIAttribute.Name), Name, "")
        Catch ex As Exception
            MsgBox(String.Format(ResAltaLin.MessageCantCreatDerivedAttribute, Name) & vbCrLf & ex.Message)
            Exit Sub
        End Try

        ' MoveAfter returns the attribute at its new place, and that returned reference is the one
        ' given a single line.
        NewIAttributeBase = oITable.Attributes.MoveAfter(NewIAttributeBase, oIAttribute)
        DirectCast(NewIAttributeBase, IAttribute).NrOfLines = 1
    End Sub


#Region "Getter und Setter "

    ''' <summary>
    ''' Returns the selected tree node's path after its first separator: a path A, sep, B, sep, C
    ''' gives B, sep, C. It returns "" with no selection or no separator, and also when the
    ''' separator is the last character.
    ''' </summary>
    Private Function GetSelectedPUN() As String
        If (tvProject.SelectedNode Is Nothing) Then Return ""

        Dim i As Integer
        'WE get the path without PhysicalDB name
        Dim NodePath As String = tvProject.SelectedNode.FullPath

        'search next separator
        i = NodePath.IndexOf(g_Separator)

        ' The path is joined with the tree's PathSeparator, which InitProjectTreeview sets to
        ' g_Separator; both must stay the same for this split to work.
        If i >= 0 And i < NodePath.Length Then
            Return NodePath.Substring(i + 1)
        Else
            Return (String.Empty)
        End If

    End Function

    ''' <summary>
    ''' Returns the image-list entry at the selected node's ImageIndex, or Nothing without a
    ''' selection.
    ''' </summary>
    Private Function GetSelectedImage() As Image
        If (tvProject.SelectedNode Is Nothing) Then Return Nothing
        Return ilTreeIcons.Images(tvProject.SelectedNode.ImageIndex)
    End Function

    ''' <summary>
    ''' Maps a name to the panel whose title text equals it, checking the top panel first, so if
    ''' both titles matched the top one would win. An empty or unmatched name gives Nothing.
    ''' </summary>
    Private Function GetIZFromPUN(ByVal PUN As String) As AxAxTable.AxCtrl
        If (PUN.Length = 0) Then Return Nothing

        If (TitleIZTop.Text = PUN) Then
            Return IZTop
        ElseIf (TitleIZBottom.Text = PUN) Then
            Return IZBottom
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Same lookup as GetIZFromPUN, returning the matching title label.
    ''' </summary>
    Private Function GetTitleFromPUN(ByVal PUN As String) As Label
        If (PUN.Length = 0) Then Return Nothing

        If (TitleIZTop.Text = PUN) Then
            Return TitleIZTop
        ElseIf (TitleIZBottom.Text = PUN) Then
            Return TitleIZBottom
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Same lookup, returning the info label that belongs to the matching panel.
    ''' </summary>
    Private Function GetInfoFromPUN(ByVal PUN As String) As Label
        If (PUN.Length = 0) Then Return Nothing

        If (TitleIZTop.Text = PUN) Then
            Return InfoIZTop
        ElseIf (TitleIZBottom.Text = PUN) Then
            Return InfoIZBottom
        End If

        Return Nothing
    End Function

#End Region


    ''' <summary>
    ''' Arranges the toolbars of a panel's table through a fixed sequence of relative moves. Each
    ''' move depends on where the previous ones left the bar, so the order of the calls matters.
    ''' </summary>
    Private Sub InitIZToolbars(ByRef IZ As AxCtrl)
        With IZ.Table
            'Setup QueryBar
            .MoveQueryBar(ToolbarDirection.barMoveAfter)
            .MoveQueryBar(ToolbarDirection.barMoveAfter)
            .MoveQueryBar(ToolbarDirection.barMoveAfter)
            .MoveQueryBar(ToolbarDirection.barMoveBeforeFirst)

            ' Set up ValueBar
            .MoveAnalysisBar(ToolbarDirection.barMoveAfter) 'Alle Werte
            .MoveAnalysisBar(ToolbarDirection.barMoveAfter) 'Selektierte Werte

            ' Set up FilterBar
            ' Set up ClipboardBar
            .MoveQueryBar(ToolbarDirection.barMoveAfter)
            ' Set up NavigationBar
            .MoveNavigationBar(ToolbarDirection.barMoveAfter)

            .MoveAnalysisBar(ToolbarDirection.barMoveBeforeFirst)
            .MoveNavigationBar(ToolbarDirection.barMoveBeforeFirst)

            'Right
            ' Set up QueryBar
            .MoveQueryBar(ToolbarDirection.barMoveAfter)
            .MoveQueryBar(ToolbarDirection.barMoveAfter)
            .MoveQueryBar(ToolbarDirection.barMoveAfter)
            .MoveQueryBar(ToolbarDirection.barMoveBeforeFirst)

            ' Set up ValueBar
            .MoveAnalysisBar(ToolbarDirection.barMoveAfter) 'Alle Werte
            .MoveAnalysisBar(ToolbarDirection.barMoveAfter) 'Selektierte Werte

            ' Set up FilterBar
            ' Set up ClipboardBar
            .MoveQueryBar(ToolbarDirection.barMoveAfter)
            ' Set up NavigationBar
            .MoveNavigationBar(ToolbarDirection.barMoveAfter)

            .MoveAnalysisBar(ToolbarDirection.barMoveBeforeFirst)
            .MoveNavigationBar(ToolbarDirection.barMoveBeforeFirst)
        End With
    End Sub

    ''' <summary>
    ''' Resets the project tree to a single new-project root node and shows the SQL status as
    ''' disconnected.
    ''' </summary>
    Private Sub InitProjectTreeview()

        Dim Node As TreeNode
        With tvProject
            ' PathSeparator must be g_Separator because GetSelectedPUN splits FullPath on that
            ' value.
            .PathSeparator = g_Separator
            .Nodes.Clear()
            Node = .Nodes.Add(ResAltaLin.ProjectNew)
            ' The root node uses the ProjectNew image, so ilTreeIcons must hold at least three images.
            Node.ImageIndex = IconTreeView.ProjectNew
            ' The root uses the same image whether selected or not.
            Node.SelectedImageIndex = Node.ImageIndex
        End With

        plSQLStatus.Icon = ResAltaLin.IconSQLStateDisconnect
    End Sub

#End Region

End Class
