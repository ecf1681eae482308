' Lets the user choose an OLE DB source and turns that choice into an OLE DB connection string,
' read through ConnectionString. The source can be a generic provider, an older Excel workbook, an
' Excel 2007-style workbook or a text file. Radio changes, file pickers and textbox validation all
' go through CheckControls, which enables only the inputs of the checked source. The string is
' built only while the form closes, so callers should read ConnectionString after the dialog has
' closed. For text files, closing also writes a schema.ini entry that describes the file's layout.
Imports System.ComponentModel
Imports System.IO

Namespace Datacontainer.OLEDB
Public Class FormOLEDBConnection

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = ResAltaLin.IconAltaLin
    End Sub

    ''' <summary>
    ''' Backing field, cleared on Load and again at the start of Closing, so a value assigned before
    ''' the form is shown does not survive.
    ''' </summary>
    Private m_ConnectionString As String
    Public Property ConnectionString() As String
        Get
            Return m_ConnectionString
        End Get
        Set(ByVal value As String)
            m_ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Continue needs no path for the generic choice, but any file source needs non-empty text. The
    ''' text is not trimmed here, so spaces alone enable Continue, yet Closing then treats it as
    ''' blank.
    ''' </summary>
    Private Sub CheckControls()
        TextBoxExcelFile.Enabled = RadioButtonExcel.Checked
        ButtonSelectExcelFile.Enabled = RadioButtonExcel.Checked
        TextBoxExcel2007File.Enabled = Me.RadioButtonExcel2007.Checked
        Me.ButtonSelectExcel2007File.Enabled = Me.RadioButtonExcel2007.Checked
        ComboBoxExcelFomat.Enabled = RadioButtonExcel.Checked

        TextBoxTextFile.Enabled = RadioButtonTextFile.Checked
        ButtonSelectTextFileFolder.Enabled = RadioButtonTextFile.Checked
        CheckBoxTextFileHDRYes.Enabled = RadioButtonTextFile.Checked
        ComboBoxTextFormat.Enabled = RadioButtonTextFile.Checked
        ComboBoxTextCoding.Enabled = RadioButtonTextFile.Checked

        ButtonContinue.Enabled = (RadioButtonOLEDBCommon.Checked) Or
                                 (RadioButtonExcel.Checked And Not TextBoxExcelFile.Text.Equals(String.Empty)) Or
                                 (RadioButtonExcel2007.Checked And Not Me.TextBoxExcel2007File.Text.Equals(String.Empty)) Or
                                 (RadioButtonTextFile.Checked And Not TextBoxTextFile.Text.Equals(String.Empty))
    End Sub

    ''' <summary>
    ''' Index 0 selects Excel 5/95, semicolon-delimited and ANSI, per the enums at the end of the
    ''' class.
    ''' </summary>
    Private Sub Init_ComboBoxes()
        ComboBoxExcelFomat.SelectedIndex = 0
        ComboBoxTextFormat.SelectedIndex = 0
        ComboBoxTextCoding.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Checking the radio raises CheckedChanged only if its value changes, so CheckControls is also
    ''' called directly.
    ''' </summary>
    Private Sub FormOLEDBConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RadioButtonOLEDBCommon.Checked = True
        CheckControls()
        m_ConnectionString = String.Empty
        Init_ComboBoxes()
    End Sub

    ''' <summary>
    ''' One handler for all four radios; it runs for both the unchecked and the newly checked
    ''' button.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonOLEDBCommon.CheckedChanged, RadioButtonExcel.CheckedChanged, RadioButtonTextFile.CheckedChanged, RadioButtonExcel2007.CheckedChanged
        CheckControls()
    End Sub

    ''' <summary>
    ''' Cancel keeps the current path; any other result copies the chosen file name and refreshes
    ''' the Continue state.
    ''' </summary>
    Private Sub ButtonSelectExcelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectExcelFile.Click
        OpenFileDialog.Filter = ResOLEDB.FileDialogFilterExcel
        OpenFileDialog.CheckFileExists = True
        OpenFileDialog.Multiselect = False
        OpenFileDialog.Title = ResOLEDB.FileDialogTitleExcel
        If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        TextBoxExcelFile.Text = OpenFileDialog.FileName
        CheckControls()
    End Sub

    Private Sub ButtonSelectExcel2007File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectExcel2007File.Click
        OpenFileDialog.Filter = ResOLEDB.FileDialogFilterExcel2007
        OpenFileDialog.CheckFileExists = True
        OpenFileDialog.Multiselect = False
        OpenFileDialog.Title = ResOLEDB.FileDialogTitleExcel2007
        If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        TextBoxExcel2007File.Text = OpenFileDialog.FileName
        CheckControls()
    End Sub

    ''' <summary>
    ''' Picks a single existing file; its folder, not the file, later becomes the Data Source.
    ''' </summary>
    Private Sub ButtonSelectTextFileFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSelectTextFileFolder.Click
        OpenFileDialog.Filter = ResOLEDB.FileDialogFilterText
        OpenFileDialog.CheckFileExists = True
        OpenFileDialog.Multiselect = False
        OpenFileDialog.Title = ResOLEDB.FileDialogTitleText
        If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        TextBoxTextFile.Text = OpenFileDialog.FileName
        CheckControls()
    End Sub

    ''' <summary>
    ''' Runs on every close, whatever button or result closed the form, and never cancels it. Each
    ''' branch that exits early leaves the string empty, as does the generic choice.
    ''' </summary>
    Private Sub FormOLEDBConnection_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim ExcelVersion As String, IniFile As IniFile, TxtFileName As String, TxtDirectoryName As String, TxtHDRYes As String, _
            TxtCoding As String, Format As String

        m_ConnectionString = ""
        If RadioButtonExcel.Checked Then

            If TextBoxExcelFile.Text.Trim = String.Empty Then
                Exit Sub
            End If

            ' SelectedIndex is compared directly with the enum, so an index outside 0 to 1 leaves
            ' the string empty.
            Select Case ComboBoxExcelFomat.SelectedIndex
                Case EnumExcelFormat.Excel5_95
                    m_ConnectionString = String.Format("Provider=""Microsoft.Jet.OLEDB.4.0"";Data Source=""{0}"";Extended Properties=""{1};IMEX=1""", TextBoxExcelFile.Text, "Excel 5.0")
                Case EnumExcelFormat.Excel97_2003
                    m_ConnectionString = String.Format("Provider=""Microsoft.Jet.OLEDB.4.0"";Data Source=""{0}"";Extended Properties=""{1};IMEX=1""", TextBoxExcelFile.Text, "Excel 8.0")
            End Select
        End If

        If RadioButtonExcel2007.Checked Then

            If Me.TextBoxExcel2007File.Text.Trim = String.Empty Then
                Exit Sub
            End If

            ' The extension picks the Extended Properties type: "Book.XLSM" gives ".xlsm" and
            ' "EXCEL 12.0 Macro"; unknown extensions fall back to "EXCEL 12.0". HDR=YES is fixed
            ' here.
            Dim extension As String = Path.GetExtension(Me.TextBoxExcel2007File.Text.Trim).ToLower
            If extension = ".xlsx" Then
                ExcelVersion = "EXCEL 12.0 XML"
            ElseIf extension = ".xlsb" Then
                ExcelVersion = "EXCEL 12.0"
            ElseIf extension = ".xlsm" Then
                ExcelVersion = "EXCEL 12.0 Macro"
            Else
                ExcelVersion = "EXCEL 12.0"
            End If

            m_ConnectionString = String.Format("Provider=""Microsoft.ACE.OLEDB.12.0"";Data Source=""{0}"";Extended Properties=""{1};HDR=YES;IMEX=1""", Me.TextBoxExcel2007File.Text, ExcelVersion)
        End If

        If RadioButtonTextFile.Checked Then

            Format = String.Empty
            TxtCoding = String.Empty

            If TextBoxTextFile.Text.Trim = String.Empty Then
                Exit Sub
            End If

            ' GetFileName returns empty for a path ending in a separator, so a typed folder path
            ' is accepted if that folder exists. In that case no schema.ini entry is written.
            TxtFileName = Path.GetFileName(TextBoxTextFile.Text)
            If TxtFileName = String.Empty Then
                If Directory.Exists(TextBoxTextFile.Text) Then
                    TxtDirectoryName = TextBoxTextFile.Text
                Else
                    Exit Sub
                End If
            Else
                TxtDirectoryName = Path.GetDirectoryName(TextBoxTextFile.Text)
            End If

            If Not TxtFileName = String.Empty Then

                ' A format index with no matching case leaves Format empty, and that empty value
                ' is still written to schema.ini.
                Select Case ComboBoxTextFormat.SelectedIndex
                    Case EnumTextFormat.TabDelimited
                        Format = "TabDelimited"
                    Case EnumTextFormat.SemicolonDelimited
                        Format = "Delimited(;)"
                    Case EnumTextFormat.CommaDelimited
                        Format = "Delimited(,)"
                    Case EnumTextFormat.FixedLength
                        Format = "FixedLength"
                End Select

                ' TxtHDRYes is assigned only in this block, which is also the only place it is
                ' written out.
                If CheckBoxTextFileHDRYes.Checked Then
                    TxtHDRYes = "True"
                Else
                    TxtHDRYes = "False"
                End If

                Select Case ComboBoxTextCoding.SelectedIndex
                    Case EnumTextCoding.ANSI
                        TxtCoding = "ANSI"
                    Case EnumTextCoding.Unicode
                        TxtCoding = "Unicode"
                    Case EnumTextCoding.OEM
                        TxtCoding = "OEM"
                    Case EnumTextCoding.UTF_8
                        ' 65001 is the Windows code page number for UTF-8.
                        TxtCoding = "65001"
                End Select

                Try

                    ' The Jet text driver looks for schema.ini in the Data Source folder, with one
                    ' section per file name. A failure here is only shown to the user, and the
                    ' connection string is still built.
                    IniFile = New IniFile(TxtDirectoryName & "\" & "schema.ini")

                    IniFile.WriteString(TxtFileName, "Format", Format)
                    IniFile.WriteString(TxtFileName, "ColNameHeader", TxtHDRYes)
                    IniFile.WriteString(TxtFileName, "CharacterSet", TxtCoding)
                Catch Expt As Exception
                    MsgBox(Expt.Message)
                End Try
            End If

            If TxtDirectoryName = String.Empty Then
                Exit Sub
            End If

            ' The folder is the data source; each text file in it is then queried as a table by
            ' its file name.
            m_ConnectionString = String.Format("Provider=""Microsoft.Jet.OLEDB.4.0"";Data Source=""{0}"";Extended Properties=""{1};""", TxtDirectoryName, "Text")
        End If
    End Sub

    Private Sub TextBoxExcelFile_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxExcelFile.Validating
        CheckControls()
    End Sub

    Private Sub TextBoxExcel2007File_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxExcel2007File.Validating
        CheckControls()
    End Sub

    Private Sub TextBoxTextFile_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxTextFile.Validating
        CheckControls()
    End Sub

    ''' <summary>
    ''' The tooltip explains what the Unicode and UTF-8 choices mean; ANSI and OEM clear it.
    ''' </summary>
    Private Sub ComboBoxTextCoding_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTextCoding.SelectedIndexChanged
        Select Case ComboBoxTextCoding.SelectedIndex
            Case EnumTextCoding.ANSI
                ToolTip.SetToolTip(ComboBoxTextCoding, "")
            Case EnumTextCoding.OEM
                ToolTip.SetToolTip(ComboBoxTextCoding, "")
            Case EnumTextCoding.Unicode
                ToolTip.SetToolTip(ComboBoxTextCoding, "UCS-2 LE BOM")
            Case EnumTextCoding.UTF_8
                ToolTip.SetToolTip(ComboBoxTextCoding, "UTF-8")
        End Select
    End Sub


    ''' <summary>
    ''' Values must match the order of the combo items, because SelectedIndex is compared with them
    ''' directly.
    ''' </summary>
    Private Enum EnumExcelFormat
        Excel5_95 = 0
        Excel97_2003 = 1
    End Enum

    ''' <summary>
    ''' Same order rule as EnumExcelFormat, for the encoding combo.
    ''' </summary>
    Private Enum EnumTextCoding
        ANSI = 0
        OEM = 1
        [Unicode] = 2
        UTF_8 = 3
    End Enum

    ''' <summary>
    ''' Semicolon is index 0, so it is the default text format after Init_ComboBoxes.
    ''' </summary>
    Private Enum EnumTextFormat
        SemicolonDelimited = 0
        TabDelimited = 1
        CommaDelimited = 2
        [FixedLength] = 3
    End Enum

End Class
End Namespace
