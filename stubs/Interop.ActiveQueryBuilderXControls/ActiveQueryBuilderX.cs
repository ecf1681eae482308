// Stand-in for the ActiveX query-builder control (the COM class that the wrapper AxActiveQueryBuilderX hosts): a plain
// control with an SQL text box. It keeps the values it is given, gives its SQL back as formatted, active-part and
// subquery SQL, and calls OnSQLChanged on the advised sinks whenever the SQL changes (typed or set).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Interop.ActiveQueryBuilderXControls
{
    /// <summary>
    /// Keeps the query text in the docked multiline text box: SQL, SyncSQL and ActiveQueryPartSQL
    /// all write to it, a null becomes an empty string, and LayoutSQL is a separate stored value.
    /// Advise accepts a sink only for IActiveQueryBuilderXEvents and throws ArgumentException for
    /// any other interface. The TextChanged handler calls the sinks from a copy of the list, so a
    /// sink may unadvise during its own call. ParametersCount matches quoted strings first, so
    /// markers inside quotes are not counted. For example, "where a = ? and b = :x and c = '?' and
    /// d::int &gt; 0" gives 2: the quoted ? is skipped, and the lookbehind rejects both colons of
    /// the cast. BorderStyle is an explicit interface member with its own field, separate from
    /// UserControl's BorderStyle property.
    /// </summary>
    [Guid("c4c9f1e5-2e72-4b58-ba61-6d63730fb7c8")]
    public class ActiveQueryBuilderX : UserControl, IActiveQueryBuilderX, AxHosting.IConnectionPointContainer
    {
        private readonly TextBox sqlBox = new TextBox { Multiline = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill };
        private readonly List<IActiveQueryBuilderXEvents> sinks = new List<IActiveQueryBuilderXEvents>();
        private TaqbxBorderStyle borderStyle;

        public ActiveQueryBuilderX()
        {
            Controls.Add(sqlBox);
            sqlBox.TextChanged += (sender, e) => { foreach (var sink in sinks.ToArray()) sink.OnSQLChanged(); };
        }

        public void Advise(object sink, Type eventInterface)
        {
            if (eventInterface != typeof(IActiveQueryBuilderXEvents)) throw new ArgumentException("Unknown event interface.", nameof(eventInterface));
            sinks.Add((IActiveQueryBuilderXEvents)sink);
        }

        public void Unadvise(object sink) { sinks.Remove(sink as IActiveQueryBuilderXEvents); }

        public string SQL { get { return sqlBox.Text; } set { sqlBox.Text = value ?? ""; } }
        public string SyncSQL { set { SQL = value; } }
        public string ActiveQueryPartSQL { get { return SQL; } set { SQL = value; } }
        public string FormattedSQL => SQL; public string FormattedServerSQL => SQL; public string ActiveSubQuerySQL => SQL; public string ActiveUnionSubQuerySQL => SQL;
        public TaqbxSyntax SQLSyntax { get; set; } public TaqbxSyntax UsedSQLSyntax => SQLSyntax;
        /// <summary>Parameter markers (? or :name, @name) outside quoted text.</summary>
        public int ParametersCount => Regex.Matches(SQL, @"'[^']*'|""[^""]*""|(\?|(?<![\w:@])[:@][A-Za-z_]\w*)").Cast<Match>().Count(m => m.Groups[1].Success);
        public string ConnectionString { get; set; } public bool Connected { get; set; }
        public void Connect() { Connected = true; }
        public void Disconnect() { Connected = false; }
        public void Clear() { SQL = ""; }
        public aqbxLocalizer Localizer { get; } = new LocalizerState();
        private class LocalizerState : aqbxLocalizer { public int CurrentLanguage { get; set; } }
        TaqbxBorderStyle IActiveQueryBuilderX.BorderStyle { get { return borderStyle; } set { borderStyle = value; } }

        public void AboutBox() { MessageBox.Show(this, "Query builder stand-in: an SQL text box.", "About"); }

        public void EditProperties()
        {
            using (var form = new Form { Text = "Properties", Width = 400, Height = 500 })
            {
                form.Controls.Add(new PropertyGrid { Dock = DockStyle.Fill, SelectedObject = this });
                form.ShowDialog(this);
            }
        }

        public string Caption { get; set; } public string LayoutSQL { get; set; } public string PropertiesXML { get; set; } public string SQLSyntaxParams { get; set; } public string MetadataXmlFile { get; set; }
        public bool TreeVisible { get; set; } public bool ColumnsPaneVisible { get; set; } public bool ObjectsTreeVisible { get; set; } public bool TableNodeVisible { get; set; }
        public bool TableNodeExpanded { get; set; } public bool ViewNodeVisible { get; set; } public bool ViewNodeExpanded { get; set; } public bool ProceduresNodeVisible { get; set; }
        public bool ProceduresNodeExpanded { get; set; } public bool GroupObjectsBySchema { get; set; } public bool LoginPrompt { get; set; } public bool QuoteAllIdentifiers { get; set; }
        public bool WorkOffline { get; set; } public bool UseCustomExpressionBuilder { get; set; } public bool UseAltNames { get; set; } public bool TableChecksCountInCaption { get; set; }
        public bool ParsingErrorOnUnknownObjects { get; set; } public bool AllowSleepMode { get; set; } public bool SleepMode { get; } public bool ParenthesizeANDGroups { get; set; }
        public bool ParenthesizeSingleCriterion { get; set; } public bool AddObjectModal { get; set; } public bool AddObjectEnabled { get; set; } public bool DenyIntoClause { get; set; }
        public bool LoadJoinsFromWhereClause { get; set; } public bool OLEDragAndDrop { get; set; } public bool DynamicIndents { get; set; } public bool DynamicRightMargin { get; set; }
        public bool ShowLinkedObjectsButton { get; set; } public bool AsyncMetadataLoading { get; set; }
        public int TreePaneSplitterWidth { get; set; } public int ColumnPaneSplitterHeight { get; set; } public int BorderWidth { get; set; } public int SQLFormatRightMargin { get; set; }
        public int DefaultTableWidth { get; set; } public int ObjectsTreeWidth { get; set; } public int ColumnsPaneHeight { get; set; } public int ColumnWidthExpression { get; set; }
        public int ConnectionTimeout { get; set; } public int MaxTableHeight { get; set; } public int CommandTimeout { get; set; }
        public uint BkColor { get; set; } public uint SubqueriesTabColor { get; set; } public uint SelectListColor { get; set; } public uint BorderColor { get; set; }
        public uint TablesColor { get; set; } public uint SelectListAlternateRowColor { get; set; }
        public stdole.IFontDisp TablesFont { get; set; } public stdole.IFontDisp SelectListFont { get; set; } public stdole.IFontDisp StructureTreeFont { get; set; } public stdole.IFontDisp ObjectsTreeFont { get; set; }
        public TaqbxBkImageDarkness BkImageDarkness { get; set; } public TaqbListStyle AddObjectListStyle { get; set; } public TaqbxLinkStyle LinksStyle { get; set; }
        public TaqbxIdentCaseSens IdentCaseSens { get; set; } public TaqbxTabStyle TabStyle { get; set; } public TaqbxObjectPrefixSkippingType ObjectPrefixSkipping { get; set; }
        public TaqbxOuterKeywordInLinks OuterKeywordInLinks { get; set; } public TaqbxOuterKeywordInLinks InnerKeywordInLinks { get; set; }
        public TaqbxOuterKeywordInLinks AsKeywordInExpressionAlias { get; set; } public TaqbxOuterKeywordInLinks AsKeywordInObjectAlias { get; set; }
        public TaqbxQueryPart FilterTabsByActiveQueryPart { get; set; } public TaqbxQueryPart FilterSQLByActiveQueryPart { get; set; }
        public aqbxSelectFormat SQLFormatMain { get; set; } public aqbxSelectFormat SQLFormatFrom { get; set; } public aqbxSelectFormat SQLFormatExpression { get; set; } public aqbxSelectFormat SQLFormatCTE { get; set; }
        public aqbxTreeOptions TreeOptions { get; set; } public aqbxMetadataTreeOptions TreeOptionsMetadata { get; set; } public aqbxMetadataFilter MetadataFilter { get; }
        public aqbxMetadataContainer MetadataContainer { get; } public aqbxMetadataDatabases MetadataDatabases { get; } public aqbxQueryStatistics QueryStatistics { get; }
        public aqbxSelectListOptions SelectListOptions { get; } public aqbxSupportedSyntaxes SupportedSyntaxes { get; } public aqbxFieldsListOptions FieldsListOptions { get; }
        public aqbxLinkOptions LinkOptions { get; } public aqbxQueryTransformer QueryTransformer { get; }

        // Metadata, property XML and the connection dialog are not part of this stand-in.
        public void CancelAsyncMetadataLoading() { throw new NotImplementedException(); }
        public void RefreshMetadataAsync() { throw new NotImplementedException(); }
        public void RefreshMetadata() { throw new NotImplementedException(); }
        public string GetPropertiesXMLByXPath(string aIncludeXPath, string aExcludeXPath) { throw new NotImplementedException(); }
        public string GetPropertiesXMLByTypes(bool aSystem, bool aVisual, bool aSQLFormat) { throw new NotImplementedException(); }
        public void EditProperties2(string aCaption, bool aShowConnectionPage, bool aShowVisualPage, bool aShowSQLFormatPage) { throw new NotImplementedException(); }
        public bool EditMetadataFilter() { throw new NotImplementedException(); }
        public void AddObjectToQuery(string aObjectName) { throw new NotImplementedException(); }
        public void SetCodePage(int aCodePage) { throw new NotImplementedException(); }
        public aqbxParameterInterface get_Parameter(int aIndex) { throw new NotImplementedException(); }
        public bool EditConnectionString_Parent(int aParentHandle) { throw new NotImplementedException(); }
        public bool EditConnectionString() { throw new NotImplementedException(); }
    }
}
