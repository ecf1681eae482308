// Stand-in for the ActiveX table control "AxTable": its attributes (columns), groups, records, iterators and
// derived attributes, held in memory by the control Ctrl.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;

namespace AxTable
{
    internal abstract class AttrBase : IAttributeBase
    {
        protected readonly Ctrl table;
        private string name;
        private bool selected;
        internal AttributeList Owner;
        protected AttrBase(Ctrl table, string name) { this.table = table; this.name = name; }
        public abstract AttributeBaseType BaseType { get; }
        public string Name { get => name; set { name = value; table.Changed(); } }
        public bool Selected { get => selected; set { selected = value; table.ViewChanged(); } }
    }

    internal sealed class Group : AttrBase, IAttributeGroup
    {
        private bool opened = true;
        internal Group(Ctrl table, string name) : base(table, name) { Items = new AttributeList(table); }
        internal readonly AttributeList Items;
        public override AttributeBaseType BaseType => AttributeBaseType.btAttributeGroup;
        public IAttributes Attributes => Items;
        public bool Opened { get => opened; set { opened = value; table.ViewChanged(); } }
    }

    internal sealed class Attr : AttrBase, IAttribute
    {
        private string format;
        internal readonly HashSet<string> Chosen = new HashSet<string>();
        internal Func<Record, object> Derive;
        internal string Expression;            // derived by AddExpression
        internal string SummaryOf, SummaryPer; // derived by AddSummary (count)
        private Attr of, per;
        private Dictionary<string, int> counts;
        private int countsVersion = -1;

        internal Attr(Ctrl table, string name, string format, AttributeLeafType leafType) : base(table, name)
        { this.format = format ?? ""; LeafType = leafType; ImportName = ""; }

        public override AttributeBaseType BaseType => AttributeBaseType.btAttribute;
        public AttributeLeafType LeafType { get; }
        public bool AllowDelete { get; set; } = true;
        public bool AllowRename { get; set; } = true;
        public EvalType EvalMode { get; set; }
        public string ImportName { get; set; }
        public int NrOfLines { get; set; } = 1;
        public string Format { get => format; set { format = value ?? ""; table.ViewChanged(); } }

        /// <summary>From the format mask: "tt.mm.jjjj" DATE, with a time part DATETIME, "####" INTEGER, other "#" masks DECIMAL.</summary>
        public string DataType => format.Contains("jjjj") ? (format.Contains(":") ? "DATETIME" : "DATE")
            : format == "####" ? "INTEGER" : format.Contains("#") ? "DECIMAL" : "TEXT";

        public bool HasMultipleValues => table.Records.Any(r => r[this] is string s && s.Length > 1 && s[0] == '|');

        public IAttrValueIterator GetValues() => new ValueIter(this, table.Records);
        public IAttrValueIterator GetQualifiedValues() => new ValueIter(this, table.Qualified);

        public void SelectValue(string value, bool select)
        {
            if (select) Chosen.Add(value ?? ""); else Chosen.Remove(value ?? "");
            table.ViewChanged();
        }

        /// <summary>Count of the records whose SummaryOf value is set, among those with the same SummaryPer value.</summary>
        internal object Count(Record r)
        {
            if (countsVersion != table.Version)
            {
                counts = table.Records.Where(x => x[of] != null).GroupBy(x => Ctrl.Key(x[per])).ToDictionary(g => g.Key, g => g.Count());
                countsVersion = table.Version;
            }
            return counts.TryGetValue(Ctrl.Key(r[per]), out int n) ? n : 0;
        }

        private static readonly Regex Compare = new Regex(@"^\[(.+)\]\s*=\s*\[(.+)\]$");
        private static readonly Regex Age = new Regex(@"^Today\(\)\s*-\s*\[(.+)\]$", RegexOptions.IgnoreCase);
        private static readonly Regex DateFunction = new Regex(@"^(\w+)\(\[(.+?)\](?:\s*,\s*""([^""]*)""\s*,\s*""([^""]*)"")?\)$");

        /// <summary>Compiles the expressions AltaLin writes: [A]=[B], Today() - [A], and the date parts of [A].</summary>
        internal void Define()
        {
            if (SummaryOf != null) { of = table.Find(SummaryOf); per = table.Find(SummaryPer); Derive = Count; return; }
            Match m = Compare.Match(Expression);
            if (m.Success)
            {
                Attr a = table.Find(m.Groups[1].Value), b = table.Find(m.Groups[2].Value);
                Derive = r => Ctrl.Key(r[a]) == Ctrl.Key(r[b]) ? "yes" : "no";
                return;
            }
            m = Age.Match(Expression);
            if (m.Success)
            {
                Attr a = table.Find(m.Groups[1].Value);
                Derive = r => ToDate(r[a]) is DateTime d ? (object)(DateTime.Today - d.Date).Days : null;
                return;
            }
            m = DateFunction.Match(Expression);
            if (!m.Success) throw new ArgumentException("Unknown expression: " + Expression);
            Attr source = table.Find(m.Groups[2].Value);
            Func<DateTime, object> part;
            Calendar calendar = CultureInfo.CurrentCulture.Calendar;
            DateTimeFormatInfo dtf = CultureInfo.CurrentCulture.DateTimeFormat;
            switch (m.Groups[1].Value.ToLowerInvariant())
            {
                case "dayofyear": part = d => d.DayOfYear; break;
                case "weekday":
                    var names = m.Groups[3].Success ? CultureInfo.GetCultureInfo(m.Groups[3].Value).DateTimeFormat : dtf;
                    if (m.Groups[4].Value == "Yes") part = d => names.GetDayName(d.DayOfWeek);
                    else part = d => ((int)d.DayOfWeek + 6) % 7 + 1;
                    break;
                case "calendarweek": part = d => calendar.GetWeekOfYear(d, dtf.CalendarWeekRule, dtf.FirstDayOfWeek); break;
                case "calendarweekiso": // ISO 8601: the week of the Thursday of the date's Monday-based week
                    part = d => calendar.GetWeekOfYear(d.AddDays(3 - ((int)d.DayOfWeek + 6) % 7), CalendarWeekRule.FirstFourDayWeek, DayOfWeek.Monday);
                    break;
                case "quarter": part = d => (d.Month + 2) / 3; break;
                case "day": part = d => d.Day; break;
                case "month": part = d => d.Month; break;
                case "year": part = d => d.Year; break;
                default: throw new ArgumentException("Unknown function: " + m.Groups[1].Value);
            }
            Derive = r => ToDate(r[source]) is DateTime d ? part(d) : null;
        }

        private static DateTime? ToDate(object v) =>
            v is DateTime d ? d : v is string s && DateTime.TryParse(s, out DateTime p) ? p : (DateTime?)null;
    }

    internal sealed class AttributeList : IAttributes
    {
        private readonly Ctrl table;
        internal readonly List<AttrBase> Items = new List<AttrBase>();
        internal AttributeList(Ctrl table) { this.table = table; }

        public int Count => Items.Count;

        internal T Add<T>(T a) where T : AttrBase { a.Owner = this; Items.Add(a); table.Changed(); return a; }

        public IAttributeBase AddAttribute(string name, string format) => Add(new Attr(table, name, format, AttributeLeafType.ltAttribute));

        public IAttributeBase AddAttributeGroup(string name) => Add(new Group(table, name));

        public IAttributeBase AddExpression(string expression, string name, string format)
        {
            var a = new Attr(table, name, format, AttributeLeafType.ltDerived) { Expression = expression };
            a.Define();
            if (string.IsNullOrEmpty(format)) a.Format = Regex.IsMatch(expression, @"^\[") || expression.Contains("\"Yes\"") ? "" : "####";
            return Add(a);
        }

        public IAttributeBase AddSummary(FunctionType function, IAttributeBase attribute, IAttributeBase perAttribute, string name, string format)
        {
            var a = new Attr(table, string.IsNullOrEmpty(name) ? "Count " + attribute.Name : name, string.IsNullOrEmpty(format) ? "####" : format, AttributeLeafType.ltDerived)
            { SummaryOf = attribute.Name, SummaryPer = perAttribute.Name };
            a.Define();
            return Add(a);
        }

        public IAttributeBase MoveAfter(IAttributeBase attribute, IAttributeBase after) => Move(attribute, after, 1);
        public IAttributeBase MoveBefore(IAttributeBase attribute, IAttributeBase before) => Move(attribute, before, 0);

        /// <summary>Moves an attribute next to another one, into that one's table level or group.</summary>
        private IAttributeBase Move(IAttributeBase attribute, IAttributeBase next, int offset)
        {
            var a = (AttrBase)attribute; var n = (AttrBase)next;
            a.Owner.Items.Remove(a);
            a.Owner = n.Owner;
            n.Owner.Items.Insert(n.Owner.Items.IndexOf(n) + offset, a);
            table.Changed();
            return a;
        }

        /// <summary>All attributes in table order, each group followed by its members.</summary>
        internal IEnumerable<AttrBase> Flat() => Items.SelectMany(a => a is Group g ? new[] { a }.Concat(g.Items.Flat()) : new[] { a });
    }

    internal sealed class Record : IRecord
    {
        private readonly Ctrl table;
        internal readonly Dictionary<Attr, object> Values = new Dictionary<Attr, object>();
        internal bool Qualified = true;
        internal Record(Ctrl table) { this.table = table; }

        public object this[IAttributeBase attribute]
        {
            get
            {
                var a = (Attr)attribute;
                if (a.Derive != null) return a.Derive(this);
                return Values.TryGetValue(a, out object v) ? v : null;
            }
            set
            {
                var a = (Attr)attribute;
                if (a.Derive != null) throw new InvalidOperationException("The attribute " + a.Name + " is derived.");
                if (value == null || value is DBNull) Values.Remove(a); else Values[a] = value;
                table.Changed();
            }
        }
    }

    internal class Iter<T>
    {
        protected readonly List<T> items;
        private int position;
        internal Iter(IEnumerable<T> items) { this.items = items.ToList(); }
        public int Count => items.Count;
        public bool Start() { position = 0; return items.Count > 0; }
        public T MoveNext() => position < items.Count ? items[position++] : default(T);
    }

    internal sealed class AttrIter : Iter<IAttributeBase>, IAttributeIterator
    {
        internal AttrIter(IEnumerable<IAttributeBase> items) : base(items) { }
    }

    internal sealed class RecordIter : Iter<IRecord>, IRecordIterator
    {
        private readonly Ctrl table;
        internal RecordIter(Ctrl table, IEnumerable<IRecord> items) : base(items) { this.table = table; }
        public IRecord AddNew()
        {
            var r = new Record(table);
            table.Records.Add(r);
            items.Add(r);
            r[table.Kennung()] = table.Records.Count;
            return r;
        }
    }

    /// <summary>The different set values of an attribute among some records, in order, with their frequency.</summary>
    internal sealed class ValueIter : Iter<IAttrValue>, IAttrValueIterator
    {
        internal ValueIter(Attr a, IEnumerable<Record> records)
            : base(records.Select(r => r[a]).Where(v => v != null).GroupBy(Ctrl.Key)
                .Select(g => (IAttrValue)new AttrValue(a, g.First(), g.Count())).OrderBy(v => v.Value, Ctrl.ValueOrder)) { }
    }

    internal sealed class AttrValue : IAttrValue
    {
        private readonly Attr attribute;
        internal AttrValue(Attr attribute, object value, int frequency) { this.attribute = attribute; Value = value; Frequency = frequency; }
        public object Value { get; }
        public int Frequency { get; }
        public bool Selected { get => attribute.Chosen.Contains(Ctrl.Key(Value)); set => attribute.SelectValue(Ctrl.Key(Value), value); }
    }

    internal sealed class Error : IError { internal Error(string d) { Description = d; } public string Description { get; } }
    internal sealed class KeyEvent : IIZKeyEvent { internal KeyEvent(int k, int s) { KeyCode = k; Shift = s; } public int KeyCode { get; } public int Shift { get; } }
    internal sealed class KeyPressEvent : IIZKeyPressEvent { internal KeyPressEvent(int k) { KeyAscii = k; } public int KeyAscii { get; } }
}
