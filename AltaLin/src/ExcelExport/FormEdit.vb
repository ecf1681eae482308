' Lets the user pick an export target file, an Excel workbook or a CSV file, together with a
' worksheet and start cell, reading the live values from Excel through ExcelApp. Each Excel query
' creates its own ExcelApp, connects to the path in txbExcelFile, reads or checks one value and
' disconnects. The extension check in IsCSVFileExport decides whether the worksheet and start cell
' settings apply at all. Closing the form with an OK result runs CheckAll, and a failed check
' keeps the form open.
Imports System.IO

Namespace ExcelExport
''' <summary>
''' Dialog form whose state lives only in its controls: the file text box, the worksheet combo box
''' and the start cell text box.
''' </summary>
Public Class FormEdit
    Inherits System.Windows.Forms.Form

    Sub New()
        Me.InitializeComponent()

        Me.Icon = ResAltaLin.IconAltaLin
    End Sub

    ''' <summary>
    ''' Opens the file dialog preset from the current text box path and stores the chosen name back
    ''' into the text box.
    ''' </summary>
    Private Sub cmdSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectFile.Click
        Dim strInitialPath As String = String.Empty

        Dim strOldFileName As String = String.Empty


        If Me.txbExcelFile.Text <> String.Empty Then

            strInitialPath = Path.GetDirectoryName(Me.txbExcelFile.Text)

            strOldFileName = Path.GetFileName(Me.txbExcelFile.Text)

            ' A stale directory is dropped so the dialog uses its default location instead.
            If Not Directory.Exists(strInitialPath) Then
                strInitialPath = String.Empty
            End If
        End If

        With Me.OpenFileDialog

            .Title = ResExcelExport.TitelOpenExcelFile
            .CheckFileExists = False
            .CheckPathExists = True
            .Multiselect = False
            .Filter = ResExcelExport.FileFilterExcelFile

            Dim index As Integer

            If strOldFileName <> String.Empty Then
                .FileName = Path.GetFileNameWithoutExtension(strOldFileName)
                ' The FileDialog.DefaultExt setter drops the leading period, so ".xls" is stored
                ' and compared below as "xls".
                .DefaultExt = Path.GetExtension(strOldFileName)


                If Not String.IsNullOrEmpty(.DefaultExt) Then
                    ' Picks the 1-based FilterIndex for the old extension. In a filter such as
                    ' "Excel (*.xls)|*.xls|CSV (*.csv)|*.csv", part 1 "*.xls" has "xls" at
                    ' position 2, so index becomes 2 and FilterIndex 1. A match on part 3 "*.csv"
                    ' gives FilterIndex 2. A match on part 0 gives 1 \ 2 = 0, and FilterIndex is
                    ' left unchanged.
                    For index = 0 To .Filter.Split("|"c).Length - 1
                        If .Filter.Split("|"c)(index).ToLower.IndexOf(.DefaultExt.ToLower) = 2 Then

                            index += 1
                            If index \ 2 > 0 Then
                                .FilterIndex = index \ 2
                            End If

                            Exit For
                        End If
                    Next
                End If
            End If


            If strInitialPath <> String.Empty Then
                .InitialDirectory = strInitialPath
            End If

            If .ShowDialog() <> DialogResult.Cancel Then
                ' The text box keeps the new name even when the user declines below to create a
                ' missing file.
                Me.txbExcelFile.Text = .FileName


                ' Missing Excel files need a Yes to continue, and CSV targets never ask here.
                ' Worksheet and start cell groups are enabled only for non-CSV targets, and only
                ' then is the worksheet list reloaded.
                If (File.Exists(Me.txbExcelFile.Text) Or IsCSVFileExport()) OrElse MsgBox(String.Format(ResExcelExport.ExcelFileDoesntExist, Me.txbExcelFile.Text) & vbNewLine & ResExcelExport.ShouldCreateFile, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.No Then
                    Me.grWorksheet.Enabled = Not IsCSVFileExport()
                    Me.grStartCell.Enabled = Not IsCSVFileExport()

                    If Not IsCSVFileExport() Then Me.UpdateWorksheetList()
                End If
            End If
        End With

    End Sub


    ''' -----------------------------------------------------------------
    ''' <summary>
    ''' Display Programm Statustext in StatusBar
    ''' </summary>
    Private Sub PrintStatus(ByVal Text As String)
        ' DoEvents pumps pending window messages so the status text is painted before the
        ' following Excel call blocks the UI thread.
        Me.plStatus.Text = Text
        Application.DoEvents()
        Application.DoEvents()
    End Sub

    Private Sub cmdCurrentCell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCurrentCell.Click
        Me.UpdateStartCell()
    End Sub

    ''' <summary>
    ''' The list is reloaded first, and then the active worksheet name is written into the combo box
    ''' text.
    ''' </summary>
    Private Sub cmdCurrentWorksheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCurrentWorksheet.Click
        Me.UpdateWorksheetList()
        Me.UpdateWorksheet()
    End Sub

#Region "New functions"
    ''' <summary>
    ''' Only an OK result is validated, so Cancel closes without any checks. A failed CheckAll sets
    ''' e.Cancel and keeps the dialog open for correction.
    ''' </summary>
    Private Sub FormEdit_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim bResult As Boolean

        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            bResult = Me.CheckAll()
            If Not bResult Then e.Cancel = True
        End If
    End Sub

    ''' -----------------------------------------------------------------
    ''' <summary>
    ''' Connect to ms excel file and fill combobox with worksheet names
    ''' </summary>
    Public Sub UpdateWorksheetList()
        Dim exc As New ExcelApp

        Me.Cursor = Cursors.WaitCursor
        Me.PrintStatus(ResExcelExport.ProcedureDeterminingWorksheets)

        ' Connection errors are reported, but the IsConnected test below still decides whether the
        ' list is filled.
        exc.Connect(Me.txbExcelFile.Text, True)

        If exc.HasAnError Then
            MsgBox(String.Format(ResExcelExport.ErrorWhileConnectingToExcelFile, Me.txbExcelFile.Text) & vbNewLine & exc.ErrorMessage, MsgBoxStyle.Exclamation)
        End If

        If exc.IsConnected() Then
            exc.FillComboboxWithWorksheets(Me.cbxWorksheets)

            If exc.HasAnError Then
                MsgBox(ResExcelExport.ErrorWhileUpdatingWorksheetList & vbNewLine & exc.ErrorMessage, MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox(String.Format(ResExcelExport.CantOpenExcelFile, Me.txbExcelFile.Text), MsgBoxStyle.Information)
        End If

        ' Disconnect runs on every path of this method, whether or not the connection or the fill
        ' succeeded.
        exc.Disconnect()
        exc = Nothing

        Me.Cursor = Cursors.Default
        Me.PrintStatus(String.Empty)

        ' Checked after the wait cursor and status are reset. It also fires when the connection
        ' failed and left the combo box empty.
        If Me.cbxWorksheets.Items.Count = 0 Then
            MsgBox(ResExcelExport.CantFindTableWorksheetInExcelFile, MsgBoxStyle.Information)
        End If
    End Sub

    ''' -----------------------------------------------------------------
    ''' <summary>
    ''' Update worksheet Combobox with the current selected worksheet 
    ''' </summary>
    Public Sub UpdateWorksheet()
        Dim exc As New ExcelApp

        Me.Cursor = Cursors.WaitCursor
        Me.PrintStatus(ResExcelExport.ProcedureDetermingCurrentWorksheet)

        ' On a connection error only the message is shown, and the connected branch with its
        ' Disconnect is skipped.
        exc.Connect(Me.txbExcelFile.Text, False)
        If exc.HasAnError Then
            MsgBox(exc.ErrorMessage, Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
        Else
            If exc.IsConnected() Then
                Me.cbxWorksheets.Text = exc.GetCurrentWorksheetName

                If exc.HasAnError Then
                    MsgBox(exc.ErrorMessage, Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                End If
            End If

            exc.Disconnect()
            exc = Nothing
        End If

        Me.Cursor = Cursors.Default
        Me.PrintStatus(String.Empty)
    End Sub

    ''' -----------------------------------------------------------------
    ''' <summary>
    ''' Update start cell textbox with the current cell from Excel file
    ''' </summary>
    Public Sub UpdateStartCell()
        Dim exc As New ExcelApp

        Me.Cursor = Cursors.WaitCursor
        Me.PrintStatus(ResExcelExport.ProcedureDetermingCurrentCell)

        exc.Connect(Me.txbExcelFile.Text, False)
        If exc.HasAnError Then
            MsgBox(exc.ErrorMessage, Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
        Else
            If exc.IsConnected() Then
                ' The current cell is read for the worksheet named in the combo box, so the
                ' worksheet should be chosen first.
                Me.txbStartCell.Text = exc.GetCurrentCellName(Me.cbxWorksheets.Text)

                If exc.HasAnError Then
                    MsgBox(exc.ErrorMessage, Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                End If

            End If

            exc.Disconnect()
            exc = Nothing
        End If

        Me.Cursor = Cursors.Default
        Me.PrintStatus(String.Empty)
    End Sub

    ''' -----------------------------------------------------------------
    ''' <summary>
    ''' Check all entries like excel file, worksheet, start cell
    ''' </summary>
    ''' <returns> false: editing failed, true: editing was successfull</returns>
    Public Function CheckAll() As Boolean

        ' Checks run as a single ElseIf chain. The first failing check shows its message, and
        ' bResult stays False. Only a CSV target, or an Excel target passing every Excel check,
        ' sets it to True.
        Dim bResult As Boolean = False
        Dim exc As New ExcelApp

        Me.Cursor = Cursors.WaitCursor
        Me.PrintStatus(ResExcelExport.StatusCheckingExcelFile)

        ' Check fields
        If Me.txbExcelFile.Text.Trim.Length = 0 Then
            MsgBox(ResExcelExport.PleaseEnterExcelFile, MsgBoxStyle.Information)
            Me.cmdSelectFile.Focus()

        ElseIf Not File.Exists(Me.txbExcelFile.Text) And Not IsCSVFileExport() AndAlso MsgBox(String.Format(ResExcelExport.ExcelFileDoesntExist, Me.txbExcelFile.Text) & vbNewLine & ResExcelExport.ShouldCreateFile, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
        ElseIf Not File.Exists(Me.txbExcelFile.Text) And IsCSVFileExport() AndAlso MsgBox(String.Format(ResExcelExport.CSVFileNotExist, Me.txbExcelFile.Text) & vbNewLine & ResExcelExport.ShouldCreateFile, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then

        ElseIf Not Me.IsCSVFileExport() Then
            ' Connect to ms excel file
            exc.Connect(Me.txbExcelFile.Text, True)
            If exc.HasAnError Then
                MsgBox(exc.ErrorMessage, MsgBoxStyle.Exclamation)
            ElseIf exc.IsConnected Then

                ' Look if worksheet name is valid
                Me.PrintStatus(ResExcelExport.ProcedureValidatingWorksheet)
                If Me.cbxWorksheets.Text.Trim.Length = 0 Then
                    MsgBox(ResExcelExport.PleaseEnterWorksheetName, MsgBoxStyle.Information)
                    Me.cbxWorksheets.Focus()
                ElseIf Not exc.WorksheetExists(Me.cbxWorksheets.Text) Then
                    exc.FillComboboxWithWorksheets(Me.cbxWorksheets)
                    MsgBox(String.Format(ResExcelExport.WorksheetDoesntExistInExcelFile, Me.cbxWorksheets.Text, Me.txbExcelFile.Text) & vbNewLine & _
                           ResExcelExport.PleaseChooseAnotherWorksheetOrExcelFile, MsgBoxStyle.Information)
                    Me.cbxWorksheets.Focus()

                Else
                    ' Look if start cell is valid
                    Me.PrintStatus(ResExcelExport.ProcedureValidatinStartCell)

                    If Me.txbStartCell.Text.Trim.Length = 0 Then
                        MsgBox(ResExcelExport.PleaseEnterAStartCell, MsgBoxStyle.Information)
                        Me.txbStartCell.Focus()

                    ElseIf Not exc.SetCurrentCell(Me.cbxWorksheets.Text, Me.txbStartCell.Text) Then
                        If exc.HasAnError Then
                            MsgBox(exc.ErrorMessage, MsgBoxStyle.Exclamation)
                        End If

                    Else
                        bResult = True
                    End If
                End If
            End If
        Else
            bResult = True
        End If

        Me.Cursor = Cursors.Default

        ' Any error still flagged on the ExcelApp after the chain is reported again here, before
        ' disconnecting.
        If exc.HasAnError Then
            MsgBox(exc.ErrorMessage)
        End If

        Me.PrintStatus(String.Empty)

        exc.Disconnect()
        exc = Nothing

        Return bResult
    End Function

    ''' -----------------------------------------------------------------
    ''' <summary>
    ''' Get true if extension of export filename is csv file
    ''' </summary>
    Public Function IsCSVFileExport() As Boolean
        ' Case-insensitive, so "data.CSV" counts as CSV. A name without an extension yields an
        ' empty extension and returns False.
        Return String.Compare(Path.GetExtension(Me.txbExcelFile.Text), ".csv", True) = 0
    End Function
#End Region

End Class
End Namespace
