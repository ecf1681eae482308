' Builds two-dimensional object arrays from the selected attributes and qualified records of an
' ITable, and writes them to an Excel workbook or a CSV file. IZAttributeList collects the
' selected attributes in table order, and its GetData methods produce arrays whose first row holds
' headers: raw records, records with duplicates removed, value histograms, or a pivot built on the
' deduplicated data. Manager holds the export target (file, worksheet, start cell, clearing flag)
' and opens a short-lived ExcelApp for each operation. Every Manager method that creates an
' ExcelApp disconnects it before returning. For CSV targets, TransferData writes the transposed
' array through CSVManager.
Option Strict On
Option Explicit On

Imports System.IO
Imports AxTable
Imports System.Text

Namespace ExcelExport

    ''' <summary>
    ''' Class to handle the columns, which should be exported
    ''' </summary>
    Public Class IZAttributeList
        Inherits CollectionBase

        ''' <summary>
        ''' Source of attributes and records; stays Nothing after the parameterless constructor, and
        ''' then PrintStatus shows nothing.
        ''' </summary>
        Private m_Table As ITable

        ''' <summary>
        ''' Empty list with columns
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' list with all chosen string attributes of assigned table
        ''' </summary>
        <CLSCompliant(False)> _
        Public Sub New(ByVal Table As ITable)
            ' Keeps only attributes whose BaseType is btAttribute and which are Selected, in the
            ' order the iterator yields them; Add drops any item already in the list.
            Me.New()
            m_Table = Table
            Dim AttribIter As IAttributeIterator
            Dim Attrib As IAttributeBase
            Dim AttributeCount As Integer
            AttribIter = Table.GetAllAttributes
            AttributeCount = AttribIter.Count
            AttribIter.Start()
            For iCount As Integer = 0 To AttributeCount - 1
                Attrib = AttribIter.MoveNext
                If Attrib.BaseType = AttributeBaseType.btAttribute Then
                    If Attrib.Selected Then
                        Add(New IZAttribute(CType(Attrib, IAttribute)))
                    End If
                End If
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As IZAttribute
            Get
                Return CType(List.Item(Index), IZAttribute)
            End Get
        End Property

        ''' <summary>
        ''' Searches through IndexOf(Guid), so a lookup costs one linear scan and returns Nothing
        ''' when no ID matches.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal ID As System.Guid) As IZAttribute
            Get
                Dim Index As Integer
                Index = IndexOf(ID)
                If Index = -1 Then
                    Return Nothing
                Else
                    Return Item(Index)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the first attribute whose Name equals the argument, or Nothing; a later
        ''' attribute with the same name can't be reached by name.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Name As String) As IZAttribute
            Get
                Dim Index As Integer
                For Index = 0 To Count - 1
                    If Item(Index).Name = Name Then
                        Return Item(Index)
                    End If
                Next
                Return Nothing
            End Get
        End Property

        Public Sub Add(ByVal Item As IZAttribute)
            ' List.Contains goes by Equals, so adding the same instance twice leaves one entry.
            If Not List.Contains(Item) Then
                List.Add(Item)
            End If
        End Sub

        Public Function Contains(ByVal IZAttributeItem As IZAttribute) As Boolean
            Return List.Contains(IZAttributeItem)
        End Function

        Public Function IndexOf(ByVal IZAttributeItem As IZAttribute) As Integer
            Return List.IndexOf(IZAttributeItem)
        End Function

        Public Function IndexOf(ByVal ID As System.Guid) As Integer
            Dim Index As Integer
            For Index = 0 To Count - 1
                ' CompareTo returns 0 only for equal Guids, so the first matching position wins.
                If Item(Index).ID.CompareTo(ID) = 0 Then
                    Return Index
                End If
            Next
            Return -1
        End Function

        Public Sub Remove(ByVal IZAttributeItem As IZAttribute)
            List.Remove(IZAttributeItem)
        End Sub

        ''' <summary>
        ''' Returns the records with duplicate rows removed, or Nothing when there are no records.
        ''' Row 0 holds headers, and each record is written into the next free row. If every cell's
        ''' CStr text matches a row already kept, the free-row counter is not advanced, so the next
        ''' record overwrites it. Example: records A, B, A, C give A in row 1, B in row 2, A written
        ''' to row 3 and discarded, then C overwriting row 3, so intWCount is 3.
        ''' </summary>
        Public Function GetDataComp() As Object(,)
            Dim DataSelection(,) As Object
            Dim DataProjection(,) As Object = Nothing
            Dim RecordList As IRecord
            Dim RecIter As IRecordIterator
            Dim bSame As Boolean

            RecIter = m_Table.GetQualifiedRecords
            Dim RowCount As Integer = Count
            ' One extra row for the headers.
            Dim RecCount As Integer = RecIter.Count + 1
            Dim intDS As Integer
            Dim intC As Integer
            Dim intW As Integer
            Dim intS As Integer
            Dim intWCount As Integer
            If RecIter.Start Then
                PrintStatus(ResExcelExport.ProcedureProjectingData)
                ' Sized for all records, since the number of distinct rows is known only after the
                ' scan.
                ReDim DataProjection(RecCount - 1, RowCount - 1)

                'define column headers
                intWCount = 0
                For intW = 0 To RowCount - 1
                    DataProjection(0, intW) = Item(intW).Name
                Next

                'read dataset
                intDS = RecIter.Count
                For intC = 0 To intDS - 1
                    If intC Mod 100 = 0 Then
                        PrintStatus(ResExcelExport.ProcedureProjectingData & String.Format(" ({0}/{1})", intC + 1, intDS))
                    End If
                    RecordList = RecIter.MoveNext
                    'fill column cells with values
                    For intW = 0 To RowCount - 1
                        ' The record goes into row intWCount + 1, the first row not yet kept.
                        DataProjection(intWCount + 1, intW) = RecordList.Value(Item(intW).Attribute)
                    Next

                    'compare the added dataset with the older ones
                    'and determing the identic ones
                    If intWCount > 0 Then
                        ' Compares the new row with each kept row 1..intWCount and stops at the
                        ' first full match.
                        For intS = 0 To intWCount - 1
                            bSame = True
                            For intW = 0 To RowCount - 1
                                'compare header: if a value in the column is different
                                'then go to the next dataset
                                If CStr(DataProjection(intS + 1, intW)) <> CStr(DataProjection(intWCount + 1, intW)) Then
                                    bSame = False
                                    Exit For
                                End If
                            Next
                            'everything is identic -> Cancel the processing
                            If bSame Then
                                Exit For
                            End If
                        Next
                    Else
                        ' The first record has nothing to compare against and is always kept.
                        bSame = False
                    End If

                    If Not bSame Then
                        intWCount = intWCount + 1
                    End If
                Next
            End If

            ' intWCount stays 0 when Start fails or there are no records.
            If intWCount > 0 Then
                'transfer the identic small subset o the final one
                If intWCount + 1 < RecCount Then
                    ReDim DataSelection(intWCount + 1 - 1, RowCount - 1)
                    PrintStatus(ResExcelExport.ProcedureCopyingProjectedData)
                    For intW = 0 To RowCount - 1
                        For intS = 0 To intWCount + 1 - 1
                            If intS Mod 100 = 0 Then
                                PrintStatus(ResExcelExport.ProcedureCopyingProjectedData & String.Format(" ({0}/{1})", intS, intWCount + 1 - 1))
                            End If
                            DataSelection(intS, intW) = DataProjection(intS, intW)
                        Next
                    Next
                    PrintStatus(String.Empty)
                    Return DataSelection
                Else
                    PrintStatus(String.Empty)
                    ' All records were distinct, so the full array is already filled.
                    Return DataProjection
                End If
            Else
                PrintStatus(String.Empty)
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Returns headers in row 0 and record C in row C + 1, one column per attribute in list
        ''' order. Returns Nothing when the iterator can't start.
        ''' </summary>
        Public Function GetDataRaw() As Object(,)
            Dim RowCount As Integer
            Dim RecCount As Integer
            Dim Data(,) As Object = Nothing
            Dim RecordList As IRecord
            Dim RecIter As IRecordIterator

            RecIter = m_Table.GetQualifiedRecords
            RowCount = Count
            RecCount = RecIter.Count + 1
            If RecIter.Start Then
                ReDim Data(RecCount - 1, RowCount - 1)
                Dim C As Integer
                Dim W As Integer
                Dim DS As Integer

                'Headers
                For W = 0 To Count - 1
                    Data(0, W) = Item(W).Name
                Next

                'Daten
                DS = RecIter.Count
                For C = 0 To DS - 1
                    If C Mod 100 = 0 Then
                        PrintStatus(ResExcelExport.ProcedureDeterminingData & String.Format(" ({0}/{1})", C + 1, DS))
                    End If
                    RecordList = RecIter.MoveNext
                    For W = 0 To Count - 1
                        Data(C + 1, W) = RecordList.Value(Item(W).Attribute)
                    Next
                Next
            End If
            PrintStatus(String.Empty)
            Return Data
        End Function

        ''' <summary>
        ''' Lays out two columns per attribute: the name with its distinct values below it, then the
        ''' literal header "Anzahl" with each value's frequency. The height is the largest
        ''' distinct-value count plus one header row. Cells below a shorter attribute's values stay
        ''' Nothing.
        ''' </summary>
        Public Function GetDataHistogramm() As Object(,)
            Dim iAmount As Integer = Count * 2
            Dim intMaxValues As Integer
            Dim DataHistogramm(,) As Object
            Dim ValueSet As IAttrValue
            Dim ValueIter As IAttrValueIterator
            Dim DS As Integer
            Dim C As Integer
            Dim W As Integer

            intMaxValues = 0
            For W = 0 To Count - 1
                If intMaxValues < Item(W).CountOfDifferentValues + 1 Then
                    intMaxValues = Item(W).CountOfDifferentValues + 1
                End If
            Next

            ' ReDim takes upper bounds, hence the -1. Two attributes with 3 and 5 distinct values
            ' give 6 rows and 4 columns.
            ReDim DataHistogramm(intMaxValues - 1, iAmount - 1)

            For W = 0 To Count - 1
                PrintStatus(String.Format(ResExcelExport.ProcedureDeterminingDataFromAttribute, Item(W).Name))
                DataHistogramm(0, W * 2) = Item(W).Name
                DataHistogramm(0, W * 2 + 1) = "Anzahl"
                ValueIter = Item(W).DifferentValues
                ' An attribute without a value iterator keeps only its two header cells.
                If Not ValueIter Is Nothing Then
                    If ValueIter.Start Then
                        DS = ValueIter.Count
                        For C = 0 To DS - 1
                            ValueSet = ValueIter.MoveNext
                            DataHistogramm(C + 1, W * 2) = ValueSet.Value
                            DataHistogramm(C + 1, W * 2 + 1) = ValueSet.Frequency
                        Next
                    End If
                End If
            Next

            PrintStatus(String.Empty)
            Return DataHistogramm
        End Function

        ''' <summary>
        ''' The three arguments are indices into this list. They pick the attribute's distinct
        ''' values as row or column headers and the matching column in the GetDataComp array, which
        ''' follows list order. Cell (0,0) stays empty. Each data cell receives PivotValue from the
        ''' last deduplicated record that matches its row and column text.
        ''' </summary>
        Public Function GetDataPivot(ByVal PivotRow As Integer, ByVal PivotColumn As Integer, ByVal PivotValue As Integer) As Object(,)
            Dim DataPivot(,) As Object
            Dim RecordData(,) As Object
            Dim ValueSet As IAttrValue
            Dim ValueIter As IAttrValueIterator
            Dim iCountPivotRow As Integer
            Dim iCountPivotColumn As Integer
            Dim iCountDataRow As Integer
            iCountPivotRow = Item(PivotRow).CountOfDifferentValues
            iCountPivotColumn = Item(PivotColumn).CountOfDifferentValues
            ' Upper bounds equal the counts, which leaves one extra row and column for the
            ' headers: 3 row values and 4 column values give a 4 by 5 array.
            ReDim DataPivot(iCountPivotRow, iCountPivotColumn)
            ' Deduplicated data, so identical records do not pass through the matching loop twice.
            RecordData = GetDataComp()

            'Kopfdaten eintragen
            Dim ZCount As Integer
            Dim SCount As Integer
            Dim intPosZ As Integer
            Dim intPosS As Integer
            Dim intRow As Integer
            ValueIter = Item(PivotRow).DifferentValues
            If Not ValueIter Is Nothing Then
                If ValueIter.Start Then
                    For ZCount = 0 To iCountPivotRow - 1
                        ValueSet = ValueIter.MoveNext
                        DataPivot(ZCount + 1, 0) = ValueSet.Value
                    Next
                End If
            End If
            ValueIter = Item(PivotColumn).DifferentValues
            If Not ValueIter Is Nothing Then
                If ValueIter.Start Then
                    For SCount = 0 To iCountPivotColumn - 1
                        ValueSet = ValueIter.MoveNext
                        DataPivot(0, SCount + 1) = ValueSet.Value
                    Next
                End If
            End If

            'Tabelle einrichten
            If Not RecordData Is Nothing Then iCountDataRow = RecordData.GetLength(0) - 1
            For intRow = 0 To iCountDataRow - 1
                ' A record whose row or column value has no header (an empty value) gets no cell.
                intPosZ = -1
                intPosS = -1
                For ZCount = 0 To iCountPivotRow - 1
                    ' Matches by CStr text, so the header and record values only need to print the
                    ' same.
                    If CStr(DataPivot(ZCount + 1, 0)) = CStr(RecordData(intRow + 1, PivotRow)) Then
                        intPosZ = ZCount
                        Exit For
                    End If
                Next
                For SCount = 0 To iCountPivotColumn - 1
                    If CStr(DataPivot(0, SCount + 1)) = CStr(RecordData(intRow + 1, PivotColumn)) Then
                        intPosS = SCount
                        Exit For
                    End If
                Next
                If intRow Mod 100 = 0 Then
                    PrintStatus(ResExcelExport.ProcedureTransferProjectedDataToPivot & String.Format(" ({0}/{1})", intRow + 1, iCountDataRow))
                End If
                ' Each record's cell is found by two linear searches, so time grows with records
                ' times header counts.
                If intPosZ >= 0 And intPosS >= 0 Then DataPivot(intPosZ + 1, intPosS + 1) = RecordData(intRow + 1, PivotValue)
            Next

            PrintStatus(String.Empty)
            Return DataPivot
        End Function

        ''' <summary>
        ''' Shows a status text through the table and lets pending window messages run, so the
        ''' progress text appears during long loops.
        ''' </summary>
        Private Sub PrintStatus(ByVal sText As String)
            If m_Table Is Nothing Then
                Exit Sub
            End If
            m_Table.ShowStatusMessage(sText)
            Application.DoEvents()
            Application.DoEvents()
        End Sub

    End Class


    <Serializable()> _
    Public Class Manager

        Inherits BaseErrorMessage

        ''' <summary>
        ''' Defaults point to a file in the user's Personal folder, a default worksheet and cell A1
        ''' until EditTarget or the setters change them.
        ''' </summary>
        Private m_sName As String = ResExcelExport.ExcelDefaultFileName
        Private m_sWorkbookFile As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\" & ResExcelExport.ExcelDefaultFileName & ".xls"
        Private m_sWorksheet As String = ResExcelExport.ExcelDefaultTableName
        Private m_sStartCell As String = "A1"
        Private m_Table As ITable = Nothing
        Private m_bClearDataRange As Boolean = False

        Public Property Name() As String
            Get
                Return m_sName
            End Get
            Set(ByVal value As String)
                m_sName = value
            End Set
        End Property

        Public Property WorkbookFile() As String
            Get
                Return m_sWorkbookFile
            End Get
            Set(ByVal value As String)
                m_sWorkbookFile = value
            End Set
        End Property

        Public Property Worksheet() As String
            Get
                Return m_sWorksheet
            End Get
            Set(ByVal value As String)
                m_sWorksheet = value
            End Set
        End Property

        Public Property StartCell() As String
            Get
                Return m_sStartCell
            End Get
            Set(ByVal value As String)
                m_sStartCell = value
            End Set
        End Property

        ''' <summary>
        ''' Write-only. Forwards the text as a status message, and does nothing until
        ''' SetIZTableForStatus has supplied a table.
        ''' </summary>
        Public WriteOnly Property Text() As String
            Set(ByVal value As String)
                If Not m_Table Is Nothing Then
                    m_Table.ShowStatusMessage(value)
                End If
            End Set
        End Property

        Public Property ClearDataRange() As Boolean
            Get
                Return m_bClearDataRange
            End Get
            Set(ByVal value As Boolean)
                m_bClearDataRange = value
            End Set
        End Property

        ''' <summary>
        ''' The comparison ignores case, so ".CSV" also selects CSV export.
        ''' </summary>
        Public Function IsCSVFileExport() As Boolean
            Return String.Compare(Path.GetExtension(m_sWorkbookFile), ".csv", True) = 0
        End Function

        <CLSCompliant(False)> _
        Public Sub SetIZTableForStatus(ByVal IZTable As ITable)
            m_Table = IZTable
        End Sub

        ''' <summary>
        ''' Returns True only when the dialog closes with OK, and only then copies its fields back.
        ''' The worksheet and start-cell groups are disabled for CSV targets because CSV export uses
        ''' neither.
        ''' </summary>
        Public Function EditTarget() As Boolean
            Dim bResult As Boolean = False

            ' A non-CSV file name is first given the extension that matches the installed Excel
            ' version.
            If Not IsCSVFileExport() Then
                SetCorrectExcelFileExtension()
            End If

            Dim FormEditData = New FormEdit
            With FormEditData

                .txbExcelFile.Text = m_sWorkbookFile
                .cbxWorksheets.Text = m_sWorksheet
                .txbStartCell.Text = m_sStartCell
                .ckClearDataRange.Checked = m_bClearDataRange

                .grWorksheet.Enabled = Not IsCSVFileExport()
                .grStartCell.Enabled = Not IsCSVFileExport()

                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    m_sWorkbookFile = .txbExcelFile.Text
                    m_sWorksheet = .cbxWorksheets.Text
                    m_sStartCell = .txbStartCell.Text
                    m_bClearDataRange = .ckClearDataRange.Checked
                    bResult = True
                End If
            End With
            FormEditData.Dispose()
            Return bResult
        End Function

        ''' <summary>
        ''' Runs SetCorrectExcelFileExtension first, so the file name can change before Connect.
        ''' Connect is called with True here, where the other methods pass False. Returns True only
        ''' when there is no error and the connection is open.
        ''' </summary>
        Public Function CreateNewExcelFile() As Boolean
            ClearError()
            Dim ExcelApplication = New ExcelApp(m_Table)
            Dim bResult As Boolean = False

            ''check file extension and add correct ending if needed
            SetCorrectExcelFileExtension()
            With ExcelApplication

                If .HasAnError Then
                    SetError(.ErrorMessage)
                Else
                    .Connect(m_sWorkbookFile, True)

                    If .HasAnError Then
                        SetError(.ErrorMessage)
                    Else
                        If .IsConnected Then
                            bResult = True
                        End If
                    End If
                End If
            End With
            ExcelApplication.Disconnect()
            ExcelApplication = Nothing

            Return bResult
        End Function

        ''' <summary>
        ''' Returns True only when the file exists and connects without error, and the worksheet
        ''' exists and the start cell can be set. Only a connection error is recorded; the other
        ''' failed checks just return False.
        ''' </summary>
        Public Function TargetExists() As Boolean
            ClearError()
            Dim ExcelApplication = New ExcelApp(m_Table)
            Dim bResult As Boolean = False

            If Not File.Exists(m_sWorkbookFile) Then
            Else
                ExcelApplication.Connect(m_sWorkbookFile, False)
                If ExcelApplication.HasAnError Then
                    SetError(ExcelApplication.ErrorMessage)
                ElseIf Not ExcelApplication.IsConnected Then
                ElseIf Not ExcelApplication.WorksheetExists(m_sWorksheet) Then
                ElseIf Not ExcelApplication.SetCurrentCell(m_sWorksheet, m_sStartCell) Then
                Else
                    bResult = True
                End If
            End If
            ExcelApplication.Disconnect()
            ExcelApplication = Nothing
            Return bResult
        End Function

        ''' <summary>
        ''' Excel targets get the array at the configured worksheet and start cell. CSV targets get
        ''' the transposed array written as UTF-8, named after the workbook file without its
        ''' extension and placed in its folder. Errors are recorded through SetError rather than
        ''' thrown; CSV exceptions are caught and recorded too.
        ''' </summary>
        Public Sub TransferData(ByVal Values(,) As Object)
            ClearError()

            If Not IsCSVFileExport() Then
                Dim ExcelApplication = New ExcelApp(m_Table)

                ExcelApplication.Connect(m_sWorkbookFile, False)
                If ExcelApplication.HasAnError Then
                    ' Chr(13) & Chr(10) puts the Excel message on its own line below the general
                    ' export error.
                    SetError(ResExcelExport.ErrorWhileExportToExcel & Chr(13) & Chr(10) & ExcelApplication.ErrorMessage)
                ElseIf Not ExcelApplication.IsConnected Then
                Else
                    ExcelApplication.SetData(m_sWorksheet, m_sStartCell, Values, m_bClearDataRange)
                    If ExcelApplication.HasAnError Then
                        SetError(ResExcelExport.ErrorWhileExportToExcel & Chr(13) & Chr(10) & ExcelApplication.ErrorMessage)
                    End If
                End If
                ExcelApplication.Disconnect()
                ExcelApplication = Nothing
            Else
                Try
                    ''save information into CSV file
                    Dim oEncoding As Encoding = System.Text.Encoding.UTF8
                    Dim oCSVManager As New CSVManager(Path.GetDirectoryName(m_sWorkbookFile))
                    ' Passes Me, so CSVManager receives this Manager as well as the data.
                    If Not oCSVManager.TryExportToCSVFile(TransposeArray(Values), Path.GetFileNameWithoutExtension(m_sWorkbookFile), oEncoding, Me) Then
                        SetError(oCSVManager.ErrorMessage)
                    End If
                Catch ex As Exception
                    ''something went wrong on write information into CSV file
                    SetError(ex.Message)
                End Try
            End If

        End Sub

        ''' <summary>
        ''' Has no effect for CSV targets. The GoTo jumps all lead to Down, so the connection is
        ''' disconnected on every path.
        ''' </summary>
        Public Sub BringWindowToFront()
            If IsCSVFileExport() Then
                Exit Sub
            End If

            Dim ExcelApplication = New ExcelApp
            ClearError()
            ExcelApplication.Connect(m_sWorkbookFile, False)
            If ExcelApplication.HasAnError Then
                SetError(ExcelApplication.ErrorMessage)
                GoTo Down
            ElseIf Not ExcelApplication.IsConnected Then
                GoTo Down
            Else
                If ExcelApplication.SetCurrentCell(m_sWorksheet, m_sStartCell) Then
                    ExcelApplication.BringWindowToFront()
                Else
                    GoTo Down
                End If
            End If

Down:       ExcelApplication.Disconnect()
            ExcelApplication = Nothing

        End Sub

        ''' <summary>
        ''' Swaps the dimensions: a 3 by 2 array becomes 2 by 3, with element (r, c) moved to (c,
        ''' r).
        ''' </summary>
        Private Function TransposeArray(ByVal Values(,) As Object) As Object(,)
            Dim sValues(,) As Object
            Dim iRowCount As Integer
            Dim iColumnCount As Integer

            ReDim sValues(Values.GetLength(1) - 1, Values.GetLength(0) - 1)
            For iRowCount = 0 To Values.GetLength(0) - 1
                For iColumnCount = 0 To Values.GetLength(1) - 1
                    sValues(iColumnCount, iRowCount) = Values(iRowCount, iColumnCount)
                Next
            Next
            Return sValues
        End Function

        ''' <summary>
        ''' Sets the workbook extension from the Excel version string: ".xlsx" when the text
        ''' compares at or above "12.", otherwise ".xls". When the version can't be read or is
        ''' empty, ".csv" stays, which turns the target into a CSV export.
        ''' </summary>
        Private Sub SetCorrectExcelFileExtension()

            Dim sExtension As String = ".csv"

            ''get excel version
            Dim oExcelApp As New ExcelApp
            Dim sVersion As String = oExcelApp.GetVersion
            If oExcelApp.HasAnError Then
                SetError(oExcelApp, ResExcelExport.ErrorWhileGettingFileExtension)
            Else
                If Not String.IsNullOrEmpty(sVersion) Then
                    ''define excel extension based on version
                    If sVersion >= "12." Then
                        sExtension = ".xlsx"
                    Else
                        sExtension = ".xls"
                    End If
                End If
            End If

            ''assign new extension
            m_sWorkbookFile = Path.ChangeExtension(m_sWorkbookFile, sExtension)
            If Not oExcelApp Is Nothing Then
                oExcelApp.Disconnect()
                oExcelApp = Nothing
            End If
        End Sub

    End Class

End Namespace
