// Stand-in for the ActiveX table control (coclass Ctrl of the type library "AxTable"), hosted by the generated
// wrapper AxAxTable.AxCtrl through the AxHost stand-in, which finds it by its Guid (the wrapper's CLSID).
// It holds attributes and records in memory and shows them in a grid with query, analysis and navigation bars
// and a status line; values can be selected, zoomed into and printed; tables are saved in an XML file of its own.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Xml.Linq;

namespace AxTable
{
    [Guid(Clsid)]
    public class Ctrl : UserControl, ICtrl, ITable, AxHosting.IConnectionPointContainer
    {
        public const string Clsid = "4b94b623-1eac-4444-b40e-84ea48e22f78";
        internal readonly List<Record> Records = new List<Record>();
        internal int Version;
        private readonly AttributeList attributes;
        private readonly List<_ITableEvents> sinks = new List<_ITableEvents>();
        private readonly DataGridView grid = new DataGridView();
        private readonly FlowLayoutPanel upper = new FlowLayoutPanel(), lower = new FlowLayoutPanel();
        private readonly ToolStrip queryBar, analysisBar, navigationBar;
        private readonly StatusStrip statusBar = new StatusStrip();
        private readonly ToolStripStatusLabel message = new ToolStripStatusLabel { Spring = true, TextAlign = ContentAlignment.MiddleLeft }, counts = new ToolStripStatusLabel();
        private readonly PrintDocument printDocument = new PrintDocument();
        private readonly int rowHeight;
        private List<Record> view = new List<Record>();
        private List<Attr> chosen = new List<Attr>();
        private bool overview, refreshPending, showAnalysisBar = true, showQueryBar = true, showStatusBar = true;
        private Color overviewColor = SystemColors.Window;
        private CultureInfo culture = CultureInfo.CurrentCulture;
        private Font bold;
        private int printRow;
        private static readonly StringFormat unclipped = new StringFormat(StringFormatFlags.NoWrap | StringFormatFlags.NoClip);

        public Ctrl()
        {
            attributes = new AttributeList(this);
            grid.Dock = DockStyle.Fill;
            grid.VirtualMode = grid.ReadOnly = true;
            grid.AllowUserToAddRows = grid.AllowUserToDeleteRows = grid.RowHeadersVisible = grid.EnableHeadersVisualStyles = false;
            rowHeight = grid.RowTemplate.Height;
            grid.RowTemplate.MinimumHeight = 2;
            grid.CellValueNeeded += (s, e) => { if (grid.Columns[e.ColumnIndex].Tag is Attr a && e.RowIndex < view.Count) e.Value = Display(view[e.RowIndex][a], a.Format); };
            grid.CellFormatting += CellFormatting;
            grid.CellClick += CellClick;
            grid.ColumnHeaderMouseClick += HeaderClick;
            grid.KeyDown += (s, e) => Raise(k => k.KeyDown(new KeyEvent(e.KeyValue, (int)e.Modifiers >> 16)));
            grid.KeyUp += (s, e) => Raise(k => k.KeyUp(new KeyEvent(e.KeyValue, (int)e.Modifiers >> 16)));
            grid.KeyPress += (s, e) => Raise(k => k.KeyPress(new KeyPressEvent(e.KeyChar)));
            queryBar = Bar("Query", ("Zoom in", "ZoomIn", ZoomIn), ("Show all", "ShowAll", ShowAll));
            analysisBar = Bar("Analysis", ("Overview", "Overview", Overview), ("Table view", "TableView", TableView));
            navigationBar = Bar("Navigation", ("Print", "PrintTable", PrintTable), ("Print preview", "PrintPreview", PrintPreview), ("Page setup", "PageSetup", PageSetup));
            upper.Controls.AddRange(new Control[] { queryBar, analysisBar, navigationBar });
            foreach (var row in new[] { upper, lower }) { row.AutoSize = true; row.AutoSizeMode = AutoSizeMode.GrowAndShrink; }
            upper.Dock = DockStyle.Top;
            lower.Dock = DockStyle.Bottom;
            statusBar.Items.AddRange(new ToolStripItem[] { message, counts });
            Controls.AddRange(new Control[] { grid, upper, lower, statusBar });
            printDocument.BeginPrint += (s, e) => printRow = 0;
            printDocument.PrintPage += PrintPage;
        }

        public ITable Table => this;

        #region Events
        public void Advise(object sink, Type eventInterface)
        {
            if (eventInterface != typeof(_ITableEvents) || !(sink is _ITableEvents events)) throw new ArgumentException("The control raises only _ITableEvents.");
            sinks.Add(events);
        }

        public void Unadvise(object sink) => sinks.Remove(sink as _ITableEvents);

        private void Raise(Action<_ITableEvents> call) { foreach (var sink in sinks.ToArray()) call(sink); }

        /// <summary>A command the user runs: the host may cancel it in ExecuteCommand; CommandExecuted follows it, ReportMessage its failure.</summary>
        private void RunCommand(string commandClass, string commandName, IAttributeBase attribute, Action run)
        {
            bool canceled = false;
            foreach (var sink in sinks.ToArray()) sink.ExecuteCommand("Command", commandClass, commandName, attribute, ref canceled);
            if (canceled) return;
            try { run(); }
            catch (Exception ex) { Raise(s => s.ReportMessage(new Error(ex.Message))); return; }
            Raise(s => s.CommandExecuted("Command", commandClass, commandName, attribute));
        }

        private ToolStrip Bar(string commandClass, params (string text, string name, Action run)[] buttons)
        {
            var bar = new ToolStrip { Name = commandClass, GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.None, AutoSize = true };
            foreach (var b in buttons) bar.Items.Add(new ToolStripButton(b.text, null, (s, e) => RunCommand(commandClass, b.name, null, b.run)) { Name = b.name });
            return bar;
        }

        private void CellClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= view.Count || !(grid.Columns[e.ColumnIndex].Tag is Attr a) || view[e.RowIndex][a] == null) return;
            string key = Key(view[e.RowIndex][a]);
            RunCommand("Query", "SelectValue", a, () => a.SelectValue(key, !a.Chosen.Contains(key)));
        }

        private void HeaderClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            var a = (AttrBase)grid.Columns[e.ColumnIndex].Tag;
            if (a is Group g) RunCommand("Navigation", "OpenGroup", g, () => g.Opened = true);
            else RunCommand("Query", "SelectAttribute", a, () => a.Selected = !a.Selected);
        }
        #endregion

        #region Options
        public bool AllowChangeFormat { get; set; }
        public bool AllowCreateDiagram { get; set; }
        public bool AllowCreateQueries { get; set; }
        public bool AllowDefineColorCoding { get; set; }
        public bool AllowDefineCube { get; set; }
        public bool AllowDeleteAttributes { get; set; }
        public bool AllowDetermineColumnWidth { get; set; }
        public bool AllowEditValues { get; set; }
        public bool AllowInsertAttributes { get; set; }
        public bool AllowInsertDerivedAttributes { get; set; }
        public bool AllowInsertLink { get; set; }
        public bool AllowInsertObjects { get; set; }
        public bool AllowMoveAttributes { get; set; }
        public bool AllowProgressDialog { get; set; }
        public bool AllowRedefineDerivedAttributes { get; set; }
        public bool UseLocalOptions { get; set; }
        public bool ShowEditBar { get; set; }
        public bool ShowSymbolTexts { get; set; }
        public TableAnimationSpeed AnimationSpeed { get; set; }
        public bool ShowAnalysisBar { get => showAnalysisBar; set => analysisBar.Visible = showAnalysisBar = value; }
        public bool ShowQueryBar { get => showQueryBar; set => queryBar.Visible = showQueryBar = value; }
        public bool ShowStatusBar { get => showStatusBar; set => statusBar.Visible = showStatusBar = value; }
        public void DisableAllowCreateDiagram() => AllowCreateDiagram = false;

        public void BackgroundColor(int red, int green, int blue) => grid.BackgroundColor = Color.FromArgb(red, green, blue);
        public void EvenColor(int red, int green, int blue) => grid.RowsDefaultCellStyle.BackColor = Color.FromArgb(red, green, blue);
        public void OddColor(int red, int green, int blue) => grid.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(red, green, blue);
        public void OverviewColor(int red, int green, int blue) { overviewColor = Color.FromArgb(red, green, blue); ViewChanged(); }

        /// <summary>The language of the shown values (dates, numbers); the resource file of the texts is not read.</summary>
        public void SetLanguage(int lcid, string resourceFile) { if (lcid > 0) culture = CultureInfo.GetCultureInfo(lcid); ViewChanged(); }

        public void MoveAnalysisBar(ToolbarDirection direction) => MoveBar(analysisBar, direction);
        public void MoveNavigationBar(ToolbarDirection direction) => MoveBar(navigationBar, direction);
        public void MoveQueryBar(ToolbarDirection direction) => MoveBar(queryBar, direction);

        private void MoveBar(ToolStrip bar, ToolbarDirection direction)
        {
            if (direction == ToolbarDirection.DirectionUp) upper.Controls.Add(bar);
            else if (direction == ToolbarDirection.DirectionDown) lower.Controls.Add(bar);
            else bar.Parent.Controls.SetChildIndex(bar, direction == ToolbarDirection.barMoveBeforeFirst ? 0 : Math.Min(bar.Parent.Controls.GetChildIndex(bar) + 1, bar.Parent.Controls.Count - 1));
        }

        public void ShowStatusMessage(string message) => this.message.Text = message;
        #endregion

        #region Data
        public IAttributes Attributes => attributes;
        public bool Modified { get; private set; }
        internal IEnumerable<Record> Qualified => Records.Where(r => r.Qualified);
        private IEnumerable<Attr> AllAttributes => attributes.Flat().OfType<Attr>();

        internal void Changed() { Version++; Modified = true; ViewChanged(); }

        /// <summary>The control's own ID attribute "Kennung" (INTEGER), added with the first record; AddNew numbers the records in it.</summary>
        internal Attr Kennung() => AllAttributes.FirstOrDefault(a => a.ImportName == "Kennung")
            ?? attributes.Add(new Attr(this, "Kennung", "####", AttributeLeafType.ltAttribute) { ImportName = "Kennung" });

        internal Attr Find(string name) => GetAttributeAtName(name, 1) as Attr ?? throw new ArgumentException("Unknown attribute [" + name + "]");

        /// <summary>The text a value is compared and selected by (a date without time as its short date).</summary>
        internal static string Key(object value) => value is DateTime d && d.TimeOfDay == TimeSpan.Zero ? d.ToShortDateString() : Convert.ToString(value);

        internal static readonly IComparer<object> ValueOrder = Comparer<object>.Create((x, y) =>
            x is IComparable c && x.GetType() == y.GetType() ? c.CompareTo(y) : string.Compare(Key(x), Key(y), StringComparison.CurrentCulture));

        /// <summary>A record is selected when its values are selected in every attribute that has selected values.</summary>
        private static bool IsSelected(List<Attr> chosen, Record r) => chosen.Count > 0 && chosen.All(a => a.Chosen.Contains(Key(r[a])));
        private List<Attr> Chosen() => AllAttributes.Where(a => a.Chosen.Count > 0).ToList();

        public IAttributeIterator GetAllAttributes() => new AttrIter(attributes.Flat());
        public IAttributeBase GetAttributeAtIndex(int index) => attributes.Flat().ElementAt(index);
        public IAttribute GetAttributeAtName(string name, int occurrence) =>
            AllAttributes.Where(a => string.Equals(a.Name, name, StringComparison.OrdinalIgnoreCase)).Skip(Math.Max(occurrence, 1) - 1).FirstOrDefault();
        public IRecordIterator GetAllRecords() => new RecordIter(this, Records);
        public IRecordIterator GetQualifiedRecords() => new RecordIter(this, Qualified);
        public IRecordIterator GetSelectedRecords() { var c = Chosen(); return new RecordIter(this, Qualified.Where(r => IsSelected(c, r))); }

        public void Clear() { attributes.Items.Clear(); Records.Clear(); Changed(); Modified = false; }
        public void DeleteAllRecords() { Records.Clear(); Changed(); }

        public void DeleteAttribute(IAttributeBase attribute, bool withDependents, bool noQuestion)
        {
            var a = (AttrBase)attribute;
            var gone = a is Group g ? g.Items.Flat().Concat(new[] { a }) : new[] { a };
            a.Owner.Items.Remove(a);
            foreach (var r in Records) foreach (var x in gone.OfType<Attr>()) r.Values.Remove(x);
            Changed();
        }

        public void ZoomIn()
        {
            var c = Chosen();
            if (c.Count == 0) return;
            foreach (var r in Records) r.Qualified = r.Qualified && IsSelected(c, r);
            foreach (var a in c) a.Chosen.Clear();
            ViewChanged();
        }

        public void ShowAll()
        {
            foreach (var r in Records) r.Qualified = true;
            foreach (var a in AllAttributes) a.Chosen.Clear();
            ViewChanged();
        }

        public void SaveAs(string path, string s1, string s2, bool b, string s3)
        {
            var index = AllAttributes.Select((a, i) => (a, i)).ToDictionary(x => x.a, x => x.i);
            XElement Element(AttrBase x) => x is Group g
                ? new XElement("Group", new XAttribute("name", g.Name), new XAttribute("opened", g.Opened), new XAttribute("selected", g.Selected), g.Items.Items.Select(Element))
                : x is Attr a ? new XElement("Attribute", new XAttribute("name", a.Name), new XAttribute("format", a.Format), new XAttribute("importName", a.ImportName),
                    new XAttribute("leafType", (int)a.LeafType), new XAttribute("allowDelete", a.AllowDelete), new XAttribute("allowRename", a.AllowRename),
                    new XAttribute("nrOfLines", a.NrOfLines), new XAttribute("selected", a.Selected), a.Expression == null ? null : new XAttribute("expression", a.Expression),
                    a.SummaryOf == null ? null : new XAttribute("countOf", a.SummaryOf), a.SummaryPer == null ? null : new XAttribute("per", a.SummaryPer)) : null;
            new XElement("AxTable", attributes.Items.Select(Element), Records.Select(r => new XElement("Record", new XAttribute("qualified", r.Qualified),
                r.Values.Select(v => new XElement("V", new XAttribute("a", index[v.Key]), v.Value is IConvertible ? new XAttribute("type", v.Value.GetType().FullName) : null,
                    Convert.ToString(v.Value, CultureInfo.InvariantCulture)))))).Save(path);
            Modified = false;
        }

        void ITable.Load(string path, bool b1, bool b2, bool b3, bool b4, string s, bool b5)
        {
            XElement root = XElement.Load(path);
            Clear();
            var flat = new List<Attr>();
            void Read(XElement parent, AttributeList into)
            {
                foreach (XElement e in parent.Elements())
                {
                    AttrBase x;
                    if (e.Name == "Group") { var g = into.Add(new Group(this, (string)e.Attribute("name"))); g.Opened = (bool)e.Attribute("opened"); Read(e, g.Items); x = g; }
                    else if (e.Name == "Attribute")
                    {
                        var a = into.Add(new Attr(this, (string)e.Attribute("name"), (string)e.Attribute("format"), (AttributeLeafType)(int)e.Attribute("leafType"))
                        {
                            ImportName = (string)e.Attribute("importName"), AllowDelete = (bool)e.Attribute("allowDelete"), AllowRename = (bool)e.Attribute("allowRename"),
                            NrOfLines = (int)e.Attribute("nrOfLines"), Expression = (string)e.Attribute("expression"), SummaryOf = (string)e.Attribute("countOf"), SummaryPer = (string)e.Attribute("per")
                        });
                        flat.Add(a); x = a;
                    }
                    else continue;
                    x.Selected = (bool)e.Attribute("selected");
                }
            }
            Read(root, attributes);
            foreach (var a in flat) if (a.Expression != null || a.SummaryOf != null) a.Define();
            foreach (XElement e in root.Elements("Record"))
            {
                var r = new Record(this) { Qualified = (bool)e.Attribute("qualified") };
                foreach (XElement v in e.Elements("V"))
                    r.Values[flat[(int)v.Attribute("a")]] = v.Attribute("type") == null ? v.Value : Convert.ChangeType(v.Value, Type.GetType((string)v.Attribute("type")), CultureInfo.InvariantCulture);
                Records.Add(r);
            }
            Changed();
            Modified = false;
        }
        #endregion

        #region View
        internal void ViewChanged()
        {
            if (refreshPending || !IsHandleCreated) return;
            refreshPending = true;
            BeginInvoke((Action)RefreshView);
        }

        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); RefreshView(); }

        public override void Refresh() { RefreshView(); base.Refresh(); }

        public void Overview() { overview = true; RefreshView(); }
        private void TableView() { overview = false; RefreshView(); }

        private static IEnumerable<AttrBase> Shown(AttrBase a) => a is Group g && g.Opened ? g.Items.Items.SelectMany(Shown) : new[] { a };

        private void RefreshView()
        {
            refreshPending = false;
            view = Qualified.ToList();
            chosen = Chosen();
            var shown = attributes.Items.SelectMany(Shown).ToList();
            if (!shown.SequenceEqual(grid.Columns.Cast<DataGridViewColumn>().Select(c => (AttrBase)c.Tag)))
            {
                grid.Columns.Clear();
                foreach (var a in shown) grid.Columns.Add(new DataGridViewTextBoxColumn { Tag = a, SortMode = DataGridViewColumnSortMode.NotSortable });
            }
            foreach (DataGridViewColumn c in grid.Columns)
            {
                var a = (AttrBase)c.Tag;
                c.HeaderText = a is Group ? a.Name + " [+]" : a.Name;
                c.HeaderCell.Style.BackColor = a.Selected ? SystemColors.Highlight : Color.Empty;
                c.HeaderCell.Style.ForeColor = a.Selected ? SystemColors.HighlightText : Color.Empty;
            }
            int height = overview && view.Count > 0 ? Math.Max(2, Math.Min(rowHeight, (grid.ClientSize.Height - grid.ColumnHeadersHeight) / view.Count)) : rowHeight;
            int rows = grid.Columns.Count == 0 ? 0 : view.Count;
            if (grid.RowCount != rows || grid.RowTemplate.Height != height)
            {
                grid.RowTemplate.Height = height;
                grid.RowCount = 0;
                grid.RowCount = rows;
            }
            grid.Invalidate();
            counts.Text = string.Format("{0} of {1} records", view.Count, Records.Count);
        }

        private void CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (!(grid.Columns[e.ColumnIndex].Tag is Attr a) || e.RowIndex >= view.Count) return;
            Record r = view[e.RowIndex];
            if (overview) e.CellStyle.BackColor = overviewColor;
            if (a.Chosen.Contains(Key(r[a]))) { e.CellStyle.BackColor = SystemColors.Highlight; e.CellStyle.ForeColor = SystemColors.HighlightText; }
            else if (IsSelected(chosen, r)) e.CellStyle.Font = Bold;
            e.CellStyle.SelectionBackColor = e.CellStyle.BackColor; // the grid's current cell is no selection of the table
            e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor;
        }

        private Font Bold => bold ?? (bold = new Font(grid.Font, FontStyle.Bold));

        /// <summary>A value shown by its attribute's format mask ("tt.mm.jjjj ss:mm:ss", "####", "#.###,00").</summary>
        private string Display(object value, string format)
        {
            if (value is DateTime d && format.Contains("jjjj"))
            {
                string[] parts = format.Split(' ');
                string pattern = parts[0].Replace("tt", "dd").Replace("mm", "MM").Replace("jjjj", "yyyy") + (parts.Length > 1 ? " " + Regex.Replace(parts[1], "^ss", "HH") : "");
                return d.ToString(pattern, culture);
            }
            if (value is IFormattable f && !(value is DateTime) && format.Contains("#")) return f.ToString(format == "####" ? "0" : "#,##0.00", culture);
            return Convert.ToString(value, culture);
        }
        #endregion

        #region Printing
        public void PageSetup() { using (var d = new PageSetupDialog { Document = printDocument }) d.ShowDialog(this); }
        // Mono's preview keeps a controller with a status dialog that it finds on the document (left there by printing),
        // and would print with it; and it leaves its own there: each sets the controller it needs.
        public void PrintPreview() { printDocument.PrintController = new PreviewPrintController(); using (var d = new PrintPreviewDialog { Document = printDocument }) d.ShowDialog(this); }
        public void PrintTable() { printDocument.PrintController = new StandardPrintController(); using (var d = new PrintDialog { Document = printDocument, UseEXDialog = true }) if (d.ShowDialog(this) == DialogResult.OK) printDocument.Print(); }

        /// <summary>Prints the shown columns of the qualified records, a header line on every page.</summary>
        private void PrintPage(object sender, PrintPageEventArgs e)
        {
            var columns = grid.Columns.Cast<DataGridViewColumn>().Select(c => c.Tag).OfType<Attr>().ToList();
            Rectangle m = e.MarginBounds;
            float height = grid.Font.GetHeight(e.Graphics) + 4, y = m.Top, width = columns.Count == 0 ? 0 : (float)m.Width / columns.Count;
            void Line(Func<Attr, string> text, Font font)
            {
                // libgdiplus measures printer text at the printer's resolution and drops (or clips away) a line that
                // then seems not to fit its cell, so cells are neither clipped nor wrapped.
                for (int i = 0; i < columns.Count; i++) e.Graphics.DrawString(text(columns[i]), font, Brushes.Black, new RectangleF(m.Left + i * width, y, width - 2, height), unclipped);
                y += height;
            }
            Line(a => a.Name, Bold);
            while (printRow < view.Count && y + height <= m.Bottom) { Record r = view[printRow++]; Line(a => Display(r[a], a.Format), grid.Font); }
            e.HasMorePages = printRow < view.Count;
        }
        #endregion
    }
}
