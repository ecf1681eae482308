' Builds and resets the main window's three toolbars and the two table panes (top and bottom),
' each with a title label, info label and toolbar. It also saves those panes, fills the property
' list view and tidies "Kennung" attributes. A pane counts as loaded while its title label holds
' text. That title text also serves as the key of the pane's data container, and each table
' control's Tag holds the file path it is saved to. Clearing a pane empties the title and Tag and
' removes only tagged toolbar items. UpdateToolbarButtons can then re-append the data container's
' buttons after the fixed ones built at start-up.
Partial Public Class FormMain

    Inherits System.Windows.Forms.Form

#Region "Attributes"

#End Region

#Region "Init"

    ''' <summary>
    ''' Fills the main toolbar and the two table-pane toolbars with fixed buttons, each taking its
    ''' image, tooltip text and Name from the matching AltaLinCommand* entries. None of these
    ''' buttons gets a Tag, so ClearToolbar never removes them. The top and bottom pane toolbars get
    ''' identical sets with identical Names, so only the owning ToolStrip tells a top button from a
    ''' bottom one.
    ''' </summary>
    Private Sub InitToolStrips()
        'MAIN
        With ToolStripMain
            ' One variable is reused for every button; each New creates a separate item, so
            ' reassigning it leaves the buttons already added untouched.
            Dim ts As System.Windows.Forms.ToolStripButton
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.NewProject
                .Text = AltaLinCommandText.NewProject
                .Name = AltaLinCommandName.NewProject
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.OpenProject
                .Text = AltaLinCommandText.OpenProject
                .Name = AltaLinCommandName.OpenProject
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.SaveProject
                .Text = AltaLinCommandText.SaveProject
                .Name = AltaLinCommandName.SaveProject
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ' Separators split the main toolbar into three groups: project file commands, data
            ' container commands and attribute link commands.
            Dim tsSep As System.Windows.Forms.ToolStripSeparator
            tsSep = New System.Windows.Forms.ToolStripSeparator
            .Items.Add(tsSep)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.AddDataContainer
                .Text = AltaLinCommandText.AddDataContainer
                .Name = AltaLinCommandName.AddDataContainer
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.RemoveDataContainer
                .Text = AltaLinCommandText.RemoveDataContainer
                .Name = AltaLinCommandName.RemoveDataContainer
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            tsSep = New System.Windows.Forms.ToolStripSeparator
            .Items.Add(tsSep)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.AddAttributeLink
                .Text = AltaLinCommandText.AddAttributeLink
                .Name = AltaLinCommandName.AddAttributeLink
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.RemoveAttributeLink
                .Text = AltaLinCommandText.RemoveAttributeLink
                .Name = AltaLinCommandName.RemoveAttributeLink
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.SetLinkActionToMarkOnly
                .Text = AltaLinCommandText.SetLinkActionToMarkOnly
                .Name = AltaLinCommandName.SetLinkActionToMarkOnly
                .DisplayStyle = ToolStripItemDisplayStyle.Image
                ' The two link-action buttons act as toggles. Their starting state mirrors the
                ' stored configuration flags, and clicking flips only the button's own Checked
                ' state; this method does not make the two exclusive.
                .CheckOnClick = True
                .Checked = g_Configuration.optLinkActionMark
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.SetLinkActionToCombine
                .Text = AltaLinCommandText.SetLinkActionToCombine
                .Name = AltaLinCommandName.SetLinkActionToCombine
                .DisplayStyle = ToolStripItemDisplayStyle.Image
                .CheckOnClick = True
                .Checked = g_Configuration.optLinkActionCombine
            End With
            .Items.Add(ts)
        End With

        'IZTOP
        With ToolStripIZTop
            Dim ts As System.Windows.Forms.ToolStripButton
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.PrintTable
                .Text = AltaLinCommandText.PrintTable
                .Name = AltaLinCommandName.PrintTable
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.EditPrintPreferences
                .Text = AltaLinCommandText.EditPrintPreferences
                .Name = AltaLinCommandName.EditPrintPreferences
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.PrintPreview
                .Text = AltaLinCommandText.PrintPreview
                .Name = AltaLinCommandName.PrintPreview
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            Dim tsSep As System.Windows.Forms.ToolStripSeparator
            tsSep = New System.Windows.Forms.ToolStripSeparator
            .Items.Add(tsSep)
            ' The reload button is declared under its own name but is set up and added exactly
            ' like the other buttons.
            Dim btnReloadIZDataTop As System.Windows.Forms.ToolStripButton
            btnReloadIZDataTop = New System.Windows.Forms.ToolStripButton
            With btnReloadIZDataTop
                .Image = AltaLinCommandImage.ReloadDataContainer
                .Text = AltaLinCommandText.ReloadDataContainer
                .Name = AltaLinCommandName.ReloadDataContainer
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(btnReloadIZDataTop)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.SelectAttributes
                .Text = AltaLinCommandText.SelectAttributes
                .Name = AltaLinCommandName.SelectAttributes
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.ExportToExcel
                .Text = AltaLinCommandText.ExportToExcel
                .Name = AltaLinCommandName.ExportToExcel
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.CreateDateAttributes
                .Text = AltaLinCommandText.CreateDateAttributes
                .Name = AltaLinCommandName.CreateDateAttributes
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.SelectAttributesWith
                .Text = AltaLinCommandText.SelectAttributesWith
                .Name = AltaLinCommandName.SelectAttributesWith
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ' Items.Add appends, so the trailing separator ends the fixed group; buttons added
            ' later by UpdateToolbarButtons appear to its right.
            tsSep = New System.Windows.Forms.ToolStripSeparator
            .Items.Add(tsSep)
        End With

        'IZBOTTOM
        With ToolStripIZBottom
            Dim ts As System.Windows.Forms.ToolStripButton
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.PrintTable
                .Text = AltaLinCommandText.PrintTable
                .Name = AltaLinCommandName.PrintTable
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.EditPrintPreferences
                .Text = AltaLinCommandText.EditPrintPreferences
                .Name = AltaLinCommandName.EditPrintPreferences
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.PrintPreview
                .Text = AltaLinCommandText.PrintPreview
                .Name = AltaLinCommandName.PrintPreview
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ' Same sequence as the top pane toolbar, so both panes offer the same fixed commands
            ' in the same order.
            Dim tsSep As System.Windows.Forms.ToolStripSeparator
            tsSep = New System.Windows.Forms.ToolStripSeparator
            .Items.Add(tsSep)
            Dim btnReloadIZDataBottom As System.Windows.Forms.ToolStripButton
            btnReloadIZDataBottom = New System.Windows.Forms.ToolStripButton
            With btnReloadIZDataBottom
                .Image = AltaLinCommandImage.ReloadDataContainer
                .Text = AltaLinCommandText.ReloadDataContainer
                .Name = AltaLinCommandName.ReloadDataContainer
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(btnReloadIZDataBottom)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.SelectAttributes
                .Text = AltaLinCommandText.SelectAttributes
                .Name = AltaLinCommandName.SelectAttributes
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.ExportToExcel
                .Text = AltaLinCommandText.ExportToExcel
                .Name = AltaLinCommandName.ExportToExcel
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.CreateDateAttributes
                .Text = AltaLinCommandText.CreateDateAttributes
                .Name = AltaLinCommandName.CreateDateAttributes
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            ts = New System.Windows.Forms.ToolStripButton
            With ts
                .Image = AltaLinCommandImage.SelectAttributesWith
                .Text = AltaLinCommandText.SelectAttributesWith
                .Name = AltaLinCommandName.SelectAttributesWith
                .DisplayStyle = ToolStripItemDisplayStyle.Image
            End With
            .Items.Add(ts)
            tsSep = New System.Windows.Forms.ToolStripSeparator
            .Items.Add(tsSep)
        End With
    End Sub

#End Region

#Region "Clear"

    ''' <summary>
    ''' clears the IZ, IZ Title and IZ Toolbar
    ''' </summary>
    Private Sub ClearAllControls()
        'Top
        ClearControls(Me.IZTop, Me.TitleIZTop, Me.InfoIZTop, Me.ToolStripIZTop)
        'Bottom
        ClearControls(Me.IZBottom, Me.TitleIZBottom, Me.InfoIZBottom, Me.ToolStripIZBottom)
    End Sub

    ''' <summary>
    ''' Resets one pane in a fixed order: the table control first, then title, info and toolbar. The
    ''' same helper serves both panes, and ClearAllControls calls it once for each.
    ''' </summary>
    Private Sub ClearControls(ByRef IZ As AxAxTable.AxCtrl, ByRef Title As Label, ByVal Info As Label, ByRef IZToolbar As System.Windows.Forms.ToolStrip)
        ClearIZ(IZ)
        ClearTitle(Title)
        ClearInfo(Info)
        ClearToolbar(IZToolbar)
    End Sub

    ''' <summary>
    ''' Clears the IZ
    ''' </summary>
    Private Sub ClearIZ(ByRef IZ As AxAxTable.AxCtrl)
        ' Applies the language and a fixed permission set before clearing. Value editing and plain
        ' attribute insertion are switched off, while derived attributes, links, objects, moves
        ' and deletes stay allowed.
        With IZ.Table
            .SetLanguage(g_CommandLineOption.LanguageNumber, g_CommandLineOption.IZResourceFile)
            .AllowChangeFormat = True
            .AllowCreateQueries = True
            .AllowDefineColorCoding = True
            .AllowDefineCube = True
            .AllowDeleteAttributes = True
            .AllowDetermineColumnWidth = True
            .AllowEditValues = False
            .AllowInsertAttributes = False
            .AllowInsertDerivedAttributes = True
            .AllowInsertLink = True
            .AllowInsertObjects = True
            .AllowMoveAttributes = True
            .AllowProgressDialog = True
            .AllowRedefineDerivedAttributes = True
            .UseLocalOptions = True

            ' Diagram creation is both set to False and disabled through its own call, so it stays
            ' off.
            .AllowCreateDiagram = False
            .DisableAllowCreateDiagram()

            .AnimationSpeed = AxTable.TableAnimationSpeed.tasLightning
            .ShowSymbolTexts = False

            .ShowAnalysisBar = True
            .ShowEditBar = True
            .ShowQueryBar = True
            .ShowStatusBar = True

            ' The neutral Aluminium scheme is the same colour ClearTitle and ClearInfo use, so an
            ' empty pane looks uniform.
            g_Configuration.ColorSchemes(Datacontainer.ColorSchemeTypes.Aluminium).SetColorSheme(IZ)
            .Clear()
        End With
        ' Dropping the Tag removes the file path SaveIZTables would save to. The empty title left
        ' by ClearTitle keeps that method from trying.
        IZ.Tag = Nothing
    End Sub

    ''' <summary>
    ''' If in the IZ excisting empty Kennung attributtes, they schould be removed.
    ''' </summary>
    Private Sub RemoveEmptyKennungAttributtes(ByVal CurrentIZ As AxAxTable.AxCtrl)
        ' Deletes every empty Kennung attribute except the one whose name matches the resource
        ' Kennung name. If that named attribute is itself empty while another, filled Kennung
        ' attribute exists, it is renumbered and the filled one is deleted.
        Dim i As Integer
        Dim KennungAttributeEmpty As Boolean
        Dim deleted As Boolean
        Dim oIAttributeKennung As AxTable.IAttribute = Nothing
        Dim oIAttributeUniqueKennung As AxTable.IAttribute = Nothing
        ' Each deletion shifts the attribute indices, so the scan restarts after one removal. Only
        ' a pass with no deletion visits every attribute, which makes the flag and references from
        ' that last pass the ones used below.
        Do
            deleted = False
            KennungAttributeEmpty = False
            With CurrentIZ.Table
                For i = 0 To .GetAllAttributes.Count - 1
                    If .GetAttributeAtIndex(i).BaseType = AxTable.AttributeBaseType.btAttribute Then
                        Dim oIAttribute As AxTable.IAttribute = CType(CurrentIZ.Table.GetAttributeAtIndex(i), AxTable.IAttribute)
                        If IsAttributeKennung(oIAttribute) Then
                            plStatus.Text = ResAltaLin.StatusRemovingAttributeKennung
                            Application.DoEvents()
                            ' Names are compared trimmed, so surrounding blanks on either side do
                            ' not stop the match for the named Kennung attribute.
                            If oIAttribute.Name.Trim = ResAltaLin.IZAttributeNameKennung.Trim Then
                                oIAttributeUniqueKennung = oIAttribute
                                KennungAttributeEmpty = IsAttributeEmpty(oIAttribute)
                            Else
                                If IsAttributeEmpty(oIAttribute) Then
                                    CurrentIZ.Table.DeleteAttribute(oIAttribute, True, True)
                                    deleted = True
                                    Exit For
                                Else
                                    ' When several filled Kennung attributes exist, the last one
                                    ' in index order in the final pass is the one kept here.
                                    oIAttributeKennung = oIAttribute
                                End If
                            End If
                        End If
                    End If
                Next i
            End With
        Loop Until deleted = False
        ' Runs only when all three hold: the named attribute is empty, a filled Kennung attribute
        ' survived, and the named one was found.
        If KennungAttributeEmpty And (Not (oIAttributeKennung Is Nothing)) And (Not (oIAttributeUniqueKennung Is Nothing)) Then
            oIAttributeUniqueKennung.EvalMode = AxTable.EvalType.edtOnFileOpen
            ' The named attribute receives running numbers from 1 to the record count, not the
            ' other attribute's values. The filled attribute is then deleted, so only one Kennung
            ' attribute remains.
            CopyAttributeValues(CurrentIZ.Table, oIAttributeKennung, oIAttributeUniqueKennung)
            CurrentIZ.Table.DeleteAttribute(oIAttributeKennung, True, True)
            oIAttributeUniqueKennung.Format = "####"
            CurrentIZ.Table.Refresh()
        End If
        ' Clears the status text that each matching attribute sets during the scan.
        plStatus.Text = String.Empty
    End Sub

    ''' <summary>
    ''' schreibt fortlaufende Nummern ins Zielattribut
    ''' </summary>
    Private Sub CopyAttributeValues(ByVal oITable As AxTable.ITable, ByVal oISourceAttribute As AxTable.IAttribute, ByVal oiDestinationAttribute As AxTable.IAttribute)
        ' Writes the record's position (1, 2, 3, …) into the destination attribute, in the order
        ' the record iterator returns the records. The count is read once before the loop, so it
        ' sets how many times MoveNext is called.
        Dim i, max As Integer
        Dim oISourceRecordItt As AxTable.IRecordIterator, oIDestinationRecord As AxTable.IRecord
        oISourceRecordItt = oITable.GetAllRecords
        max = oISourceRecordItt.Count
        oISourceRecordItt.Start()
        For i = 1 To max
            oIDestinationRecord = oISourceRecordItt.MoveNext
            oIDestinationRecord.Value(oiDestinationAttribute) = CObj(i)
            ' Reports progress every 10000 records. For example, with 25000 records messages
            ' appear at 10000 and 20000 only, and none at all below 10000.
            If i Mod 10000 = 0 Then
                oITable.ShowStatusMessage(String.Format(ResAltaLin.StatusCreatingAttributeUniqueID, i, max))
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Gibt an, ob das als Parameter übergebene Attribut das Kennungsattribut ist.
    ''' </summary>
    ''' <param name="oIAttribute">In Attribut</param>
    ''' <returns>True / False</returns>
    ''' <remarks>bisher wird über den Importnamen und den Datentyp INTEGER geprüft</remarks>
    Private Function IsAttributeKennung(ByVal oIAttribute As AxTable.IAttribute) As Boolean
        ' Both conditions must hold: the import name must start with the resource Kennung name
        ' (IndexOf returns 0), and the data type string must equal "INTEGER" exactly.
        Dim bReturn As Boolean = False
        If (oIAttribute.ImportName.IndexOf(ResAltaLin.IZAttributeNameKennung) = 0) = True And oIAttribute.DataType = "INTEGER" Then
            bReturn = True
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Gibt an, ob das als Parameter übergebene Attribut einen Wert besitzt
    ''' </summary>
    ''' <param name="oIAttribute">In Attribute</param>
    ''' <returns>True / False</returns>
    Private Function IsAttributeEmpty(ByVal oIAttribute As AxTable.IAttribute) As Boolean
        ' Only the first value is examined. An attribute whose first value is "0" or blank counts
        ' as empty, whatever follows. A Nothing result, which signals a read failure, counts as
        ' not empty.
        Dim bReturn As Boolean = False
        Dim sValue As String = GetAttributesFirstValue(oIAttribute)
        If sValue IsNot Nothing AndAlso (sValue = String.Empty Or sValue = "0") Then
            bReturn = True
        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Gibt den ersten Wert des als Parameter übergebenen Attributes zurück.
    ''' Gibt es nicht, wird String.Empty zurück gegeben.
    ''' </summary>
    ''' <param name="oIAttribute">In Attribut</param>
    ''' <returns>Wert des Attributes</returns>
    Private Function GetAttributesFirstValue(ByVal oIAttribute As AxTable.IAttribute) As String
        ' Returns String.Empty for every "no value" case: no iterator, Start returning False, no
        ' first value, or a null value. Otherwise it returns the first value as text.
        Dim oIAttributeValueItterator As AxTable.IAttrValueIterator, oIAttrValue As AxTable.IAttrValue
        Try
            ' Any failure while reading returns Nothing after the message box. The caller
            ' then does not treat the attribute as empty, so it is kept.
            oIAttributeValueItterator = oIAttribute.GetValues
            If oIAttributeValueItterator Is Nothing Then
                Return String.Empty
            Else
                If oIAttributeValueItterator.Start = True Then
                    oIAttrValue = oIAttributeValueItterator.MoveNext
                    If oIAttrValue Is Nothing Then
                        Return String.Empty
                    Else
                        If oIAttrValue.Value Is Nothing Then
                            Return String.Empty
                        Else
                            Return oIAttrValue.Value.ToString
                        End If
                    End If
                Else
                    Return String.Empty
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            plStatus.Text = ResAltaLin.StatusErrorCantRemoveKennung
            Return Nothing
        End Try
        Return String.Empty
    End Function

#End Region


    ''' <summary>
    ''' Setzt alle Eigenschaften für eine IZ
    ''' Color-Scheme
    ''' Title
    ''' Info
    ''' </summary>
    Private Sub SetColorSchemeForIZAndTitle(ByVal CurrentIZ As AxAxTable.AxCtrl, ByVal CurrentTitle As Label, ByVal CurrentInfo As Label, ByVal CurrentColorSchemeType As Datacontainer.ColorSchemeTypes)
        'Ab und raus, wenn die IZ gar nicht vorhanden ist
        If CurrentIZ Is Nothing Then Exit Sub

        'Color-Scheme setzen
        g_Configuration.ColorSchemes(CurrentColorSchemeType).SetColorSheme(CurrentIZ)

        'Label den Farbbalken geben
        CurrentTitle.BackColor = g_Configuration.ColorSchemes(CurrentColorSchemeType).Dark.SystemColor
        ' Title and info bars both take the scheme's Dark colour, so they form one coloured band
        ' above the pane.
        CurrentInfo.BackColor = g_Configuration.ColorSchemes(CurrentColorSchemeType).Dark.SystemColor

        'Refresh der IZ
        CurrentIZ.Table.Refresh()

    End Sub

    ''' <summary>
    ''' Clears the Title
    ''' </summary>
    Private Sub ClearTitle(ByRef Title As Label)
        ' Empty title text is what SaveIZTables and IZTablesChanged read as "no table in this
        ' pane", so clearing the title also takes the pane out of saving.
        With Title
            .Text = String.Empty
            .ImageIndex = 0
            .BackColor = g_Configuration.ColorSchemes(Datacontainer.ColorSchemeTypes.Aluminium).Dark.SystemColor
        End With
    End Sub

    ''' <summary>
    ''' Clears the Info
    ''' </summary>
    Private Sub ClearInfo(ByRef Info As Label)
        ' Mirrors ClearTitle, so the info bar keeps the same neutral colour as the title bar.
        With Info
            .Text = String.Empty
            .ImageIndex = 0
            .BackColor = g_Configuration.ColorSchemes(Datacontainer.ColorSchemeTypes.Aluminium).Dark.SystemColor
        End With
    End Sub

    ''' <summary>
    ''' Clears the IZ-Toolbar
    ''' </summary>
    Private Sub ClearToolbar(ByVal CurrentToolbar As System.Windows.Forms.ToolStrip)
        ' Removes every item that carries a Tag and keeps untagged ones, which includes the fixed
        ' buttons from InitToolStrips. RemoveAt shifts the later items down, so the scan restarts
        ' after each removal and ends after a full pass removes nothing.
        Dim bNothingRemoved As Boolean
        Dim i As Integer
        Do
            bNothingRemoved = True
            For i = 0 To CurrentToolbar.Items.Count - 1
                If Not CurrentToolbar.Items(i).Tag Is Nothing Then
                    CurrentToolbar.Items.RemoveAt(i)
                    bNothingRemoved = False
                    Exit For
                End If
            Next i
        Loop Until bNothingRemoved = True
    End Sub

#Region "File Handling"

    ''' <summary>
    ''' checks if the project and / or the IZs were changed and 
    ''' saves them then
    ''' </summary>
    Private Sub CheckSaveFirst()

        'Kein Projekt geladen
        If g_CurrentProject Is Nothing Then Exit Sub

        'Speichern, wenn geändert
        If g_CurrentProject.IsChanged = True Or IZTablesChanged() Then
            ' Answering Yes saves the project and then the modified tables. Answering No saves
            ' nothing and returns, so the caller goes ahead either way.
            If MsgBox(String.Format(ResAltaLin.MessageShouldSaveProjectChangesFirst, g_CurrentProject.Name), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                g_CurrentProject.Save()
                SaveIZTables()
            End If
        End If

    End Sub

    ''' <summary>
    ''' saves the IZ
    ''' </summary>
    Private Sub SaveIZTables()
        ' A pane is saved only when its title shows a loaded table and the table reports changes.
        ' The path comes from the control's Tag, which ClearIZ resets to Nothing.
        If Not (Me.TitleIZTop.Text = String.Empty) Then
            With Me.IZTop
                If .Table.Modified Then
                    Try
                        ' Errors are shown and swallowed, so saving the bottom pane is still
                        ' attempted after the top pane fails. The top pane shows only the message,
                        ' while the bottom pane shows the file name and the full exception.
                        .Table.SaveAs(CType(.Tag, String), "", "", True, "")
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            End With
        End If
        If Not (Me.TitleIZBottom.Text = String.Empty) Then
            With Me.IZBottom
                If .Table.Modified = True Then
                    Try
                        .Table.SaveAs(CType(.Tag, String), "", "", True, "")
                    Catch ex As Exception
                        MsgBox(String.Format(ResAltaLin.ErrorWhileSavingTableX, CType(.Tag, String)) & vbNewLine & ex.ToString)
                    End Try
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Checks for changes in the open IZs
    ''' </summary>
    ''' <returns>True / False</returns>
    Private Function IZTablesChanged() As Boolean
        ' True when either loaded pane holds unsaved changes. Both sides of each And are
        ' evaluated, so each table's Modified flag is read even for an empty pane.
        Dim bResult As Boolean = False
        If Not (Me.TitleIZTop.Text = String.Empty) And Me.IZTop.Table.Modified Then
            bResult = True
        End If
        If Not String.IsNullOrEmpty(Me.TitleIZBottom.Text) And Me.IZBottom.Table.Modified Then
            bResult = True
        End If
        Return bResult
    End Function

#End Region

#Region "Property Window"

    ''' <summary>
    ''' Void to display the Data Container properties
    ''' </summary>
    ''' <param name="lvDaten">Listview for displaying all infos</param>
    ''' <param name="DC">Data Container</param>
    Private Sub DumpDataContainerProperties(ByVal lvDaten As ListView, ByVal DC As Datacontainer.IDataContainer)
        ' Clears the list first, so the view shows only this container's rows, in a fixed order:
        ' source, data, date, age (only for a real date), table and colour scheme.
        With lvDaten
            .Items.Clear()
            DumpProperty(lvDaten, ModMain.IconListView.DataContainerSource, ResAltaLin.PropertyNameSource, String.Format("{0} ({1})", DC.SourceName, DC.SourceString))
            DumpProperty(lvDaten, ModMain.IconListView.DataContainerData, ResAltaLin.PropertyNameData, String.Format("{0} ({1})", DC.DataName, DC.DataString))
            ' A creation date equal to the zero-date sentinel means no date is known. It is shown
            ' as "-", and the age row is skipped.
            If DC.CreationDate = CType(g_sZeroDate, Date) Then
                DumpProperty(lvDaten, ModMain.IconListView.DataContainerDate, ResAltaLin.PropertyNameDate, "-")
            Else
                DumpProperty(lvDaten, ModMain.IconListView.DataContainerDate, ResAltaLin.PropertyNameDate, String.Format("{0} {1}", DC.CreationDate.ToShortDateString, DC.CreationDate.ToShortTimeString))
                Dim DifferenceInDays As Integer
                ' TimeSpan.Days counts whole days and drops the remainder, so 23 hours gives 0. A
                ' date in the future gives a negative value, which falls into the first bucket.
                DifferenceInDays = (Now - DC.CreationDate).Days
                ' Picks the age icon by bucket: 0 or less uses DataAge1, 1–4 DataAge2, 5–13
                ' DataAge3 and 14 or more DataAge4. For example, a container created 6 days ago
                ' shows 6 with DataAge3.
                Select Case DifferenceInDays
                    Case Is < 1
                        DumpProperty(lvDaten, ModMain.IconListView.DataAge1, ResAltaLin.PropertyNameAge, String.Format("{0}", DifferenceInDays))
                    Case Is < 5
                        DumpProperty(lvDaten, ModMain.IconListView.DataAge2, ResAltaLin.PropertyNameAge, String.Format("{0}", DifferenceInDays))
                    Case Is < 14
                        DumpProperty(lvDaten, ModMain.IconListView.DataAge3, ResAltaLin.PropertyNameAge, String.Format("{0}", DifferenceInDays))
                    Case Is >= 14
                        DumpProperty(lvDaten, ModMain.IconListView.DataAge4, ResAltaLin.PropertyNameAge, String.Format("{0}", DifferenceInDays))
                End Select
            End If
            DumpProperty(lvDaten, ModMain.IconListView.DataContainerDefaultIZTable, ResAltaLin.PropertyNameTable, DC.DefaultInfoZoomTable.ToString)
            DumpProperty(lvDaten, ModMain.IconListView.DataContainerDefaultColorscheme, ResAltaLin.PropertyNameColorScheme, DC.DefaultInfoZoomColorScheme.ToString)
        End With
    End Sub

    ''' <summary>
    ''' Shows the Project Properties in the listview
    ''' </summary>
    ''' <param name="lvDaten">Listview for displaying all infos</param>
    Private Sub DumpProjectProperties(ByVal lvDaten As ListView)
        ' Reads g_CurrentProject without a Nothing check, so a project must be loaded before this
        ' is called.
        With lvDaten
            .Items.Clear()
            DumpProperty(lvDaten, ModMain.IconListView.ProjectFolder, ResAltaLin.PropertyNameFolder, g_CurrentProject.Folder)
            DumpProperty(lvDaten, ModMain.IconListView.ProjectFile, ResAltaLin.PropertyNameFile, g_CurrentProject.FileName)
        End With
    End Sub

    ''' <summary>
    ''' Adds one property to the listview
    ''' </summary>
    ''' <param name="lvDaten">Listview</param>
    ''' <param name="Icon">Icon</param>
    ''' <param name="Name">Name</param>
    ''' <param name="Value">Value</param>
    Private Sub DumpProperty(ByVal lvDaten As ListView, ByVal Icon As ModMain.IconListView, ByVal Name As String, ByVal Value As String)
        ' The name goes in the first column and the value in the second. The icon enum's numeric
        ' value is used directly as the image list index.
        Dim newItm As ListViewItem
        newItm = lvDaten.Items.Add(Name)
        newItm.SubItems.Add(Value)
        newItm.ImageIndex = CInt(Icon)
    End Sub

#End Region

#Region "IZ Tools"

    ''' <summary>
    ''' returns all IAttributes of the IZTable
    ''' </summary>
    Private Function GetIAttributes(ByVal CurrentIZ As AxAxTable.AxCtrl, ByVal WithLinkAttributes As Boolean) As String()
        ' Collects the names of plain attributes (base type btAttribute). Link attributes are
        ' included only when WithLinkAttributes is True, and all other attributes are always
        ' included.
        Dim i As Integer
        Dim TempArrayList As New ArrayList
        For i = 0 To CurrentIZ.Table.GetAllAttributes.Count - 1
            If CurrentIZ.Table.GetAttributeAtIndex(i).BaseType = AxTable.AttributeBaseType.btAttribute Then
                Dim oIAttribute As AxTable.IAttribute
                oIAttribute = CType(CurrentIZ.Table.GetAttributeAtIndex(i), AxTable.IAttribute)
                If Not (oIAttribute.LeafType = AxTable.AttributeLeafType.attrLink) Or (oIAttribute.LeafType = AxTable.AttributeLeafType.attrLink And WithLinkAttributes = True) Then
                    TempArrayList.Add(CurrentIZ.Table.GetAttributeAtIndex(i).Name)
                End If
            End If
        Next i
        ' An upper bound of Count - 1 gives an array of exactly Count names. When no attribute
        ' matches, it is Dim x(-1), a zero-length array rather than Nothing.
        Dim AllAttributes(TempArrayList.Count - 1) As String
        TempArrayList.CopyTo(AllAttributes, 0)
        Return AllAttributes
    End Function

#End Region

#Region "Toolbars"

    ''' <summary>
    ''' Updates both toolbars to the current situation
    ''' </summary>
    Private Sub UpdateAllToolbarButtons()
        ' Each pane's title text selects the data container whose buttons go on that pane's
        ' toolbar. The project then adds its own buttons for both panes, after the per-container
        ' ones.
        UpdateToolbarButtons(Me.ToolStripIZTop, Me.TitleIZTop.Text)
        UpdateToolbarButtons(Me.ToolStripIZBottom, Me.TitleIZBottom.Text)
        g_CurrentProject.AddCommandButtons(Me.TitleIZTop.Text, Me.ToolStripIZTop, Me.TitleIZBottom.Text, Me.ToolStripIZBottom)
    End Sub

    ''' <summary>
    ''' Updates the given toolbar
    ''' </summary>
    ''' <param name="CurrentToolbar">Toolbar to update</param>
    ''' <param name="CurrentPUN">PUN of the iz of the toolbar</param>
    Private Sub UpdateToolbarButtons(ByVal CurrentToolbar As System.Windows.Forms.ToolStrip, ByVal CurrentPUN As String)
        'Kein Projekt geladen
        If g_CurrentProject Is Nothing Then Exit Sub

        'Stelle sicher dass DC existiert, sonst Abbruch.
        If Not g_CurrentProject.DataContainer.Contains(CurrentPUN) Then Exit Sub

        ' The old tagged buttons are removed only after both checks pass. If no project is loaded
        ' or the title names no known container, the toolbar keeps whatever was added before.
        ClearToolbar(CurrentToolbar)
        g_CurrentProject.DataContainer.Item(CurrentPUN).AddCommandButtons(CurrentToolbar)

    End Sub

#End Region

End Class
