// Stand-in for the interop types of the ActiveX query-builder control (Interop.ActiveQueryBuilderXControls):
// its interface, its events interface and the option types and enums that the wrapper names. Written from
// the wrapper's calls; the option objects and most enums carry no members because nothing reads them.
namespace Interop.ActiveQueryBuilderXControls
{
    /// <summary>
    /// Declares the members that ActiveQueryBuilderX implements, several to a line, and the
    /// callback interface that its sinks implement. IActiveQueryBuilderXEvents is the only
    /// interface that Advise accepts, and ActiveQueryBuilderX calls only its OnSQLChanged.
    /// aqbxLocalizer is the one option interface with a member, CurrentLanguage, which the
    /// control's private LocalizerState keeps. An enum without members has only its default value
    /// 0, which is what the control's properties of those types hold until they are set.
    /// </summary>
    public interface IActiveQueryBuilderX
    {
        string ConnectionString { get; set; } bool Connected { get; set; } string SQL { get; set; } string FormattedSQL { get; }
        bool TreeVisible { get; set; } bool ColumnsPaneVisible { get; set; } int TreePaneSplitterWidth { get; set; } int ColumnPaneSplitterHeight { get; set; }
        int BorderWidth { get; set; } TaqbxBorderStyle BorderStyle { get; set; } TaqbxBkImageDarkness BkImageDarkness { get; set; } TaqbListStyle AddObjectListStyle { get; set; }
        int SQLFormatRightMargin { get; set; } int DefaultTableWidth { get; set; } TaqbxSyntax SQLSyntax { get; set; } bool ObjectsTreeVisible { get; set; }
        bool TableNodeVisible { get; set; } bool TableNodeExpanded { get; set; } bool ViewNodeVisible { get; set; } bool ViewNodeExpanded { get; set; }
        bool ProceduresNodeVisible { get; set; } bool ProceduresNodeExpanded { get; set; } int ObjectsTreeWidth { get; set; } bool GroupObjectsBySchema { get; set; }
        int ColumnsPaneHeight { get; set; } uint BkColor { get; set; } aqbxSelectFormat SQLFormatMain { get; set; } aqbxSelectFormat SQLFormatFrom { get; set; }
        aqbxSelectFormat SQLFormatExpression { get; set; } aqbxTreeOptions TreeOptions { get; set; } string Caption { get; set; } bool Enabled { get; set; }
        bool LoginPrompt { get; set; } TaqbxLinkStyle LinksStyle { get; set; } bool QuoteAllIdentifiers { get; set; } int ColumnWidthExpression { get; set; }
        string LayoutSQL { get; set; } int ParametersCount { get; }
        stdole.IFontDisp TablesFont { get; set; } stdole.IFontDisp SelectListFont { get; set; } stdole.IFontDisp StructureTreeFont { get; set; } stdole.IFontDisp ObjectsTreeFont { get; set; }
        aqbxMetadataFilter MetadataFilter { get; } aqbxMetadataContainer MetadataContainer { get; } aqbxMetadataDatabases MetadataDatabases { get; } aqbxQueryStatistics QueryStatistics { get; }
        TaqbxIdentCaseSens IdentCaseSens { get; set; } bool WorkOffline { get; set; } TaqbxTabStyle TabStyle { get; set; } aqbxMetadataTreeOptions TreeOptionsMetadata { get; set; }
        string SyncSQL { set; } aqbxLocalizer Localizer { get; } int ConnectionTimeout { get; set; } int MaxTableHeight { get; set; }
        TaqbxObjectPrefixSkippingType ObjectPrefixSkipping { get; set; } bool UseCustomExpressionBuilder { get; set; } string FormattedServerSQL { get; }
        TaqbxOuterKeywordInLinks OuterKeywordInLinks { get; set; } bool UseAltNames { get; set; } bool TableChecksCountInCaption { get; set; } aqbxSelectListOptions SelectListOptions { get; }
        bool ParsingErrorOnUnknownObjects { get; set; } aqbxSupportedSyntaxes SupportedSyntaxes { get; } uint SubqueriesTabColor { get; set; } uint SelectListColor { get; set; }
        uint BorderColor { get; set; } uint TablesColor { get; set; } string PropertiesXML { get; set; } TaqbxSyntax UsedSQLSyntax { get; } int CommandTimeout { get; set; }
        bool AllowSleepMode { get; set; } bool SleepMode { get; } bool ParenthesizeANDGroups { get; set; } bool ParenthesizeSingleCriterion { get; set; }
        bool AddObjectModal { get; set; } bool AddObjectEnabled { get; set; } aqbxFieldsListOptions FieldsListOptions { get; } aqbxLinkOptions LinkOptions { get; }
        bool DenyIntoClause { get; set; } TaqbxOuterKeywordInLinks InnerKeywordInLinks { get; set; } TaqbxOuterKeywordInLinks AsKeywordInExpressionAlias { get; set; }
        TaqbxOuterKeywordInLinks AsKeywordInObjectAlias { get; set; } string SQLSyntaxParams { get; set; } bool LoadJoinsFromWhereClause { get; set; } string MetadataXmlFile { get; set; }
        string ActiveSubQuerySQL { get; } string ActiveUnionSubQuerySQL { get; } bool OLEDragAndDrop { get; set; } aqbxSelectFormat SQLFormatCTE { get; set; }
        TaqbxQueryPart FilterTabsByActiveQueryPart { get; set; } TaqbxQueryPart FilterSQLByActiveQueryPart { get; set; } string ActiveQueryPartSQL { get; set; }
        bool DynamicIndents { get; set; } bool DynamicRightMargin { get; set; } uint SelectListAlternateRowColor { get; set; } aqbxQueryTransformer QueryTransformer { get; }
        bool ShowLinkedObjectsButton { get; set; } bool AsyncMetadataLoading { get; set; }
        void CancelAsyncMetadataLoading(); void RefreshMetadataAsync(); string GetPropertiesXMLByXPath(string aIncludeXPath, string aExcludeXPath);
        string GetPropertiesXMLByTypes(bool aSystem, bool aVisual, bool aSQLFormat);
        void EditProperties2(string aCaption, bool aShowConnectionPage, bool aShowVisualPage, bool aShowSQLFormatPage); bool EditMetadataFilter();
        void AddObjectToQuery(string aObjectName); void SetCodePage(int aCodePage); void Clear(); aqbxParameterInterface get_Parameter(int aIndex);
        bool EditConnectionString_Parent(int aParentHandle); void EditProperties(); bool EditConnectionString(); void AboutBox();
        void Connect(); void Disconnect(); void RefreshMetadata();
    }

    /// <summary>The control's events; its sinks get these calls. Parameters as the event names suggest; ref ones are answers.</summary>
    public interface IActiveQueryBuilderXEvents
    {
        void OnActivate(); void OnClick(); void OnCreate(); void OnDblClick(); void OnDestroy(); void OnDeactivate();
        void OnKeyPress(ref short keyAscii); void OnPaint();
        void OnFilterTable(string name, ref bool accept); void OnFilterView(string name, ref bool accept); void OnFilterProcedure(string name, ref bool accept);
        void OnSQLChanged(); void OnError(string message); void OnCustomExpressionBuilder(ref string expression);
        void OnBeforeAddDatasource(string name, ref bool abort); void OnAfterAddDatasource(string name); void OnBeforeDeleteDatasource(string name, ref bool abort);
        void OnBeforeAddDatasource2(string name, ref bool abort); void OnAfterAddDatasource2(string name); void OnBeforeDeleteDatasource2(string name, ref bool abort);
        void OnObjectMetadataLoading(string name, ref bool abort); void OnObjectMetadataLoaded(string name);
        void OnSleep(); void OnWake(); void OnWakeQuery(ref bool wake); void OnCustomizeDatasourceCaption(string name, ref string caption);
        void OnActiveQueryPartSQLChanged(); void OnMetadataLoaded();
    }

    /// <summary>SQL dialects; values run 0, 1, 2 without gaps (AltaLin uses the menu index as the value).</summary>
    public enum TaqbxSyntax { xsANSISQL, xsMicrosoftAccess, xsMicrosoftAccessNew, xsMicrosoftSQLServer, xsMySQL, xsFirebird, xsSQLite }
    public enum TaqbxQueryPart { qpAll, qpActiveStatement, qpActiveSubquery }
    public enum TaqbxBorderStyle { } public enum TaqbxBkImageDarkness { } public enum TaqbListStyle { } public enum TaqbxLinkStyle { }
    public enum TaqbxIdentCaseSens { } public enum TaqbxTabStyle { } public enum TaqbxObjectPrefixSkippingType { } public enum TaqbxOuterKeywordInLinks { }

    public interface aqbxLocalizer { int CurrentLanguage { get; set; } }
    public interface aqbxSelectFormat { } public interface aqbxTreeOptions { } public interface aqbxMetadataFilter { } public interface aqbxMetadataContainer { }
    public interface aqbxMetadataDatabases { } public interface aqbxQueryStatistics { } public interface aqbxMetadataTreeOptions { } public interface aqbxSelectListOptions { }
    public interface aqbxSupportedSyntaxes { } public interface aqbxFieldsListOptions { } public interface aqbxLinkOptions { } public interface aqbxQueryTransformer { }
    public interface aqbxParameterInterface { }
}

namespace stdole
{
    /// <summary>Stands in for OLE's font interface (stdole.dll), the type of the control's font properties.</summary>
    public interface IFontDisp { }
}
