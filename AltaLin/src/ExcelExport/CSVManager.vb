Imports System.IO
Imports System.Data.OleDb
Namespace ExcelExport
''' <summary>
''' Class that handles the complete export to csv.
''' </summary>
''' <remarks>
''' Error message handling, localization of resources used.
''' </remarks>
Public Class CSVManager
    Inherits BaseErrorMessage

#Region " Member Variables"
    ''' <summary>Folder in which the exported file should be located</summary>
    Private m_sOutputFolder As String
    ''' <summary>File in which the exported file should be located</summary>
    ''' <remarks>If more than one file is needed than the TableName parameter should be used for distinguish</remarks>
    Private m_sOutputFile As String
    ''' <summary>Initialization file that holds the formatting of the output file</summary>
    Private m_oSchemaIni As IniFile
    ''' <summary>Connection string to the database to use</summary>
    Private m_sConnetionString As String
    ''' <summary>User can cancel the export</summary>
    Private m_bCancel As Boolean
    ''' <summary>Data sepetor that can vary according to the Country settings</summary>
    Private m_cDataSeprator As Char
    ''' <summary>Detects CR or LF in a cell</summary>
    Private m_oRegExpCRAndLF As System.Text.RegularExpressions.Regex
#End Region

#Region " Constructors"
    ''' <summary>Set's the properties to a default state</summary>
    Public Sub New()
        ClearError()
        m_sOutputFolder = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        ' This name is only a placeholder. Every export replaces it with the table name in
        ' IsValideOutputFile.
        m_sOutputFile = CSVManagerRes.txtUnnamed & "." & CSVManagerRes.txtCSV

        'get the data seperator from the current environment
        m_cDataSeprator = GetDataSeperator()

        ' Matches CRLF, LF or CR, so a line break of any style forces the value to be quoted.
        m_oRegExpCRAndLF = New Text.RegularExpressions.Regex("(?:\r\n|\n|\r)")
        m_oSchemaIni = New IniFile(Path.Combine(m_sOutputFolder, CSVManagerRes.txtSchemaini))
    End Sub

    ''' <summary>Set's the properties to a default state</summary>
    ''' <param name="OutputFolder">The folder the output should be generated to</param>
    Public Sub New(ByVal OutputFolder As String)
        'call default constructor
        Me.New()

        'store the output folder
        m_sOutputFolder = OutputFolder

        'initalize the other properties
        m_oSchemaIni = New IniFile(Path.Combine(m_sOutputFolder, CSVManagerRes.txtSchemaini))
    End Sub
#End Region

#Region " Properties"
    ''' <summary>Get or Set the folder that the output file should be stored to</summary>
    Public Property OutputFolder() As String
        Get
            Return m_sOutputFolder
        End Get
        Set(ByVal value As String)
            m_sOutputFolder = value
            m_oSchemaIni = New IniFile(Path.Combine(m_sOutputFolder, CSVManagerRes.txtSchemaini))
        End Set
    End Property

    ''' <summary>
    ''' 1. Should the export be canceled
    ''' 2. has the export been canceled
    ''' </summary>
    Public Property Cancel() As Boolean
        Get
            Return m_bCancel
        End Get
        Set(ByVal value As Boolean)
            ' Cancel may be set from a UI event while an export runs. The loops read it only at
            ' progress points.
            m_bCancel = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Exports an array (columns in the first dimension, rows in the second) through the OLE DB
    ''' text driver. The names come from row 0 and the types from the first non-empty value in each
    ''' column.
    ''' </summary>
    Public Function TryExportToCSVFileWithOleDB(ByVal oDataArray(,) As [Object], ByVal TableName As String, Optional ByVal Status As Object = Nothing) As Boolean
        Dim Index As Integer, [Stop] As Integer
        Dim ColumnName As String, DataType As String
        Dim StartTime As DateTime, lCounter As Integer, lRecordsAffected As Integer
        Dim oConnection As OleDb.OleDbConnection = Nothing
        Dim oCommand As OleDb.OleDbCommand = Nothing
        Dim sbKeyNamesAndTypes As Text.StringBuilder, sbKeyNames As Text.StringBuilder
        Dim sbValueParams As Text.StringBuilder
        Dim sSQL As String

        ClearError()
        TryExportToCSVFileWithOleDB = False
        ' The second dimension needs at least two entries: row 0 with the column names and at
        ' least one data row.
        If oDataArray Is Nothing OrElse oDataArray.GetLength(1) < 2 Then
            SetError(CSVManagerRes.errMissingDataTable)
            GoTo CleanUp
        End If

        'check if the output folder exists otherwise create it
        If Not IsValideOutputFolder() Then
            GoTo CleanUp
        End If

        'create connection string
        m_sConnetionString = GetConnectionString()

        'check the output file
        If Not IsValideOutputFile(TableName) Then
            GoTo CleanUp
        End If

        'create the schema.ini file that defines the infrmat for the CSV file
        If Not TryInitializeSchemaIni(m_sOutputFile) Then
            GoTo CleanUp
        End If

        sbKeyNamesAndTypes = New Text.StringBuilder
        sbKeyNames = New Text.StringBuilder
        sbValueParams = New Text.StringBuilder

        'extract the column names and loop through each column for 
        'reading the data and storeing it to the output file
        For Index = 0 To oDataArray.GetLength(0) - 1

            If sbKeyNamesAndTypes.Length > 0 Then
                sbKeyNamesAndTypes.Append(", ")
                sbKeyNames.Append(", ")
                sbValueParams.Append(", ")
            End If

            ' Row 0 of each column holds its name. Data starts at row 1.
            ColumnName = CStr(oDataArray(Index, 0))
            DataType = GetJetDataTypeFromType(GetTypeFromColumn(oDataArray, Index), GetMaxLengthFromColumn(oDataArray, Index))

            'build key part
            sbKeyNamesAndTypes.Append(String.Format("[{0}] {1}", ColumnName, DataType))

            'build key part
            sbKeyNames.Append(String.Format("[{0}]", ColumnName))

            'build value part
            sbValueParams.Append("?")

            ' Col numbers start at 1, so index 0 becomes Col1. Each entry has the form "Name"
            ' Type, for example "Amount" Double.
            m_oSchemaIni.WriteString(m_sOutputFile, String.Format("Col{0}", Index + 1), String.Format("""{0}"" {1}", ColumnName, DataType))
        Next

        'connect to the OLEDB output database
        If Not TryConnectToOutputDatabase(oConnection) Then
            GoTo CleanUp
        End If

        'create the output table with column names
        If Not TryCreateOutputTable(oConnection, TableName, sbKeyNamesAndTypes.ToString) Then
            GoTo CleanUp
        End If

        ' The "?" placeholders follow the same column order as sbKeyNames, which must
        ' match the order in which the parameters are added.
        sSQL = String.Format("Insert Into [{0}.csv] ({1}) Values ({2})", TableName, sbKeyNames.ToString(), sbValueParams.ToString)

        oCommand = New OleDb.OleDbCommand
        oCommand.CommandText = sSQL
        oCommand.CommandType = CommandType.Text
        oCommand.Connection = oConnection


        '## Fill data
        'for time measurement
        StartTime = Now
        [Stop] = oDataArray.GetLength(1) - 1

        ' Cancel is reset so that a cancel left from an earlier export does not stop this one at
        ' once.
        m_bCancel = False
        ' The loop starts at 1 to skip the name row, so lCounter is already the 1-based record
        ' number shown to the user.
        For lCounter = 1 To [Stop]
            ' The command is reused for every record, so its parameters are rebuilt each time.
            ' OleDb "?" parameters are positional, so they must be added in the same column order
            ' as the Insert column list.
            oCommand.Parameters.Clear()

            'loop through each column of this record
            For Index = 0 To oDataArray.GetLength(0) - 1
                'insert current record into the output table
                If TypeOf oDataArray(Index, lCounter) Is Decimal Then
                    oCommand.Parameters.AddWithValue("?", CDbl(oDataArray(Index, lCounter)))
                Else
                    'NOTE: could also work if null is provided as paramater 
                    oCommand.Parameters.AddWithValue("?", oDataArray(Index, lCounter))
                End If
            Next

            ' When a record fails, the user chooses: Yes stops the loop, No skips to the next
            ' record. In both cases the function still returns True after the loop.
            Try
                lRecordsAffected = oCommand.ExecuteNonQuery()

            Catch ex As Exception
                If MsgBox(CSVManagerRes.errWhileExecutingSQLCommand & vbNewLine & ex.Message & vbNewLine & _
                          "SQL: " & sSQL & vbNewLine & vbNewLine & _
                          String.Format(CSVManagerRes.msgDataFromCurrentRecord, lCounter) & vbNewLine & GetStringFromDataRow(oDataArray, lCounter) & vbNewLine & vbNewLine & _
                          CSVManagerRes.msgShouldAbbort, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Exit For
                End If
            End Try

            'Print progress
            If lCounter Mod 3 = 0 Then
                ' The remaining time is the average seconds per record so far times the records
                ' left. For example, 30 records in 6 s with a stop of 100 gives 6 / 30 * 70 = 14
                ' s.
                PrintStatus(Status, String.Format(CSVManagerRes.msgExporting, lCounter, [Stop], Now.Subtract(StartTime).TotalSeconds / lCounter * ([Stop] - lCounter)))

                'check if the user want's to cancel export
                If m_bCancel Then
                    If MsgBox(CSVManagerRes.msgShouldAbbort, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Exit For
                    Else
                        'don't cancel
                        m_bCancel = False
                    End If
                End If
            End If
        Next

        'remove status
        PrintStatus(Status, String.Empty)

        'return success
        TryExportToCSVFileWithOleDB = True

CleanUp:
        ' Cleanup is also reached from early exits, where the connection may be Nothing or never
        ' opened.
        If oConnection IsNot Nothing AndAlso oConnection.State <> ConnectionState.Closed Then
            oConnection.Close()
            oConnection = Nothing
        End If
    End Function

    ''' <summary>
    ''' Exports the table to a csv file using OLE DB and Excec commands 
    ''' </summary>
    ''' <param name="oDataTable">Datatable that contains formatted data and fields</param>
    ''' <param name="Status">[NOTE: Late bound because don't wan't to add a reference to MS Office] Obeject requires a property Text to be set with a single string value</param>
    ''' <returns>True if succedeed</returns>
    ''' <remarks>Can be used in combination with CurrentSoftwareManager.PrintStatus</remarks>
    Public Function TryExportToCSVFileWithOleDB(ByVal oDataTable As DataTable, Optional ByVal Status As Object = Nothing) As Boolean
        Dim lIndex As Integer, lStop As Integer
        Dim oColumn As DataColumn, sFieldName As String, sFieldType As String
        Dim oConnection As OleDb.OleDbConnection = Nothing
        Dim oCommand As OleDb.OleDbCommand = Nothing
        Dim sbKeyNamesAndTypes As Text.StringBuilder, sbKeyNames As Text.StringBuilder, sbValueParams As Text.StringBuilder
        Dim StartTime As DateTime, lCounter As Integer, lRecordsAffected As Integer
        Dim sSQL As String

        ClearError()
        TryExportToCSVFileWithOleDB = False
        If oDataTable Is Nothing Then
            SetError(CSVManagerRes.errMissingDataTable)
            GoTo CleanUp
        End If

        'check if the output folder exists otherwise create it
        If Not IsValideOutputFolder() Then
            GoTo CleanUp
        End If

        'create connection string
        m_sConnetionString = GetConnectionString()

        'check the output file
        If Not IsValideOutputFile(oDataTable.TableName) Then
            GoTo CleanUp
        End If

        'create the schema.ini file that defines the infrmat for the CSV file
        If Not TryInitializeSchemaIni(m_sOutputFile) Then
            GoTo CleanUp
        End If

        sbKeyNamesAndTypes = New Text.StringBuilder
        sbKeyNames = New Text.StringBuilder
        sbValueParams = New Text.StringBuilder

        'extract the column names and loop through each column for 
        'reading the data and storeing it to the output file
        For lIndex = 0 To oDataTable.Columns.Count - 1
            oColumn = oDataTable.Columns.Item(lIndex)

            If sbKeyNamesAndTypes.Length > 0 Then
                sbKeyNamesAndTypes.Append(", ")
                sbKeyNames.Append(", ")
                sbValueParams.Append(", ")
            End If

            sFieldName = oColumn.ColumnName
            sFieldType = GetJetDataTypeFromType(oColumn.DataType, oColumn.MaxLength)

            'build key part
            sbKeyNamesAndTypes.Append(String.Format("[{0}] {1}", sFieldName, sFieldType))

            'build key part
            sbKeyNames.Append(String.Format("[{0}]", sFieldName))

            'build value part
            sbValueParams.Append("?")

            m_oSchemaIni.WriteString(m_sOutputFile, String.Format("Col{0}", lIndex + 1), String.Format("""{0}"" {1}", sFieldName, _
                                                                                                       sFieldType))
        Next

        'connect to the OLEDB output database
        If Not TryConnectToOutputDatabase(oConnection) Then
            GoTo CleanUp
        End If

        'create the output table with column names
        If Not TryCreateOutputTable(oConnection, oDataTable.TableName, sbKeyNamesAndTypes.ToString) Then
            GoTo CleanUp
        End If

        sSQL = String.Format("Insert Into [{0}.csv] ({1}) Values ({2})", oDataTable.TableName, sbKeyNames.ToString(), _
                                                                         sbValueParams.ToString)

        oCommand = New OleDb.OleDbCommand
        oCommand.CommandText = sSQL
        oCommand.CommandType = CommandType.Text
        oCommand.Connection = oConnection

        '## Fill data
        'for time measurement
        StartTime = Now
        lStop = oDataTable.Rows.Count - 1

        m_bCancel = False
        Try
            For lCounter = 0 To lStop
                oCommand.Parameters.Clear()

                'loop through each column of this record
                For lIndex = 0 To oDataTable.Columns.Count - 1
                    'insert current record into the output table
                    If oDataTable.Columns(lIndex).DataType Is GetType(Decimal) AndAlso Not IsDBNull(oDataTable.Rows.Item(lCounter).Item(lIndex)) Then
                        oCommand.Parameters.AddWithValue("?", CDbl(oDataTable.Rows.Item(lCounter).Item(lIndex)))
                    Else
                        'NOTE: could also work if null is provided as paramater 
                        oCommand.Parameters.AddWithValue("?", oDataTable.Rows.Item(lCounter).Item(lIndex))
                    End If
                Next

                Try
                    lRecordsAffected = oCommand.ExecuteNonQuery()

                Catch ex As Exception
                    If MsgBox(CSVManagerRes.errWhileExecutingSQLCommand & vbNewLine & ex.Message & vbNewLine & _
                              "SQL: " & sSQL & vbNewLine & vbNewLine & _
                              String.Format(CSVManagerRes.msgDataFromCurrentRecord, lCounter + 1) & vbNewLine & GetStringFromDataRow(oDataTable.Rows.Item(lCounter)) & vbNewLine & vbNewLine & _
                              CSVManagerRes.msgShouldAbbort, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Exit For
                    End If
                End Try

                'Print progress
                If lCounter Mod 3 = 0 Then
                    PrintStatus(Status, String.Format(CSVManagerRes.msgExporting, lCounter, lStop, Now.Subtract(StartTime).TotalSeconds / (lCounter + 1) * (lStop - lCounter)))

                    'check if the user want's to cancel export
                    If m_bCancel Then
                        If MsgBox(CSVManagerRes.msgShouldAbbort, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Exit For
                        Else
                            'don't cancel
                            m_bCancel = False
                        End If
                    End If
                End If
            Next

            'remove status
            PrintStatus(Status, String.Empty)

            'return success
            TryExportToCSVFileWithOleDB = True
        Finally
            If oConnection IsNot Nothing AndAlso oConnection.State <> ConnectionState.Closed Then oConnection.Close()
        End Try

CleanUp:
        If oConnection IsNot Nothing AndAlso oConnection.State <> ConnectionState.Closed Then
            oConnection.Close()
            oConnection = Nothing
        End If
    End Function

    ''' <summary>
    ''' Writes the DataTable directly with a StreamWriter, in the given encoding, as a header line
    ''' followed by one line per row.
    ''' </summary>
    Public Function TryExportToCSVFile(ByVal oDataTable As DataTable, ByVal oEncoding As Text.Encoding, Optional ByVal Status As Object = Nothing) As Boolean
        Dim lIndex As Integer, lStop As Integer, lCounter As Integer
        Dim sColumnName As String, sdDataType As String, sbColumnNames As Text.StringBuilder
        Dim StartTime As DateTime
        Dim oCSVFile As StreamWriter = Nothing, sbRowValues As Text.StringBuilder

        ClearError()
        TryExportToCSVFile = False
        If oDataTable Is Nothing Then
            SetError(CSVManagerRes.errMissingDataTable)
            GoTo CleanUp
        End If

        'check if the output folder exists otherwise create it
        If Not IsValideOutputFolder() Then
            GoTo CleanUp
        End If

        'check the output file and delete if it exists
        If Not IsValideOutputFile(oDataTable.TableName) Then
            GoTo CleanUp
        End If

        'create the schema.ini file that defines the infrmat for the CSV file
        If Not TryInitializeSchemaIni(m_sOutputFile) Then
            GoTo CleanUp
        End If

        sbColumnNames = New Text.StringBuilder
        For lIndex = 0 To oDataTable.Columns.Count - 1
            sColumnName = oDataTable.Columns(lIndex).ColumnName
            sdDataType = GetJetDataTypeFromType(oDataTable.Columns(lIndex).DataType, oDataTable.Columns(lIndex).MaxLength)

            If sbColumnNames.Length > 0 Then sbColumnNames.Append(m_cDataSeprator)
            sbColumnNames.Append(GetCSVFormatedColumnName(sColumnName))

            m_oSchemaIni.WriteString(m_sOutputFile, String.Format("Col{0}", lIndex + 1), String.Format("""{0}"" {1}", sColumnName, sdDataType))
        Next

        'stop if a column name is invalid
        If HasAnError Then
            GoTo CleanUp
        End If

        'create the output file
        If Not TryCreateOutputFile(oCSVFile, oEncoding) Then
            GoTo CleanUp
        End If

        'create the output table with column names
        If Not TryCreateOutputTable(oCSVFile, sbColumnNames.ToString) Then
            GoTo CleanUp
        End If


        '## Fill data
        'for time measurement
        StartTime = Now
        lStop = oDataTable.Rows.Count - 1

        sbRowValues = New Text.StringBuilder
        m_bCancel = False
        For lCounter = 0 To lStop
            ' Setting Length to 0 reuses one builder for every record instead of creating a new
            ' one per row.
            sbRowValues.Length = 0

            'loop through each column of this record and add it to the output record string
            For lIndex = 0 To oDataTable.Columns.Count - 1
                If sbRowValues.Length > 0 Then sbRowValues.Append(m_cDataSeprator)
                sbRowValues.Append(GetCSVFormatedValue(oDataTable.Rows.Item(lCounter).Item(lIndex)))
            Next

            'insert current record into the output file
            Try
                oCSVFile.WriteLine(sbRowValues.ToString)

            Catch ex As Exception
                If MsgBox(String.Format(CSVManagerRes.errWhileWritingToFile, Path.Combine(m_sOutputFolder, m_sOutputFile)) & vbNewLine & ex.Message & vbNewLine & _
                          String.Format(CSVManagerRes.msgDataFromCurrentRecord, lCounter + 1) & vbNewLine & GetStringFromDataRow(oDataTable.Rows.Item(lCounter)) & vbNewLine & vbNewLine & _
                          CSVManagerRes.msgShouldAbbort, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Exit For
                End If
            End Try

            'Print progress
            If lCounter Mod 3 = 0 Then
                PrintStatus(Status, String.Format(CSVManagerRes.msgExporting, lCounter, lStop, Now.Subtract(StartTime).TotalSeconds / (lCounter + 1) * (lStop - lCounter)))
                'check if the user want's to cancel export
                If m_bCancel Then
                    If MsgBox(CSVManagerRes.msgShouldAbbort, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Exit For
                    Else
                        'don't cancel
                        m_bCancel = False
                    End If
                End If
            End If
        Next

        'remove status
        PrintStatus(Status, String.Empty)

        'return success
        TryExportToCSVFile = True

CleanUp:
        ' Closing the writer flushes the buffered rows. It is Nothing when the export stopped
        ' before the file was created.
        If oCSVFile IsNot Nothing Then oCSVFile.Close()
    End Function

    ''' <summary>Exports the table to a csv file</summary>
    ''' <param name="oDataArray">Two dimensional array where the frist dimmension is the column and the second one is the row and mus contain at least one record. The first row is used as column names</param>
    ''' <param name="TableName">table name is used to configure the schema.ini by adding it as a section name</param>
    ''' <param name="oEncoding">Encoding that has to be used for saving, use System.Text.Encoding.Default as default</param>
    ''' <param name="Status">[NOTE: Late bound because don't wan't to add a reference to MS Office] Obeject requires a property Text to be set with a single string value</param>
    ''' <returns>True if succedeed</returns>
    ''' <remarks>Can be used in combination with CurrentSoftwareManager.PrintStatus</remarks>
    Public Function TryExportToCSVFile(ByVal oDataArray(,) As [Object], ByVal TableName As String, ByVal oEncoding As System.Text.Encoding, Optional ByVal Status As Object = Nothing) As Boolean
        Dim Index As Integer, [Stop] As Integer, lCounter As Integer
        Dim ColumnName As String, DataType As String, KeyNames As Text.StringBuilder
        Dim StartTime As DateTime
        Dim oCSVFile As StreamWriter = Nothing, CSVRecordString As Text.StringBuilder

        ClearError()
        TryExportToCSVFile = False
        If oDataArray Is Nothing Then
            SetError(CSVManagerRes.errMissingDataTable)
            GoTo CleanUp
        End If

        'check if the output folder exists otherwise create it
        If Not IsValideOutputFolder() Then
            GoTo CleanUp
        End If

        'check the output file and delete if it exists
        If Not IsValideOutputFile(TableName) Then
            GoTo CleanUp
        End If

        'create the schema.ini file that defines the infrmat for the CSV file
        If Not TryInitializeSchemaIni(m_sOutputFile) Then
            GoTo CleanUp
        End If

        KeyNames = New Text.StringBuilder
        For Index = 0 To oDataArray.GetLength(0) - 1
            ColumnName = CStr(oDataArray(Index, 0))
            DataType = GetJetDataTypeFromType(GetTypeFromColumn(oDataArray, Index), GetMaxLengthFromColumn(oDataArray, Index))

            If KeyNames.Length > 0 Then KeyNames.Append(m_cDataSeprator)
            KeyNames.Append(GetCSVFormatedColumnName(ColumnName))

            m_oSchemaIni.WriteString(m_sOutputFile, String.Format("Col{0}", Index + 1), String.Format("""{0}"" {1}", ColumnName, DataType))
        Next

        'stop if a column name is invalid
        If HasAnError Then
            GoTo CleanUp
        End If

        'create the output file
        If Not TryCreateOutputFile(oCSVFile, oEncoding) Then
            GoTo CleanUp
        End If

        'create the output table with column names
        If Not TryCreateOutputTable(oCSVFile, KeyNames.ToString) Then
            GoTo CleanUp
        End If

        '## Fill data
        'for time measurement
        StartTime = Now
        [Stop] = oDataArray.GetLength(1) - 1

        CSVRecordString = New Text.StringBuilder
        m_bCancel = False
        ' The loop starts at 1 because row 0 holds the column names, which were already written as
        ' the header line.
        For lCounter = 1 To [Stop]
            CSVRecordString.Length = 0

            'loop through each column of this record and add it to the output record string
            For Index = 0 To oDataArray.GetLength(0) - 1
                If CSVRecordString.Length > 0 Then CSVRecordString.Append(m_cDataSeprator)
                CSVRecordString.Append(GetCSVFormatedValue(oDataArray(Index, lCounter)))
            Next

            'insert current record into the output file
            Try
                oCSVFile.WriteLine(CSVRecordString.ToString)

            Catch ex As Exception
                If MsgBox(String.Format(CSVManagerRes.errWhileWritingToFile, Path.Combine(m_sOutputFolder, m_sOutputFile)) & vbNewLine & _
                          ex.Message & vbNewLine & String.Format(CSVManagerRes.msgDataFromCurrentRecord, lCounter) & vbNewLine & _
                          GetStringFromDataRow(oDataArray, lCounter) & vbNewLine & vbNewLine & _
                          CSVManagerRes.msgShouldAbbort, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    Exit For
                End If
            End Try

            'Print progress
            If lCounter Mod 3 = 0 Then
                PrintStatus(Status, String.Format(CSVManagerRes.msgExporting, lCounter, [Stop], Now.Subtract(StartTime).TotalSeconds / lCounter * ([Stop] - lCounter)))
                'check if the user want's to cancel export
                If m_bCancel Then
                    If MsgBox(CSVManagerRes.msgShouldAbbort, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Exit For
                    Else
                        'don't cancel
                        m_bCancel = False
                    End If
                End If
            End If
        Next

        'remove status
        PrintStatus(Status, String.Empty)

        'return success
        TryExportToCSVFile = True

CleanUp:
        If oCSVFile IsNot Nothing Then oCSVFile.Close()
    End Function

    ''' <summary>
    ''' Get the maximum length of an column. Only works for string column
    ''' </summary>
    ''' <param name="oDataArray">array containing the columns in 1. dimmension and rows in 2. dimension</param>
    ''' <param name="ColumnIndex">Index of the column to check</param>
    ''' <returns>Maximum length or -1 if it was no valid column or type was not string</returns>
    Private Function GetMaxLengthFromColumn(ByVal oDataArray(,) As [Object], ByVal ColumnIndex As Integer) As Integer
        Dim Index As Integer
        Dim iMaxLength As Integer = -1
        ' The type is compared by its full name, so only System.String columns get a measured
        ' length.
        If GetTypeFromColumn(oDataArray, ColumnIndex).ToString() = GetType(String).ToString() Then
            ' This scans rows 1 to the end and keeps the longest string length. It stays -1 when
            ' the column is not String or all its values are empty. For example, lengths 3 and 700
            ' give 700, which maps to Memo.
            For Index = 1 To oDataArray.GetLength(1) - 1
                If oDataArray(ColumnIndex, Index) IsNot Nothing AndAlso Not IsDBNull(oDataArray(ColumnIndex, Index)) AndAlso _
                   CType(oDataArray(ColumnIndex, Index), String).Length > iMaxLength Then
                    iMaxLength = CType(oDataArray(ColumnIndex, Index), String).Length
                End If
            Next
        End If

        Return iMaxLength
    End Function

    ''' <summary>
    ''' Gets the type of the column by looping through it unit an value is found
    ''' </summary>
    ''' <param name="oDataArray">array containing the columns in 1. dimmension and rows in 2. dimension</param>
    ''' <param name="ColumnIndex">Index of the column to check</param>
    ''' <returns>Type of the first non empty column value; string if no value was found</returns>
    Private Function GetTypeFromColumn(ByVal oDataArray(,) As [Object], ByVal ColumnIndex As Integer) As Type
        Dim lIndex As Integer

        For lIndex = 1 To oDataArray.GetLength(1) - 1
            ' The first value that is neither Nothing nor DBNull decides the type of the whole
            ' column. Later values are not checked against it.
            If oDataArray(ColumnIndex, lIndex) IsNot Nothing AndAlso Not IsDBNull(oDataArray(ColumnIndex, lIndex)) Then
                Return oDataArray(ColumnIndex, lIndex).GetType()
            End If
        Next

        ' A column with no usable value is treated as String, which GetJetDataTypeFromType maps to
        ' Text.
        Return GetType(String)
    End Function

    ''' <summary>
    ''' Is the folder that should be used as output folder valid
    ''' </summary>
    ''' <returns>True if the folder is valide</returns>
    Private Function IsValideOutputFolder() As Boolean
        If Not Directory.Exists(m_sOutputFolder) Then
            ' Answering No returns False without setting an error, so the caller stops quietly.
            If MsgBox(String.Format(CSVManagerRes.msgShouldCreateFolderForExportCSVFile, m_sOutputFolder), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Return False
            End If

            Try
                Directory.CreateDirectory(m_sOutputFolder)

            Catch ex As Exception
                SetError(ex, CSVManagerRes.errWhileCreatingFolder, m_sOutputFolder)
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Is the file that should be used as output file valid
    ''' </summary>
    ''' <returns>True if the file is valide</returns>
    Private Function IsValideOutputFile(ByVal TableName As String) As Boolean
        Dim OutputFilePath As String

        ' This is the only place m_sOutputFile is set from the table name, replacing the
        ' constructor default. The schema.ini section, the Col entries and the output path all
        ' depend on it, so this call must come before them.
        m_sOutputFile = TableName & "." & CSVManagerRes.txtCSV
        OutputFilePath = Path.Combine(m_sOutputFolder, m_sOutputFile)
        ' An existing file is deleted only after the user agrees. Answering No returns False
        ' without setting an error, so the export fails with no error message.
        If File.Exists(OutputFilePath) Then
            If MsgBox(String.Format(CSVManagerRes.msgShouldOverwriteExistingCSVFile, OutputFilePath), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Return False
            Else
                Try
                    File.Delete(OutputFilePath)
                Catch ex As Exception
                    SetError(ex, CSVManagerRes.errWhileDeletingFile, OutputFilePath)
                    Return False
                End Try
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens a connection to the output folder using m_sConnetionString. It returns False and sets
    ''' the error if this fails.
    ''' </summary>
    Private Function TryConnectToOutputDatabase(ByRef oConnection As OleDb.OleDbConnection) As Boolean

        Try
            'open the connection to the output folder
            oConnection = New OleDb.OleDbConnection
            oConnection.ConnectionString = m_sConnetionString
            oConnection.Open()
        Catch ex As Exception
            SetError(ex, CSVManagerRes.errWhileCreatingOLEDBConnection)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' create the output table header with the correct field definitions
    ''' </summary>
    ''' <param name="oConnection">oleDB connedtion</param>
    ''' <param name="TableName">Name of the table</param>
    ''' <param name="FieldDefinitions">field Definitions</param>
    Private Function TryCreateOutputTable(ByVal oConnection As OleDb.OleDbConnection, ByVal TableName As String, ByVal FieldDefinitions As String) As Boolean
        Dim sSQL As String = String.Format("Create Table [{0}.csv] ({1})", TableName, FieldDefinitions)
        Return TryExcecuteNonQueryCommand(oConnection, sSQL)
    End Function

    ''' <summary>
    ''' create the output file
    ''' </summary>
    ''' <param name="oCSVFile">Object of an open file connection</param>
    ''' <param name="oEncoding">Encoding that has to be used for saving, use System.Text.Encoding.Default as default</param>
    Private Function TryCreateOutputFile(ByRef oCSVFile As StreamWriter, ByVal oEncoding As System.Text.Encoding) As Boolean

        Try
            ' Append is False, so an existing file at this path is overwritten.
            oCSVFile = New StreamWriter(Path.Combine(m_sOutputFolder, m_sOutputFile), False, oEncoding)

        Catch ex As Exception
            SetError(ex, CSVManagerRes.errWhileOpeningFile, Path.Combine(m_sOutputFolder, m_sOutputFile))
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' create the output table header with the column names
    ''' </summary>
    ''' <param name="oCSVFile">Object of an open file connection</param>
    ''' <param name="FieldNames">Column names</param>
    Private Function TryCreateOutputTable(ByVal oCSVFile As StreamWriter, ByVal FieldNames As String) As Boolean
        Try
            oCSVFile.WriteLine(FieldNames)

        Catch ex As Exception
            ' The writer always comes from TryCreateOutputFile, which opens it on a file path, so
            ' its base stream is a FileStream.
            SetError(ex, CSVManagerRes.errWhileWritingToFile, DirectCast(oCSVFile.BaseStream, FileStream).Name)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Runs a single SQL statement. On failure it records the statement in the error and returns
    ''' False instead of throwing.
    ''' </summary>
    Private Function TryExcecuteNonQueryCommand(ByVal oConnection As OleDb.OleDbConnection, ByVal sSQL As String) As Boolean
        Dim oCommand As OleDb.OleDbCommand

        Try
            'execute the command
            oCommand = New OleDb.OleDbCommand
            oCommand.CommandText = sSQL
            oCommand.CommandType = CommandType.Text
            oCommand.Connection = oConnection
            oCommand.ExecuteNonQuery()
        Catch ex As Exception
            SetError(ex, CSVManagerRes.errWhileExecutingSQLCommand, sSQL)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Save's a section describing the columns of the file into the schema.ini file
    ''' </summary>
    ''' <param name="SectionName">section name to use</param>
    ''' <returns>True if succedded</returns>
    ''' <remarks>Details about the schema ini file can be found at: http://msdn.microsoft.com/en-us/library/ee390616.aspx </remarks>
    Private Function TryInitializeSchemaIni(ByVal SectionName As String) As Boolean
        'create the schema.ini file that defines the infrmat for the CSV file
        Try
            ' The section is cleared first. Otherwise ColN keys left from an earlier export with
            ' more columns would stay in the section and describe columns that no longer exist.
            m_oSchemaIni.ClearSection(SectionName)
            ' This matches the header line, which is always written as the first line before the
            ' data.
            m_oSchemaIni.WriteString(SectionName, "ColNameHeader", "True")
            ' The delimiter written here must match m_cDataSeprator, which is used when the rows
            ' are written.
            m_oSchemaIni.WriteString(SectionName, "Format", String.Format("Delimited({0})", m_cDataSeprator))
            m_oSchemaIni.WriteString(SectionName, "CharacterSet", "Ansi") 'to prevent the conversion of any special character into default charactar
            ' MaxScanRows sets how many rows the text driver reads to guess the column types. The
            ' ColN entries written later give the types explicitly.
            m_oSchemaIni.WriteInteger(SectionName, "MaxScanRows", 1)
        Catch ex As Exception
            SetError(ex, CSVManagerRes.errWhileWritingToFile, m_oSchemaIni.FileName)
            Return False
        End Try


        Return True
    End Function


    ''' <summary>
    ''' get's the correct CSV data seperator based on the settings of the current region
    ''' </summary>
    Private Function GetDataSeperator() As Char

        'use a semicolon in countries where comma is already used for defining the decimal symbol
        If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
            Return ";"c
        End If

        Return ","c
    End Function

    ''' <summary>
    ''' Only the output folder goes into the connection string, so it must be built after
    ''' OutputFolder has its final value.
    ''' </summary>
    Private Function GetConnectionString() As String
        Return String.Format(CSVManagerRes.txtJet4ConnectionString, m_sOutputFolder, CSVManagerRes.txtJet4ExtendedProperties)
    End Function

    ''' <summary>
    ''' Get the JET datatype from a simple CLR type
    ''' </summary>
    ''' <param name="DataType">Type of the current column</param>
    ''' <param name="MaxLength">maximum length of the data</param>
    ''' <returns>JET Datatype as string</returns>
    Private Function GetJetDataTypeFromType(ByVal DataType As Type, ByVal MaxLength As Integer) As String
        Dim sType As String

        ' Types are compared by their full names rather than as Type objects.
        sType = DataType.ToString

        If sType = GetType(String).ToString Then
            ' Up to 512 characters gives Text, more gives Memo. A DataColumn MaxLength of -1 (no
            ' limit set) therefore gives Text.
            If MaxLength > 512 Then
                Return "Memo"
            Else
                Return "Text"
            End If
        ElseIf sType = GetType(DateTime).ToString Then
            Return "DateTime"
        ElseIf sType = GetType(Integer).ToString OrElse sType = GetType(Short).ToString OrElse sType = GetType(Long).ToString Then
            Return "Integer"
        ElseIf sType = GetType(Decimal).ToString Then
            Return "Double"
        ElseIf sType = GetType(Double).ToString Then
            Return "Double"
        ElseIf sType = GetType(Single).ToString Then
            Return "Single"
        ElseIf sType = GetType(Byte).ToString Then
            Return "Byte"
        ElseIf sType = GetType(Boolean).ToString Then
            Return "Bit"
        End If

        ' Any type not listed above, and a Decimal's exact value range, is handled as described:
        ' Decimal maps to Double, and any other type becomes Text.
        Return "Text"
    End Function

    Private Sub PrintStatus(ByVal Status As Object, ByVal Message As String)
        If Status IsNot Nothing Then
            'we use Reflection to minimize dependencies
            Status.GetType().InvokeMember("Text", Reflection.BindingFlags.SetProperty, Nothing, Status, New Object() {Message})
            ' DoEvents lets the UI repaint and handle events during the export. This is how a
            ' Cancel set by a button click reaches the loop.
            Application.DoEvents()
        End If
    End Sub

    Private Function GetStringFromDataRow(ByVal oRow As DataRow) As String
        Dim sbMessage As Text.StringBuilder
        Dim lIndex As Integer

        sbMessage = New Text.StringBuilder
        For lIndex = 0 To oRow.Table.Columns.Count - 1
            If sbMessage.Length > 0 Then sbMessage.Append(", ")
            sbMessage.Append(oRow.Item(lIndex).ToString)
        Next

        'only show first 50 letters
        If sbMessage.Length > 50 Then
            Return sbMessage.ToString.Substring(0, 50)
        Else
            Return sbMessage.ToString
        End If
    End Function

    Private Function GetStringFromDataRow(ByVal DataArray(,) As [Object], ByVal lRowIndex As Integer) As String
        Dim sbMessage As Text.StringBuilder
        Dim lIndex As Integer

        sbMessage = New Text.StringBuilder
        For lIndex = 0 To DataArray.GetLength(0) - 1
            If sbMessage.Length > 0 Then sbMessage.Append(", ")
            sbMessage.Append(DataArray(lIndex, lRowIndex).ToString)
        Next

        'only show first 50 letters
        If sbMessage.Length > 50 Then
            Return sbMessage.ToString.Substring(0, 50)
        Else
            Return sbMessage.ToString
        End If
    End Function

    ''' <summary>
    ''' get's a correct CSV formated column name
    ''' </summary>
    ''' <param name="sColumnName">Column name</param>
    ''' <returns>CSV formated version of the column name or empty string if it is an invalide name</returns>
    Private Function GetCSVFormatedColumnName(ByVal sColumnName As String) As String
        ' An empty name returns an empty string and sets the error. The caller checks HasAnError
        ' after processing all columns.
        If String.IsNullOrEmpty(sColumnName) Then
            SetError(CSVManagerRes.errEmptyColumnName)
            Return String.Empty
        End If

        ' Header names are always quoted, whereas values are quoted only when needed.
        Return """" & sColumnName & """"
    End Function

    ''' <summary>
    ''' get's a correct CSV formated string
    ''' </summary>
    ''' <param name="oValue">Value to format</param>
    ''' <returns>CSV formated version of the value</returns>
    Private Function GetCSVFormatedValue(ByVal oValue As Object) As String
        Dim sFormatedValue As String

        If oValue Is Nothing Then
            Return String.Empty
        End If

        'get NULL value
        If TypeOf oValue Is Data.SqlTypes.INullable Then
            If DirectCast(oValue, Data.SqlTypes.INullable).IsNull Then
                Return String.Empty
            End If
        End If

        'make sure that dates are correctly formated
        If TypeOf oValue Is DateTime Then
            'convert date to an import able format
            If CDate(oValue).TimeOfDay.TotalSeconds = 0 Then
                'only the date is of interest
                Return CDate(oValue).ToString("d")
            Else
                'use also the time portion
                Return CDate(oValue).ToString("g")
            End If
        End If

        'make sure that separators like , or ; are not breaking the field feed
        'NOTE: the order is required
        'replace "=> ""
        'add " at start and end
        sFormatedValue = oValue.ToString.Trim
        ' A value is quoted only when it holds the separator, a double quote or a line break. Any
        ' other value is written as is after Trim, so leading and trailing spaces are always lost.
        ' DBNull falls through to here and its ToString gives an empty field.
        If sFormatedValue.Contains(m_cDataSeprator) OrElse sFormatedValue.Contains("""") OrElse m_oRegExpCRAndLF.IsMatch(sFormatedValue) Then
            ' Quotes are doubled before the value is wrapped, and this order is required: wrapping
            ' first would double the outer quotes too. For example, He said "hi" becomes "He said
            ' ""hi""".
            sFormatedValue = """" & sFormatedValue.Replace("""", """""") & """"
        End If

        Return sFormatedValue
    End Function

End Class
End Namespace
