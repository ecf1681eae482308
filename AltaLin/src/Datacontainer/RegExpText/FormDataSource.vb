' Dialog for setting up a data source that reads a text file line by line and splits each line
' with a regular expression. The data name, file and pattern are each checked in their own
' Validating handler, and each writes its values into the shared DataSource object. A test run
' connects, lists the pattern's capture groups as columns and the matched rows as list items,
' collects lines that don't match, and then disconnects. Closing with any result other than Cancel
' runs all three checks again, then a zero-row test. The m_Reading flag blocks closing and a
' second test while a test run is pumping messages.
Namespace Datacontainer.RegExpText
Partial Public Class FormDataSource

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Icon = ResAltaLin.IconAltaLin
        ' The instance is created once per form, and the dialog sets its FileName and RegExpString
        ' while the user edits the fields.
        m_DataSource = New DataSource

    End Sub

    ''' <summary>
    ''' Read by the caller through the DataSource property after the dialog closes.
    ''' </summary>
    Private m_DataSource As DataSource
    ' True while rows are being read and messages are pumped.
    Private m_Reading As Boolean
    Public ReadOnly Property DataSource() As DataSource
        Get
            Return m_DataSource
        End Get
    End Property

    Private Sub FormDataSource_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancel skips every check, so the dialog closes even while a test is reading.
        If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then Return
        If m_Reading Then
            e.Cancel = True
            Return
        End If

        ' The close event's own arguments are passed in, so a failed field check sets e.Cancel and
        ' keeps the dialog open.
        txbDataName_Validating(Me, e)
        If e.Cancel Then Return

        txbFileName_Validating(Me, e)
        If e.Cancel Then Return

        txbRegExp_Validating(Me, e)
        If e.Cancel Then Return

        ' MaxRows 0 connects and builds the columns, but leaves the loop before any row is listed,
        ' so this checks the file and pattern without a full read.
        If Not TestDataSource(0) Then
            e.Cancel = True
            Return
        End If
    End Sub

    Private Sub txbDataName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbDataName.Validating
        With txbDataName
            .Text = .Text.Trim
            If .Text.Length = 0 Then
                Me.ErrorProvider.SetError(txbDataName, ResRegExpText.ErrorProviderDataNameMissing)
                e.Cancel = True
            Else
                Me.ErrorProvider.SetError(txbDataName, String.Empty)
            End If
            ' TrimProjectName runs after the empty check, so its result is not checked again.
            .Text = TrimProjectName(.Text)
            If e.Cancel Then .Focus()
        End With
    End Sub

    Private Sub txbFileName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbFileName.Validating
        With txbFileName
            .Text = .Text.Trim
            If .Text.Length = 0 Then
                Me.ErrorProvider.SetError(txbFileName, ResRegExpText.ErrorProviderConnectionStringMissing)
                e.Cancel = True
            Else
                ' Connecting is the only test of the file here; a path that exists but can't be
                ' opened is rejected in the same way as a missing one.
                m_DataSource.FileName = txbFileName.Text
                m_DataSource.Connect()
                If Not m_DataSource.IsConnected Then
                    Me.ErrorProvider.SetError(txbFileName, ResRegExpText.ErrorProviderCantConnectDataSource)
                    e.Cancel = True
                Else
                    Me.ErrorProvider.SetError(txbFileName, String.Empty)
                End If
                ' The check only opens the file, so it is closed again at once.
                m_DataSource.Disconnect()
            End If
            ' The status text and cursor are reset whether or not the check passed.
            plStatus.Text = String.Empty
            Me.Cursor = Cursors.Default
        End With
    End Sub

    Private Sub txbRegExp_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txbRegExp.Validating
        With txbRegExp
            ' The pattern is not trimmed, because leading and trailing spaces can be part of a
            ' regular expression.
            If .Text.Length = 0 Then
                Me.ErrorProvider.SetError(txbRegExp, ResRegExpText.ErrorProviderRegExpMissing)
                e.Cancel = True
            Else
                Try
                    ' Assigning the pattern throws on bad syntax, and the exception text is shown
                    ' on the syntax-error tab.
                    m_DataSource.RegExpString = txbRegExp.Text
                    txbSyntaxError.Text = ResRegExpText.TextNothing
                    Me.ErrorProvider.SetError(txbRegExp, String.Empty)
                Catch ex As Exception
                    Me.ErrorProvider.SetError(txbRegExp, ResRegExpText.ErrorProviderRegExpWrong)
                    txbSyntaxError.Text = ex.Message
                    TabControl.SelectedTab = tabSyntaxError
                    e.Cancel = True
                End Try
            End If

            If e.Cancel Then .Focus()
        End With
    End Sub

    Private Sub FormDataSource_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txbDataName.Text = ResRegExpText.DefaultContainerName
        cbxMaxRows.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' MaxRows below zero means no limit. The source is disconnected at the end on every path, and
    ''' the status text is cleared unless the read finished.
    ''' </summary>
    Private Function TestDataSource(ByVal MaxRows As Integer) As Boolean
        Dim TestSucessful As Boolean = False
        Dim RegExpValid As Boolean = True
        Dim column As Field
        Dim grps As System.Text.RegularExpressions.GroupCollection
        Dim lvi As ListViewItem
        Dim RowsTotal, RowsRead, RowsError As Integer

        ' Returns at once if called during the message pump of a run that is already reading.
        If m_Reading Then Return False
        Cursor = Cursors.WaitCursor
        plStatus.Text = ResRegExpText.StatusConnecting
        ' Pumps messages so the wait cursor and status text are drawn before the connect call may
        ' block.
        Windows.Forms.Application.DoEvents()
        m_DataSource.FileName = txbFileName.Text
        Try
            m_DataSource.RegExpString = txbRegExp.Text
        Catch ex As Exception
            MsgBox(ResRegExpText.MessageErrorInRegExp & vbNewLine & ex.Message)
            RegExpValid = False
        End Try

        If RegExpValid Then
            m_DataSource.Connect()
            If m_DataSource.IsConnected Then
                lvData.Columns.Clear()
                lvData.Items.Clear()
                lvData.Columns.Add(ResRegExpText.TextRow, 60, HorizontalAlignment.Right)
                txbBadData.Text = String.Empty
                If Not m_DataSource.Fields Is Nothing Then

                    ' List columns
                    For Each column In m_DataSource.Fields
                        lvData.Columns.Add(column.Name, 60, HorizontalAlignment.Left)
                    Next

                    ' Read rows
                    RowsTotal = 0 : RowsRead = 0 : RowsError = 0
                    Do While m_DataSource.Read()
                        ' Read has already been called when the limit is checked. With MaxRows
                        ' 100, the 101st Read finds RowsTotal = 100 and leaves the loop without
                        ' listing that row.
                        If RowsTotal >= MaxRows And MaxRows >= 0 Then
                            Exit Do
                        End If
                        grps = m_DataSource.Groups
                        RowsTotal += 1
                        If Not grps Is Nothing Then
                            lvi = lvData.Items.Add(RowsTotal.ToString)
                            ' Starts at 1 because group 0 is the whole match; groups 1 and up fill
                            ' the columns after the row-number column.
                            For i As Integer = 1 To grps.Count - 1
                                lvi.SubItems.Add(grps(i).Value)
                            Next
                            RowsRead += 1
                        Else
                            ' A line that doesn't match is counted and written to the bad-data
                            ' box, and an empty line shows the TextEmpty text instead.
                            txbBadData.AppendText(ResRegExpText.TextRow & _
                                String.Format(" {0}:{1}", RowsTotal.ToString, IIf(m_DataSource.LastRow.Length = 0, ResRegExpText.TextEmpty, m_DataSource.LastRow)) & _
                                vbNewLine)
                            RowsError += 1
                        End If

                        ' Every tenth row the status is updated and messages are pumped so the
                        ' form stays responsive, with m_Reading set only for that moment.
                        If (RowsTotal Mod 10) = 0 Then
                            plStatus.Text = _
                                String.Format(ResRegExpText.StatusReadingRows, _
                                    RowsTotal.ToString, _
                                    RowsRead.ToString, _
                                    RowsError.ToString)
                            m_Reading = True
                            Windows.Forms.Application.DoEvents()
                            m_Reading = False
                        End If
                    Loop
                    TestSucessful = True
                    plStatus.Text = _
                        String.Format(ResRegExpText.StatusReadingResult, _
                            RowsTotal.ToString, _
                            RowsRead.ToString, _
                            RowsError.ToString)
                End If
            End If
        End If

        If Not TestSucessful Then plStatus.Text = String.Empty
        Cursor = Cursors.Default
        m_DataSource.Disconnect()
        Return TestSucessful
    End Function

    Private Sub cmdSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectFile.Click
        With OpenFileDialog
            .CheckFileExists = True
            .CheckPathExists = True
            .Multiselect = False
            .Filter = ResRegExpText.FileDialogFilterAllFiles
            .Title = ResRegExpText.FileDialogTitleAllFiles

            ' Starts in the last folder a file was picked from, or in the user's documents folder
            ' if that folder no longer exists.
            If IO.Directory.Exists(g_Configuration.RegExpText.DefaultFileFolder) Then
                .InitialDirectory = g_Configuration.RegExpText.DefaultFileFolder
            Else
                .InitialDirectory = Environment.GetFolderPath([Environment].SpecialFolder.Personal)
            End If

            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
            g_Configuration.RegExpText.DefaultFileFolder = IO.Path.GetDirectoryName(.FileName)

            ' The data source is updated only when the picked file differs from the current text.
            If Not txbFileName.Text = .FileName Then
                txbFileName.Text = .FileName
                m_DataSource.FileName = .FileName
            End If
        End With
    End Sub

    Private Sub cmdTestReExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestReExp.Click
        ' The open-ended entry maps to -1, which TestDataSource takes as no row limit; every other
        ' entry is parsed as a row count.
        If CStr(cbxMaxRows.SelectedItem) = ">10000" Then
            TestDataSource(-1)
        Else
            TestDataSource(CInt(cbxMaxRows.SelectedItem))
        End If
    End Sub

End Class
End Namespace
