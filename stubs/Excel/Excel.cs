// Stand-in for Microsoft Excel as AltaLin reaches it: the interop types of Microsoft.Office.Interop.Excel and the two
// Microsoft.Office.Core types it names, with the members AltaLin calls early-bound (through the interfaces) and
// late-bound (by name through Type.InvokeMember on the classes), and an in-memory Excel with ProgId "Excel.Application".
// GetObject cannot attach to a running Excel under Mono, so every Application created here is the one Excel of this
// process: its open workbooks stay open between connects, as in the running Excel the program attaches to.
// Workbook.SaveAs writes a text file: for each sheet a line "[name]", then its rows 1 to the last used row, each the
// cells of columns 1 to the last used column separated by tabs (invariant culture; values are written as they are).
// Workbooks.Open reads that back, the cells as text.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;

namespace Microsoft.Office.Core
{
    public enum MsoAppLanguageID { msoLanguageIDUI = 2 }

    public interface LanguageSettings { int LanguageID(MsoAppLanguageID Id); }
}

namespace Microsoft.Office.Interop.Excel
{
    public enum XlWindowState { xlMinimized = -4140 }
    public enum XlSheetType { xlWorksheet = -4167 }
    public enum XlReferenceStyle { xlA1 = 1 }
    public enum XlCellType { xlCellTypeConstants = 2, xlCellTypeLastCell = 11 }
    public enum XlSpecialCellsValue { xlTextValues = 2 }

    public interface Application
    {
        Core.LanguageSettings LanguageSettings { get; }
        Workbooks Workbooks { get; }
        XlWindowState WindowState { get; set; }
        bool Visible { get; set; }
        string Version { get; }
        Range ActiveCell { get; }
    }

    public interface Workbooks : IEnumerable
    {
        Workbook Add();
        Workbook Open(string Filename);
    }

    public interface Workbook
    {
        string FullName { get; }
        string Name { get; }
        Application Application { get; }
        Sheets Worksheets { get; }
        void SaveAs(object Filename);
        void Activate();
    }

    public interface Sheets : IEnumerable { }

    public interface Worksheet
    {
        string Name { get; }
        XlSheetType Type { get; }
        Range Cells { get; }
        Range Range(object Cell1);
        void Activate();
    }

    public interface Range
    {
        int Row { get; }
        int Column { get; }
        object Value { get; set; }
        Worksheet Worksheet { get; }
        object this[object RowIndex, object ColumnIndex] { get; set; }
        Range Resize(object RowSize, object ColumnSize);
        Range SpecialCells(XlCellType Type, object Value = null);
        void ClearContents();
        void Select();
        string Address(object RowAbsolute = null, object ColumnAbsolute = null, XlReferenceStyle ReferenceStyle = XlReferenceStyle.xlA1);
    }

    /// <summary>Base of the workbook classes. Real Excel objects all reach .NET as one type (System.__ComObject), so
    /// the program may look a member up on one object's type and call it on another (ExcelApp.Connect looks SaveAs up
    /// on the type of Workbooks and calls it on a Workbook); a member declared here runs the target's own code.</summary>
    public abstract class ExcelObject
    {
        public virtual void SaveAs(object Filename) { throw new MissingMethodException(GetType().Name, "SaveAs"); }
    }

    [ComVisible(true), ProgId("Excel.Application")]
    public class ApplicationClass : Application, Core.LanguageSettings
    {
        private static readonly WorkbooksClass workbooks = new WorkbooksClass();
        private static XlWindowState windowState;
        private static bool visible;
        internal static WorkbookClass ActiveWorkbook;
        internal static bool German => CultureInfo.CurrentUICulture.TwoLetterISOLanguageName == "de";

        public Core.LanguageSettings LanguageSettings => this;
        int Core.LanguageSettings.LanguageID(Core.MsoAppLanguageID Id) => German ? 1031 : 1033;
        public Workbooks Workbooks => workbooks;
        public XlWindowState WindowState { get => windowState; set => windowState = value; }
        public bool Visible { get => visible; set => visible = value; }
        public string Version => "16.0";
        public Range ActiveCell => ActiveWorkbook?.ActiveSheet.ActiveCell;
    }

    public class WorkbooksClass : ExcelObject, Workbooks
    {
        private readonly List<WorkbookClass> list = new List<WorkbookClass>();

        public IEnumerator GetEnumerator() => list.ToArray().GetEnumerator();

        public Workbook Add()
        {
            var book = new WorkbookClass((ApplicationClass.German ? "Mappe" : "Book") + (list.Count + 1));
            book.Sheets.Add(new WorksheetClass(book, ApplicationClass.German ? "Tabelle1" : "Sheet1"));
            return Opened(book);
        }

        public Workbook Open(string Filename)
        {
            var book = list.Find(b => string.Equals(b.FullName, Filename, StringComparison.OrdinalIgnoreCase));
            if (book != null) { book.Activate(); return book; }
            book = new WorkbookClass(Filename);
            WorksheetClass sheet = null;
            int row = 0;
            foreach (string line in File.ReadAllLines(Filename))
            {
                if (line.StartsWith("[") && line.EndsWith("]") && line.IndexOf('\t') < 0)
                {
                    book.Sheets.Add(sheet = new WorksheetClass(book, line.Substring(1, line.Length - 2)));
                    row = 0;
                }
                else if (sheet != null)
                {
                    string[] fields = line.Split('\t');
                    row++;
                    for (int c = 0; c < fields.Length; c++) sheet.Set(row, c + 1, fields[c]);
                }
            }
            return Opened(book);
        }

        private WorkbookClass Opened(WorkbookClass book)
        {
            list.Add(book);
            book.ActiveSheet = book.Sheets.FirstOrDefault();
            book.Activate();
            return book;
        }
    }

    public class WorkbookClass : ExcelObject, Workbook
    {
        internal readonly SheetsClass Sheets = new SheetsClass();
        internal WorksheetClass ActiveSheet;

        internal WorkbookClass(string fullName) { FullName = fullName; }

        public string FullName { get; private set; }
        public string Name => Path.GetFileName(FullName);
        public Application Application => new ApplicationClass();
        public Sheets Worksheets => Sheets;
        public void Activate() { ApplicationClass.ActiveWorkbook = this; }

        public override void SaveAs(object Filename)
        {
            using (var writer = new StreamWriter((string)Filename))
                foreach (WorksheetClass sheet in Sheets)
                {
                    writer.WriteLine("[" + sheet.Name + "]");
                    var last = sheet.LastCell;
                    for (int r = 1; sheet.Values.Count > 0 && r <= last.Row; r++)
                        writer.WriteLine(string.Join("\t", Enumerable.Range(1, last.Col)
                            .Select(c => Convert.ToString(sheet.Get(r, c), CultureInfo.InvariantCulture))));
                }
            FullName = (string)Filename;
        }
    }

    public class SheetsClass : List<WorksheetClass>, Sheets { }

    public class WorksheetClass : Worksheet
    {
        internal readonly WorkbookClass Book;
        internal readonly Dictionary<(int Row, int Col), object> Values = new Dictionary<(int Row, int Col), object>();
        internal int ActiveRow = 1, ActiveCol = 1;

        internal WorksheetClass(WorkbookClass book, string name) { Book = book; Name = name; }

        public string Name { get; }
        public XlSheetType Type => XlSheetType.xlWorksheet;
        public Range Cells => new RangeClass(this, 1, 1, 1048576, 16384);
        public Range Range(object Cell1) => RangeClass.Parse(this, (string)Cell1);
        public void Activate() { Book.Activate(); Book.ActiveSheet = this; }
        internal Range ActiveCell => new RangeClass(this, ActiveRow, ActiveCol, 1, 1);
        internal (int Row, int Col) LastCell => Values.Count == 0 ? (1, 1) : (Values.Keys.Max(k => k.Row), Values.Keys.Max(k => k.Col));

        internal object Get(int row, int col) => Values.TryGetValue((row, col), out object value) ? value : null;

        internal void Set(int row, int col, object value)
        {
            if (value == null || value as string == "") Values.Remove((row, col));
            else Values[(row, col)] = value;
        }
    }

    /// <summary>A block of cells; the result of SpecialCells holds just the cells it found.</summary>
    public class RangeClass : Range
    {
        private readonly WorksheetClass sheet;
        private readonly int row, col, rows, cols;
        private readonly List<(int Row, int Col)> found;

        internal RangeClass(WorksheetClass sheet, int row, int col, int rows, int cols, List<(int Row, int Col)> found = null)
        {
            this.sheet = sheet; this.row = row; this.col = col; this.rows = rows; this.cols = cols; this.found = found;
        }

        internal static RangeClass Parse(WorksheetClass sheet, string reference)
        {
            Match m = Regex.Match(reference, @"^\$?([A-Za-z]+)\$?(\d+)(?::\$?([A-Za-z]+)\$?(\d+))?$");
            if (!m.Success) throw new COMException("Invalid cell reference: " + reference);
            int r1 = int.Parse(m.Groups[2].Value), c1 = ColumnNumber(m.Groups[1].Value);
            int r2 = m.Groups[4].Success ? int.Parse(m.Groups[4].Value) : r1, c2 = m.Groups[3].Success ? ColumnNumber(m.Groups[3].Value) : c1;
            return new RangeClass(sheet, Math.Min(r1, r2), Math.Min(c1, c2), Math.Abs(r2 - r1) + 1, Math.Abs(c2 - c1) + 1);
        }

        private static int ColumnNumber(string letters) => letters.ToUpperInvariant().Aggregate(0, (n, ch) => n * 26 + ch - 'A' + 1);

        private static string ColumnLetters(int n) => n == 0 ? "" : ColumnLetters((n - 1) / 26) + (char)('A' + (n - 1) % 26);

        private IEnumerable<(int Row, int Col)> All() =>
            found ?? (from r in Enumerable.Range(row, rows) from c in Enumerable.Range(col, cols) select (r, c));

        public int Row => row;
        public int Column => col;
        public Worksheet Worksheet => sheet;
        public string Address => "$" + ColumnLetters(col) + "$" + row + (rows * cols > 1 ? ":$" + ColumnLetters(col + cols - 1) + "$" + (row + rows - 1) : "");
        string Range.Address(object RowAbsolute, object ColumnAbsolute, XlReferenceStyle ReferenceStyle) => Address;

        /// <summary>One cell: its value; a block: its values as a two-dimensional array. Setting a two-dimensional
        /// array fills the block from it; any other value goes into every cell.</summary>
        public object Value
        {
            get
            {
                if (rows * cols == 1) return sheet.Get(row, col);
                var values = new object[rows, cols];
                for (int r = 0; r < rows; r++) for (int c = 0; c < cols; c++) values[r, c] = sheet.Get(row + r, col + c);
                return values;
            }
            set
            {
                if (value is Array array && array.Rank == 2)
                {
                    for (int r = 0; r < Math.Min(rows, array.GetLength(0)); r++)
                        for (int c = 0; c < Math.Min(cols, array.GetLength(1)); c++)
                            sheet.Set(row + r, col + c, array.GetValue(array.GetLowerBound(0) + r, array.GetLowerBound(1) + c));
                }
                else foreach (var cell in All().ToList()) sheet.Set(cell.Row, cell.Col, value);
            }
        }

        public object this[object RowIndex, object ColumnIndex]
        {
            get => new RangeClass(sheet, row + Convert.ToInt32(RowIndex) - 1, col + Convert.ToInt32(ColumnIndex) - 1, 1, 1);
            set => sheet.Set(row + Convert.ToInt32(RowIndex) - 1, col + Convert.ToInt32(ColumnIndex) - 1, value);
        }

        public Range Resize(object RowSize, object ColumnSize) => new RangeClass(sheet, row, col, Convert.ToInt32(RowSize), Convert.ToInt32(ColumnSize));

        public Range SpecialCells(int Type) => SpecialCells(Type, null);

        /// <summary>Type 11: the last used cell of the sheet. Type 2: the cells with values (on one cell: of the whole
        /// sheet), with Value 1 numbers, 2 texts, 4 logicals; none found is an error, as in Excel.</summary>
        public Range SpecialCells(int Type, object Value)
        {
            if (Type == (int)XlCellType.xlCellTypeLastCell)
                return new RangeClass(sheet, sheet.LastCell.Row, sheet.LastCell.Col, 1, 1);
            if (Type != (int)XlCellType.xlCellTypeConstants) throw new COMException("SpecialCells type not supported: " + Type);
            int kinds = Value == null ? 7 : Convert.ToInt32(Value);
            var area = found == null && rows * cols == 1 ? sheet.Values.Keys : All();
            var cells = area.Where(k => sheet.Get(k.Row, k.Col) is object v && (kinds & (v is string ? 2 : v is bool ? 4 : 1)) != 0)
                .OrderBy(k => k.Row).ThenBy(k => k.Col).ToList();
            if (cells.Count == 0) throw new COMException("No cells were found.");
            return new RangeClass(sheet, cells[0].Row, cells[0].Col, 1, 1, cells);
        }

        Range Range.SpecialCells(XlCellType Type, object Value) => SpecialCells((int)Type, Value);

        public void ClearContents() { foreach (var cell in All().ToList()) sheet.Set(cell.Row, cell.Col, null); }

        public void Select()
        {
            sheet.ActiveRow = row;
            sheet.ActiveCol = col;
        }
    }
}
