' Wraps one Excel workbook, reached over COM, so callers can open or create it, list its
' worksheets and write a 2-D value array at a chosen start cell. Connect attaches to a running or
' newly started Excel, finds or opens the workbook and keeps it in a field that every later call
' checks through IsConnected. When Excel's UI language is en-US, each Excel call goes through
' reflection with an en-US CultureInfo as the call locale; otherwise the typed interop members are
' called directly. Errors are recorded through the inherited SetError/HasAnError pair, and COM
' references are released explicitly through ReleaseComObject.
Imports System.Globalization
Imports AxTable
Imports AltaLin.basMain
Imports AltaLin.basControl
Imports Act.Shared.Collections.Basics

Namespace ExcelExport
    Public Class ExcelApp
        Inherits BaseErrorMessage

#Region "Members"
        ''' <summary>
        ''' The Excel instance, either attached to or started by TryGetExcelApplication; it is
        ''' released in a loop by KillActiveXObjects.
        ''' </summary>
        Private m_App As Excel.Application
        ''' <summary>
        ''' The connected workbook. IsConnected treats it as live only while its FullName still
        ''' equals m_sWorkbookFile.
        ''' </summary>
        Private m_oWorkbook As Excel.Workbook
        Private m_oWorksheet As Excel.Worksheet
        ''' <summary>
        ''' The full path passed to Connect. IsConnected compares it case-insensitively with the
        ''' workbook's FullName.
        ''' </summary>
        Private m_sWorkbookFile As String
        ''' <summary>
        ''' Optional sink for progress text. When it is Nothing, PrintStatus does nothing.
        ''' </summary>
        Private m_Table As ITable

        '2008-07-04: Managing of self set CultureInfo (Excel sheets are scanned with the QueryBuilder (CultureInfo must also be
        '2008-07-23 (branch of version 4.1.87)      set here)
        Private m_bUseOtherExcelCulture As Boolean
        ''' <summary>
        ''' Locale passed to every reflected Excel call. Connect sets it only when
        ''' m_bUseOtherExcelCulture is True, and only then is it read.
        ''' </summary>
        Private m_oExcelCulture As System.Globalization.CultureInfo
#End Region

#Region "New and Dispose"
        ''' <summary>
        ''' On a fresh instance all COM fields are still Nothing, so KillActiveXObjects here mostly
        ''' clears the error state.
        ''' </summary>
        Public Sub New()
            KillActiveXObjects()

            m_sWorkbookFile = String.Empty

            '2008-07-04: Managing of self set CultureInfo (Excel sheets are scanned with the QueryBuilder
            '2008-07-23 (branch of version 4.1.87)      set here)
            m_bUseOtherExcelCulture = False
            m_oExcelCulture = Nothing
        End Sub

        ''' <summary>
        ''' Chains to the parameterless constructor first, so the cleanup and field defaults run
        ''' before the status table is stored.
        ''' </summary>
        <CLSCompliant(False)> _
        Public Sub New(ByVal Table As ITable)

            Me.New()

            m_Table = Table

        End Sub

#End Region

#Region "Connect and Disconnect"
        ''' <summary>
        ''' connects to the existing excel workbook represented by WorkbookFile
        ''' </summary>
        ''' <param name="WorkbookFile"></param>
        ''' <param name="CreateNewWorkbook">if true a new excel workbook will be created if WorkbookFile does not exists already</param>
        ''' <remarks></remarks>
        Public Sub Connect(ByVal WorkbookFile As String, _
               Optional ByVal CreateNewWorkbook As Boolean = False)
            ' FileExists records whether the path existed before this call, so a workbook is
            ' created only when the file was missing.
            Dim FileExists As Boolean
            Dim oSaveResult As Object
            Dim oWorkbooks As Object = Nothing
            Dim oWorkBook As Excel.Workbook = Nothing
            Dim sWorkbookName As String = String.Empty

            ' Disconnect releases any previously held application and workbook, so each Connect
            ' attaches to Excel again from scratch.
            ClearError()
            Disconnect()

            m_oWorkbook = Nothing
            m_sWorkbookFile = WorkbookFile

            PrintStatus(ResExcelExport.ProcedureCheckingExcelFile)
            ' A missing file with CreateNewWorkbook False leaves without SetError: HasAnError
            ' stays False, but IsConnected reports False because m_oWorkbook is Nothing.
            If System.IO.File.Exists(m_sWorkbookFile) = True Then
                FileExists = True
            Else
                FileExists = False
                If CreateNewWorkbook = False Then
                    GoTo EXIT_CLEANUP
                End If
            End If

            ' Attaches to a running Excel or starts one. On failure the error is already recorded
            ' and m_App stays Nothing.
            If TryGetExcelApplication() = False Then
                GoTo EXIT_CLEANUP
            End If

            ' using English culture with excel fails when using another culture with ado.net
            Dim languageID As Integer = m_App.LanguageSettings.LanguageID(Office.MsoAppLanguageID.msoLanguageIDUI)
            ' The UI language decides the calling style for the rest of this connection: 1033
            ' switches every later Excel call to reflection with the en-US locale, and any other
            ' value uses plain early-bound calls.
            If (languageID = 1033) Then ' en-US
                m_bUseOtherExcelCulture = True
                m_oExcelCulture = New System.Globalization.CultureInfo("en-US")
            Else
                m_bUseOtherExcelCulture = False
                m_oExcelCulture = Nothing
            End If

            PrintStatus(ResExcelExport.ProcedureCheckingOpenExcelFiles)

            ' Looks for the target among the workbooks already open in this Excel by comparing
            ' full paths case-insensitively. A match jumps straight to EXIT_CONNECT, so that
            ' workbook is reused without being reopened, activated, minimized or made visible.
            For Each oWorkBook In m_App.Workbooks
                Try
                    If m_bUseOtherExcelCulture = True Then
                        sWorkbookName = oWorkBook.GetType.InvokeMember("FullName", System.Reflection.BindingFlags.GetProperty, Nothing, oWorkBook, Nothing, m_oExcelCulture)
                    Else
                        sWorkbookName = oWorkBook.FullName
                    End If
                Catch ex As Exception
                    ' A failure to read a name shows a message box and ends the connect without
                    ' calling SetError, so HasAnError stays False.
                    MsgBox(ResExcelExport.CantGetWorkbookName & vbCrLf & ex.Message)
                    GoTo EXIT_CLEANUP
                End Try
                If sWorkbookName.ToLower() = m_sWorkbookFile.ToLower Then
                    GoTo EXIT_CONNECT
                End If
            Next oWorkBook

            ' A workbook is created only when creation was requested and the file did not exist.
            ' It is saved under the target path so that the open step below can open it by that
            ' path.
            If CreateNewWorkbook And FileExists = False Then
                PrintStatus(ResExcelExport.ProcedureCreatingNewExcelFile)
                Try
                    'workbook sammlung
                    If m_bUseOtherExcelCulture = True Then
                        oWorkBook = m_App.Workbooks.GetType.InvokeMember("Add", System.Reflection.BindingFlags.InvokeMethod, Nothing, m_App.Workbooks, Nothing, m_oExcelCulture)
                    Else
                        oWorkBook = m_App.Workbooks.Add()
                    End If
                Catch ex As Exception
                    SetError(String.Format(ResExcelExport.CantCreateExcelFile, m_sWorkbookFile) & vbCrLf & ex.Message)
                    GoTo EXIT_CLEANUP
                End Try

                Try
                    'work neue workbook abspeichern
                    If m_bUseOtherExcelCulture = True Then
                        oSaveResult = m_App.Workbooks.GetType.InvokeMember("SaveAs", System.Reflection.BindingFlags.InvokeMethod, Nothing, oWorkBook, New Object() {m_sWorkbookFile}, m_oExcelCulture)
                    Else
                        oWorkBook.SaveAs(m_sWorkbookFile)
                    End If
                Catch ex As Exception
                    SetError(String.Format(ResExcelExport.CantSaveExcelFile, m_sWorkbookFile) & vbCrLf & ex.Message)
                    GoTo EXIT_CLEANUP
                End Try
            End If

            ' Both an existing file and a freshly saved new one reach this point. The workbook
            ' returned by Open replaces any reference held in oWorkBook.
            PrintStatus(ResExcelExport.ProcedureOpenExcelFile)
            Try
                'work öffnet gewünsche Workbook
                If m_bUseOtherExcelCulture = True Then
                    oWorkBook = m_App.Workbooks.GetType.InvokeMember("Open", System.Reflection.BindingFlags.InvokeMethod, Nothing, m_App.Workbooks, New Object() {m_sWorkbookFile}, m_oExcelCulture)
                Else
                    oWorkBook = m_App.Workbooks.Open(m_sWorkbookFile)
                End If
            Catch ex As Exception
                SetError(String.Format(ResExcelExport.CantOpenExcelFile, m_sWorkbookFile) & vbCrLf & ex.Message)
                GoTo EXIT_CLEANUP
            End Try

            ' The workbook must be stored before ActivateWorkbook is called, because HasAnError is
            ' the only signal that activation failed.
            m_oWorkbook = oWorkBook
            ActivateWorkbook(m_oWorkbook)
            If HasAnError Then GoTo EXIT_CLEANUP

            ' Lets pending window messages run so Excel and the host form can repaint before the
            ' window state changes.
            System.Windows.Forms.Application.DoEvents()

            ' Excel is minimized first and then made visible, so it ends up shown in the taskbar
            ' without covering the calling window.
            Try
                If m_bUseOtherExcelCulture = True Then
                    m_App.GetType.InvokeMember("WindowState", System.Reflection.BindingFlags.SetProperty, Nothing, m_App, New Object() {Excel.XlWindowState.xlMinimized}, m_oExcelCulture)
                Else
                    m_App.WindowState = Excel.XlWindowState.xlMinimized
                End If
            Catch ex As Exception
                SetError(ResExcelExport.CantMinimizeExcelApplication & vbCrLf & ex.Message)
                GoTo EXIT_CLEANUP
            End Try

            m_App.Visible = True


' Reached by the jump for an already open workbook and by falling through after a successful open.
' Both paths store oWorkBook as the connected workbook.
EXIT_CONNECT:
            PrintStatus("")

            m_oWorkbook = oWorkBook

' Every path ends here. The local references are only set to Nothing and are not released, because
' m_oWorkbook may still point at the same workbook.
EXIT_CLEANUP:
            If Not oWorkbooks Is Nothing Then oWorkbooks = Nothing
            If Not oWorkBook Is Nothing Then oWorkBook = Nothing

        End Sub

        ''' <summary>
        ''' Releases the worksheet, the workbook and the application in that order, and clears the
        ''' previous error state first.
        ''' </summary>
        Public Sub Disconnect()
            KillActiveXObjects()
        End Sub
#End Region

#Region "Methods"
        ''' <summary>
        ''' True only when a workbook is held and its current FullName matches the stored path
        ''' case-insensitively. If the names differ, the getter ends without Return and so yields
        ''' False; a failed name read also records an error.
        ''' </summary>
        Public ReadOnly Property IsConnected() As Boolean
            Get
                Dim sFullName As String

                If m_oWorkbook Is Nothing Then
                    Return False
                End If

                Try
                    If m_bUseOtherExcelCulture = True Then
                        sFullName = m_oWorkbook.GetType.InvokeMember("FullName", System.Reflection.BindingFlags.GetProperty, Nothing, m_oWorkbook, Nothing, m_oExcelCulture)
                    Else
                        sFullName = m_oWorkbook.FullName
                    End If
                Catch ex As Exception
                    SetError(ResExcelExport.CantGetWorkbookName & vbCrLf & ex.Message)
                    Return False
                End Try

                If sFullName.ToLower = m_sWorkbookFile.ToLower Then
                    Return True
                End If

            End Get
        End Property
        ''' <summary>
        ''' worksheet collection will be cleared and filled with all standard worksheets
        ''' accessed by the excel workbook that is currently connected by this class instance
        ''' </summary>
        ''' <param name="cbxWorksheets">combobox that will be filled</param>
        ''' <remarks></remarks>
        Public Sub FillComboboxWithWorksheets(ByVal cbxWorksheets As System.Windows.Forms.ComboBox)
            ' Fills the combo box after clearing it. Only sheets whose Type is xlWorksheet are
            ' added, in workbook order, and a failed name read stops the loop.
            Dim oWorksheet As Excel.Worksheet = Nothing
            Dim oWorksheets As Excel.Sheets = Nothing
            Dim oWorksheetType As Excel.XlSheetType
            Dim sWorksheetName As String = String.Empty

            ClearError()
            ' When no workbook is connected, the combo box is left untouched.
            If IsConnected = False Then Exit Sub
            cbxWorksheets.Items.Clear()

            PrintStatus(ResExcelExport.ProcedureDeterminingWorksheets)
            Try
                ' The worksheet collection is held so it can be released at the end with the loop
                ' variable.
                oWorksheets = m_oWorkbook.Worksheets
            Catch ex As Exception
                SetError(String.Format(ResExcelExport.CantGetWorksheetsFromWorkbook, m_oWorkbook.Name) & vbCrLf & ex.ToString)
            End Try

            For Each oWorksheet In oWorksheets
                Try
                    If m_bUseOtherExcelCulture = True Then
                        oWorksheetType = oWorksheet.GetType.InvokeMember("Type", System.Reflection.BindingFlags.GetProperty, Nothing, oWorksheet, Nothing, m_oExcelCulture)
                    Else
                        oWorksheetType = oWorksheet.Type
                    End If
                Catch ex As Exception
                    SetError(ResExcelExport.CantGetWorkSheetType & vbCrLf & ex.Message)
                End Try

                Try
                    ' The name is read before the type test, but it is added only when the type
                    ' check below passes.
                    sWorksheetName = oWorksheet.Name
                Catch ex As Exception
                    SetError(ResExcelExport.CantGetWorkSheetName & vbCrLf & ex.Message)
                    Exit For
                End Try

                'MUST ignore xlExcel4MacroSheet = 3
                If (oWorksheetType = Excel.XlSheetType.xlWorksheet) Then
                    cbxWorksheets.Items.Add(sWorksheetName)
                End If
            Next oWorksheet

            ' Clears the status line before the collection and the last iterated worksheet are
            ' released.
            PrintStatus("")

            'objekte vernichten
            KillActiveXObject(oWorksheets)
            KillActiveXObject(oWorksheet)

        End Sub
        ''' <summary>
        ''' Returns the name of the sheet that holds the application's active cell after the
        ''' connected workbook is activated. It returns an empty string when not connected or when
        ''' activation or the read fails.
        ''' </summary>
        Public Function GetCurrentWorksheetName() As String
            Dim sWorksheetName As String = String.Empty

            ClearError()
            If IsConnected = False Then Return sWorksheetName

            'work aktiviert workbook, auf das verwiesen wird
            ActivateWorkbook(m_oWorkbook)
            If HasAnError Then Return sWorksheetName

            Try
                If m_bUseOtherExcelCulture = True Then
                    sWorksheetName = m_oWorkbook.Application.ActiveCell.Worksheet.GetType.InvokeMember("Name", System.Reflection.BindingFlags.GetProperty, Nothing, m_oWorkbook.Application.ActiveCell.Worksheet, Nothing, m_oExcelCulture)
                Else
                    sWorksheetName = m_oWorkbook.Application.ActiveCell.Worksheet.Name
                End If
            Catch ex As Exception
                SetError(ResExcelExport.CantGetWorkSheetName & vbCrLf & ex.ToString)
            End Try

            Return sWorksheetName

        End Function


        ''' <summary>
        ''' Activates the named sheet and returns its active cell address. It returns an empty
        ''' string when not connected, when no sheet name matches or when the read fails.
        ''' </summary>
        Public Function GetCurrentCellName(ByVal WorksheetName As String) As String
            Dim sCellName As String
            Dim oWorksheet As Excel.Worksheet = Nothing

            ClearError()
            '::init
            sCellName = String.Empty

            If IsConnected = False Then Return sCellName

            'work aktiviert workbook, auf das verwiesen wird
            ActivateWorkbook(m_oWorkbook)
            If HasAnError Then Return sCellName

            '::find all worksheets
            For Each oWorksheet In m_oWorkbook.Worksheets
                ' Name comparison is case-sensitive here, but not in GetCurrentCell,
                ' SetCurrentCell or WorksheetExists.
                If oWorksheet.Name = WorksheetName Then
                    'work aktiviere gewünschtes worksheet
                    ActivateWorkSheet(oWorksheet)
                    Try
                        If m_bUseOtherExcelCulture = True Then
                            sCellName = m_oWorkbook.Application.ActiveCell.GetType.InvokeMember("Address", System.Reflection.BindingFlags.GetProperty, Nothing, m_oWorkbook.Application.ActiveCell, Nothing, m_oExcelCulture)
                        Else
                            sCellName = m_oWorkbook.Application.ActiveCell.Address(ReferenceStyle:=Excel.XlReferenceStyle.xlA1)
                        End If
                    Catch ex As Exception
                        SetError(ResExcelExport.CantGetCurrentCellName & vbCrLf & ex.Message)
                    End Try

                    Exit For
                End If
            Next oWorksheet

            'objekte vernichten
            KillActiveXObject(oWorksheet)

            ' The worksheet is activated as a side effect, so a later GetCurrentWorksheetName
            ' returns this sheet.
            Return sCellName
        End Function
        ''' <summary>
        ''' fills data to the worksheet and insert rows if needed
        ''' </summary>
        ''' <param name="WorksheetName">worksheet the data will be insertet to</param>
        ''' <param name="StartCell">cellname where to start from</param>
        ''' <param name="ValueArray">rows and columns to be insertet</param>
        ''' <remarks></remarks>
        Public Sub SetData(ByVal WorksheetName As String, _
                                   ByVal StartCell As String, _
                                   ByVal ValueArray As Object(,), _
                                   ByVal ClearRange As Boolean)

            '9/12/2004: Fix for overwrite the clipboard! Data will be transfered over clipboard. ---> NO MORE CLIPBOARD IS USED
            '           This is needed... otherweise, many usages of MSS won't work;
            '           Text is limited to 1024 and Format issues were possible
            '           PS:     This procedure was improved (about 40 %) by using DataInsertion instead of ClipBoard

            '20070926: Fix for transfering data to excel > this was currently broken due to 20070524 fixes (V3.4ex-V4.0.69.812)
            '   also did this fix the broking of blanks and the columns change issue
            Dim lLastCol As Int32
            Dim lLastRow As Int32
            ' The row and column limits checked against the start cell plus the array size. With
            ' these values a sheet ends at row 65536 and column 256.
            Const lLastPossibleRow As Int32 = 65536
            Const lLastPossibleCol As Int32 = 256
            ' Any value whose text is longer than this many characters is left out of the bulk
            ' array write and written to its cell on its own afterwards.
            Const lMaxChars As Int32 = 911
            Dim lInsertRow As Int32
            Dim lInsertCol As Int32
            Dim lRow As Int32
            Dim lCol As Int32
            Dim oStartCell As Excel.Range = Nothing
            Dim lOldChar As Int32
            Dim oRange2Clear As Object

            ' Holds the oversized values with their zero-based array positions, so they can be
            ' written cell by cell after the bulk write.
            Dim aryBadValues As List(Of BadValue)
            Dim oBadValue As BadValue
            Dim i As Int32
            Dim c As Int32
            Dim r As Int32

            ClearError()
            oRange2Clear = Nothing

            '   limited values
            lLastRow = ValueArray.GetLength(0)
            ' Dimension 0 of ValueArray is taken as rows and dimension 1 as columns, so
            ' ValueArray(r, c) maps to start row + r and start column + c.
            lLastCol = ValueArray.GetLength(1)

            'work set the current cell to the cell given in 'StartCell'
            'if this currentcell will be set the workstysheet will also activated
            If SetCurrentCell(WorksheetName, StartCell) = False Then
                ' SetCurrentCell activates the sheet and selects StartCell, and GetCurrentCell
                ' below relies on that selection to return the start cell as the active cell.
                SetError(String.Format(ResExcelExport.CantFindStartCellOnWorksheetInExcelFile, StartCell, WorksheetName, m_sWorkbookFile) & vbCrLf & ResExcelExport.CantTransferDataToExcel)
                Exit Sub
            End If

            'get the current cell from the activated worksheet
            oStartCell = GetCurrentCell(WorksheetName)
            ' GetCurrentCell returns Nothing without an error when no sheet name matches.
            If (oStartCell Is Nothing) Then Exit Sub

            'is the range big enough???

            '   too many rows
            If (oStartCell.Row + lLastRow - 1) > lLastPossibleRow Then
                ' Example: a start cell in row 65000 with 600 rows gives 65000 + 600 - 1 = 65599,
                ' which is above 65536, so the message reports 63 rows too many and nothing is
                ' written.
                SetError(String.Format(ResExcelExport.StartCellIsInRow, oStartCell.Row) & vbCrLf & _
                              String.Format(ResExcelExport.RowsShouldBeTransfered, lLastRow) & vbCrLf & _
                              String.Format(ResExcelExport.ToMuchRowsForExcelMaxRows, oStartCell.Row + lLastRow - 1 - lLastPossibleRow, lLastPossibleRow) & vbCrLf & _
                              ResExcelExport.CantTransferDataToExcel)
                GoTo EXIT_UPDATE
            ElseIf (oStartCell.Column + lLastCol - 1) > lLastPossibleCol Then
                ' Example: a start cell in column 250 with 10 columns gives 259, which is above
                ' 256, so the message reports 3 columns too many. Rows are checked first, so at
                ' most one of the two messages appears.
                SetError(String.Format(ResExcelExport.StartCellIsInColumn, oStartCell.Column) & vbCrLf & _
                              String.Format(ResExcelExport.ColumnsShouldBeTransfered, lLastCol) & vbCrLf & _
                              String.Format(ResExcelExport.ToMuchColumnsForExcelMaxColumns, oStartCell.Column + lLastCol - 1 - lLastPossibleCol, lLastPossibleCol) & vbCrLf & _
                              ResExcelExport.CantTransferDataToExcel)
                GoTo EXIT_UPDATE
            End If

            System.Windows.Forms.Application.DoEvents()

            '::Clear the contents if wanted by calling method
            If ClearRange = True Then
                ' A failure while clearing is only recorded, and the data transfer still
                ' continues.
                Try
                    If m_bUseOtherExcelCulture = True Then
                        '2008-11-18: we need here a member function return stored in an object
                        oRange2Clear = oStartCell.GetType.InvokeMember("SpecialCells", System.Reflection.BindingFlags.InvokeMethod, Nothing, oStartCell, New Object() {CInt(Excel.XlCellType.xlCellTypeLastCell)}, m_oExcelCulture)
                        oRange2Clear = oRange2Clear.GetType.InvokeMember("SpecialCells", System.Reflection.BindingFlags.InvokeMethod, Nothing, oRange2Clear, New Object() {CInt(Excel.XlSpecialCellsValue.xlTextValues)}, m_oExcelCulture)

                        'problem: oRange2Clear.ClearContents does not work in QB > casting to Range:=
                        oRange2Clear.GetType.InvokeMember("ClearContents", System.Reflection.BindingFlags.InvokeMethod, Nothing, oRange2Clear, Nothing, m_oExcelCulture)
                    Else
                        ' Takes the sheet's last used cell and then the text-valued cells within
                        ' that range, and clears their contents only; formats are kept.
                        oStartCell.SpecialCells(Excel.XlCellType.xlCellTypeLastCell).SpecialCells(Excel.XlSpecialCellsValue.xlTextValues).ClearContents()
                    End If
                Catch ex As Exception
                    SetError(ResExcelExport.ErrorWhileClearingDataRange & vbCrLf & ex.Message)
                End Try
            End If

            System.Windows.Forms.Application.DoEvents()

            ' The array is scanned and edited in place before the transfer, so the caller's
            ' ValueArray is changed by this call.
            aryBadValues = New List(Of BadValue)

            ' The scan runs column by column, so the running cell index is c * lLastRow + r.
            ' Nothing entries are skipped, and empty strings pass through unchanged.
            For c = 0 To lLastCol - 1

                For r = 0 To lLastRow - 1
                    If (Not (ValueArray(r, c) Is Nothing)) Then

                        ' The length is taken before escaping. Replacing '=' with '#' keeps the
                        ' length the same, so the oversize test below still applies to the text as
                        ' written.
                        lOldChar = ValueArray(r, c).ToString.Length

                        '   escape the first character if it is a '='
                        If (lOldChar > 0) Then
                            If (ValueArray(r, c).ToString.Chars(0) = "="c) Then
                                ' A leading '=' would make Excel treat the text as a formula, so
                                ' "=SUM(A1)" is written as "#SUM(A1)".
                                ValueArray(r, c) = "#" & ValueArray(r, c).ToString.Substring(1, lOldChar - 1)
                            End If
                        End If

                        ' For an oversized value, the escaped text and its position are saved, and
                        ' its cell in the bulk array is blanked.
                        If (lOldChar > lMaxChars) Then
                            '   save bad values and avoid a big jam
                            oBadValue = New BadValue
                            oBadValue.Column = c
                            oBadValue.Row = r
                            oBadValue.Value = ValueArray(r, c)
                            aryBadValues.Add(oBadValue)
                            ValueArray(r, c) = String.Empty
                        End If

                        ' Reports progress every 5000 cells by running index. With 1000 rows, cell
                        ' (r=0, c=5) has index 5000 and prints a status, while cells holding
                        ' Nothing never print.
                        If (((c * lLastRow) + r) Mod 5000 = 0) Then
                            PrintStatus(String.Format(ResExcelExport.ProcedureCheckingData, (c * lLastRow) + r, lLastCol * lLastRow))
                        End If
                    End If
                Next r

            Next c

            PrintStatus(ResExcelExport.ProcedureInsertingDataArray)
            Try

                '::Insert the data into the worksheet with array value ... be aware of all values
                If m_bUseOtherExcelCulture = True Then

                    ' One Value assignment on a range the size of the array, anchored at the start
                    ' cell, writes the whole array in a single call.
                    oStartCell.Resize(lLastRow, lLastCol).GetType.InvokeMember("Value", System.Reflection.BindingFlags.SetProperty, Nothing, oStartCell.Resize(lLastRow, lLastCol), New Object() {ValueArray}, m_oExcelCulture)

                Else

                    oStartCell.Resize(lLastRow, lLastCol).Value = ValueArray

                End If
            Catch ex As Exception
                SetError(ResExcelExport.ErrorWhileInsertingDataArrayToExcel & vbCrLf & ex.ToString)
                GoTo EXIT_UPDATE
            End Try
            PrintStatus(ResExcelExport.ProcedureInsertingDataArray & "...")

            ' The absolute coordinates of the start cell are taken once so that each saved
            ' zero-based position can be converted to a sheet cell.
            lInsertCol = oStartCell.Column
            lInsertRow = oStartCell.Row

            For i = 0 To aryBadValues.Count - 1
                PrintStatus(String.Format(ResExcelExport.ProcedureInsertingBadData, i, aryBadValues.Count))

                Try
                    ' Example: with start cell B3 (row 3, column 2), a saved value at r=4, c=1
                    ' goes to row 7, column 3, which is C7.
                    lRow = lInsertRow + aryBadValues(i).Row
                    lCol = lInsertCol + aryBadValues(i).Column

                    If m_bUseOtherExcelCulture = True Then

                        oStartCell.Worksheet.Cells(lRow, lCol).GetType.InvokeMember("Value", System.Reflection.BindingFlags.SetProperty, Nothing, oStartCell.Worksheet.Cells(lRow, lCol), New Object() {aryBadValues(i).Value}, m_oExcelCulture)

                    Else

                        oStartCell.Worksheet.Cells(lRow, lCol) = aryBadValues(i).Value

                    End If

                Catch ex As Exception
                    ' Saved values are longer than 911 characters, so taking the first 20 for the
                    ' message always fits. The first failed cell stops the remaining writes.
                    SetError(String.Format(ResExcelExport.ErrorWhileInsertingOneValueToExcel, aryBadValues(i).Value.ToString.Substring(0, 20) & "...") & vbCrLf & ex.ToString)
                    GoTo EXIT_UPDATE
                End Try
            Next i

            PrintStatus("")

' Every exit after the start cell is found comes here, so the cleared range and the start cell are
' released on success and on error alike.
EXIT_UPDATE:
            '::Release allocated resources
            KillActiveXObject(oRange2Clear)
            KillActiveXObject(oStartCell)

        End Sub

        ''' <summary>
        ''' Activates the named sheet (matched case-insensitively) and selects CellName. It returns
        ''' False when not connected or when selection fails. When no sheet name matches, it still
        ''' returns True.
        ''' </summary>
        Public Function SetCurrentCell(ByVal WorksheetName As String, _
                                                 ByVal CellName As String) As Boolean
            Dim bReturnValue As Boolean = True
            Dim oWorksheet As Excel.Worksheet = Nothing

            ClearError()
            If IsConnected = False Then
                Return False
            End If

            'work aktiviert workbook, auf das verwiesen wird
            ActivateWorkbook(m_oWorkbook)
            ' An activation failure skips the sheet search but still returns True, so callers must
            ' also check HasAnError.
            If HasAnError Then GoTo EXIT_SET_CELL

            For Each oWorksheet In m_oWorkbook.Worksheets
                If oWorksheet.Name.ToLower = WorksheetName.ToLower Then
                    'work aktiviere gewünschtes worksheet
                    ActivateWorkSheet(oWorksheet)
                    If HasAnError Then GoTo EXIT_SET_CELL

                    'work rufe die methode zum auswählen der zelle auf
                    Try
                        If m_bUseOtherExcelCulture = True Then
                            oWorksheet.Range(CellName).GetType.InvokeMember("Select", System.Reflection.BindingFlags.InvokeMethod, Nothing, oWorksheet.Range(CellName), Nothing, m_oExcelCulture)
                        Else
                            oWorksheet.Range(CellName).Select()
                        End If
                    Catch ex As Exception
                        Me.SetError(String.Format(ResExcelExport.CantSelectCellOnWorkSheetInExcelFile, m_sWorkbookFile, oWorksheet.Name, CellName) & vbCrLf & ex.ToString)
                        bReturnValue = False
                    End Try

                    Exit For
                End If
            Next oWorksheet

' Releases the worksheet the loop variable still refers to, on both the match path and the error
' jump.
EXIT_SET_CELL:
            KillActiveXObject(oWorksheet)

            Return bReturnValue
        End Function

        ''' <summary>
        ''' Matches the sheet name case-insensitively without activating anything, so the user's
        ''' current selection in Excel is not disturbed. It returns False when not connected.
        ''' </summary>
        Public Function WorksheetExists(ByVal WorksheetName As String) As Boolean
            Dim bReturnValue As Boolean = False
            Dim oWorksheet As Excel.Worksheet = Nothing

            If IsConnected = False Then
                Exit Function
            End If

            For Each oWorksheet In m_oWorkbook.Worksheets
                If oWorksheet.Name.ToLower = WorksheetName.ToLower Then
                    bReturnValue = True
                    Exit For
                End If
            Next oWorksheet

            KillActiveXObject(oWorksheet)

            Return bReturnValue
        End Function
        ''' <summary>
        ''' Only shows Excel again; it does not restore a minimized window or activate it.
        ''' </summary>
        Public Sub BringWindowToFront()
            'work zeigt excel an
            If Me.IsConnected = False Then Exit Sub

            m_App.Visible = True

        End Sub
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' Activates the named sheet and returns the application's active cell as a live Range, or
        ''' Nothing when not connected, on activation failure or when no name matches. The caller
        ''' owns the returned Range and must release it, as SetData does.
        ''' </summary>
        Private Function GetCurrentCell(ByVal WorksheetName As String) As Excel.Range
            Dim oCurrentCell As Excel.Range = Nothing
            Dim oWorksheet As Excel.Worksheet = Nothing

            If IsConnected = False Then
                Exit Function
            End If

            'work aktiviert workbook, auf das verwiesen wird
            ActivateWorkbook(m_oWorkbook)
            If HasAnError Then Exit Function

            '::find correct worksheet
            For Each oWorksheet In m_oWorkbook.Worksheets
                If oWorksheet.Name.ToLower = WorksheetName.ToLower Then
                    ActivateWorkSheet(oWorksheet)
                    If HasAnError Then GoTo EXIT_GET_CELL

                    Try
                        ' The active cell depends on the selection made earlier, so calling
                        ' SetCurrentCell first makes this return the intended cell.
                        oCurrentCell = m_oWorkbook.Application.ActiveCell
                    Catch ex As Exception
                        SetError(ResExcelExport.CantGetCurrentCellRange & vbCrLf & ex.ToString)
                    End Try

                    Exit For
                End If
            Next oWorksheet

EXIT_GET_CELL:
            KillActiveXObject(oWorksheet)

            Return oCurrentCell
        End Function

        ''' <summary>
        ''' Failures are only recorded through SetError, so callers check HasAnError right after
        ''' this call.
        ''' </summary>
        Private Sub ActivateWorkSheet(ByVal oWorkSheet As Excel.Worksheet)

            Try
                If m_bUseOtherExcelCulture = True Then
                    oWorkSheet.GetType.InvokeMember("Activate", System.Reflection.BindingFlags.InvokeMethod, Nothing, oWorkSheet, Nothing, m_oExcelCulture)
                Else
                    oWorkSheet.Activate()
                End If
            Catch ex As Exception
                SetError(String.Format(ResExcelExport.CantActivateWorkSheet, oWorkSheet.Name) & vbCrLf & ex.Message)
            End Try

        End Sub
        ''' <summary>
        ''' Like ActivateWorkSheet, this reports failure only through the error state and never
        ''' throws.
        ''' </summary>
        Private Sub ActivateWorkbook(ByVal oWorkbook As Excel.Workbook)

            Try
                If m_bUseOtherExcelCulture = True Then
                    oWorkbook.GetType.InvokeMember("Activate", System.Reflection.BindingFlags.InvokeMethod, Nothing, oWorkbook, Nothing, m_oExcelCulture)
                Else
                    oWorkbook.Activate()
                End If
            Catch ex As Exception
                SetError(String.Format(ResExcelExport.CantActivateWorkbook, oWorkbook.Name) & vbCrLf & ex.Message)
            End Try

        End Sub
        ''' <summary>
        ''' Calls ReleaseComObject until the count reaches zero, dropping every reference the
        ''' runtime wrapper holds, and pumps messages between calls. A Nothing argument is ignored.
        ''' </summary>
        Private Sub KillActiveXObject(ByRef oObject As Object)
            Dim iObjInUse As Integer

            'objekt freigeben
            If oObject Is Nothing Then Exit Sub
            Do
                iObjInUse = ReleaseComObject(oObject)
                System.Windows.Forms.Application.DoEvents()
            Loop While iObjInUse > 0

        End Sub
        ''' <summary>
        ''' Marshal.ReleaseComObject for an object Excel gave through COM; an object that did not come
        ''' through COM holds no COM reference, so there is nothing to release (count 0).
        ''' </summary>
        Private Function ReleaseComObject(ByVal oObject As Object) As Integer
            ' A plain .NET object holds no COM reference, so 0 is returned and release loops stop
            ' at once instead of throwing.
            If Not System.Runtime.InteropServices.Marshal.IsComObject(oObject) Then Return 0
            Return System.Runtime.InteropServices.Marshal.ReleaseComObject(oObject)
        End Function
        ''' <summary>
        ''' Releases the cached worksheet, the workbook and the application in that order, and sets
        ''' each field to Nothing. The worksheet and workbook are released once, and a remaining
        ''' count is reported as an error.
        ''' </summary>
        Private Sub KillActiveXObjects()
            Dim iObjInUse As Int32

            ' Clearing here means a Disconnect inside Connect also drops any error left from
            ' earlier calls.
            ClearError()

            'blind worksheet freigeben
            If Not m_oWorksheet Is Nothing Then
                iObjInUse = ReleaseComObject(m_oWorksheet)
                If iObjInUse > 0 Then
                    SetError(String.Format(ResExcelExport.StillActiveExcelObjects, iObjInUse.ToString, "Worksheet(s)"))
                End If
                m_oWorksheet = Nothing
            End If

            'workbook objekt freigeben
            If Not m_oWorkbook Is Nothing Then
                iObjInUse = ReleaseComObject(m_oWorkbook)
                If iObjInUse > 0 Then
                    SetError(String.Format(ResExcelExport.StillActiveExcelObjects, iObjInUse.ToString, "Workbook(s)"))
                End If
                m_oWorkbook = Nothing
            End If

            'application objekt freigeben
            If Not m_App Is Nothing Then
                ' The application wrapper is released repeatedly until its count is zero, so Excel
                ' can shut down if it has nothing else open.
                Do
                    iObjInUse = ReleaseComObject(m_App)
                    System.Windows.Forms.Application.DoEvents()
                Loop While iObjInUse > 0
                If iObjInUse > 0 Then
                    SetError(String.Format(ResExcelExport.StillActiveExcelObjects, iObjInUse.ToString, "Application(s)"))
                End If
                m_App = Nothing
            End If

        End Sub
        ''' <summary>
        ''' Sends the text to the table's status display when a table was given. The two DoEvents
        ''' calls let the host UI repaint during long Excel operations.
        ''' </summary>
        Private Sub PrintStatus(ByVal sText As String)
            '9/11/2004: Please use the general status message
            If m_Table Is Nothing Then Exit Sub
            m_Table.ShowStatusMessage(sText)
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
        End Sub
        ''' <summary>
        ''' Attaches to or starts Excel to read its version string. It returns an empty string when
        ''' that fails, and the application stays held until Disconnect.
        ''' </summary>
        Public Function GetVersion() As String
            Dim strVersion As String
            ClearError()

            strVersion = String.Empty
            'work verbindung zur app herstellen
            If TryGetExcelApplication() Then
                strVersion = m_App.Version
            End If
            Return strVersion

        End Function
        ''' <summary>
        ''' Returns True immediately when m_App is already held. Otherwise it attaches to a running
        ''' Excel and starts a new one only when none is found, returning False with an error
        ''' recorded when neither works.
        ''' </summary>
        Private Function TryGetExcelApplication() As Boolean
            Dim bRes As Boolean
            Dim oTmp As Object = Nothing
            Dim bGetResult As Boolean = False

            If m_App Is Nothing Then

                PrintStatus(ResExcelExport.ProcedureCheckExcelApplication)
                'adresse testen
                bRes = False
                Try
                    ' GetObject with no path attaches to an already running Excel instance and
                    ' throws when none is registered, which is treated as the start-a-new-one
                    ' case.
                    oTmp = GetObject(, "Excel.Application")
                    bRes = True
                Catch ex As Exception
                    bRes = False
                End Try

                If bRes = False Then
                    'kein excel gestartet
                    PrintStatus(ResExcelExport.ProcedureOpenExcelApplication)
                    Try
                        ' CreateObject with an empty server name starts a new Excel instance on
                        ' the local machine.
                        oTmp = CreateObject("Excel.Application", "")
                    Catch ex As Exception
                        SetError(ResExcelExport.CantCreateExcelAppObject & vbCrLf & ex.Message)
                        GoTo EXIT_GET_APP
                    End Try
                End If

                If oTmp Is Nothing Then
                    SetError(ResExcelExport.CantCreateExcelAppObject)
                    GoTo EXIT_GET_APP
                End If

                PrintStatus(ResExcelExport.ProcedureConnectingWithExcelApplication)
                Try
                    m_App = oTmp
                Catch ex As Exception
                    SetError(ResExcelExport.CantCreateExcelAppObject & vbCrLf & ex.Message)
                    GoTo EXIT_GET_APP
                End Try

            End If

            ' Reached both when m_App was already set and when it was just obtained.
            bGetResult = True

EXIT_GET_APP:
            PrintStatus("")

            Return bGetResult

        End Function
#End Region


        ''' <summary>
        ''' An array position relative to the start cell, together with the oversized value that
        ''' SetData writes separately after the bulk transfer.
        ''' </summary>
        Private Structure BadValue
            Dim Column As Int32
            Dim Row As Int32
            Dim Value As Object
        End Structure

    End Class
End Namespace
