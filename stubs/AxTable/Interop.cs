// Stand-in for the interop types of the ActiveX table control's type library "AxTable" (the interfaces and
// enums AltaLin and the generated wrapper AxAxTable.AxCtrl use). The control itself is Ctrl (Ctrl.cs).
using System.Runtime.CompilerServices;

namespace AxTable
{
    public enum AttributeBaseType
    {
        btAttribute = 0,
        btAttributeGroup = 1
    }

    /// <summary>Normal: a column filled with values; link: made by a link; cone and derived: computed.</summary>
    public enum AttributeLeafType
    {
        ltAttribute = 0,
        attrLink = 1,
        IZAttributeLeaftypeCone = 2,
        ltDerived = 3
    }

    public enum TableAnimationSpeed { tasLightning }
    public enum EvalType { edtOnFileOpen }
    public enum FunctionType { ftCount }
    /// <summary>After / before first: order of a bar in its row; up / down: the bar row above or below the table.</summary>
    public enum ToolbarDirection { barMoveAfter, barMoveBeforeFirst, DirectionUp, DirectionDown }

    /// <summary>The control's own interface; Table is the table it shows.</summary>
    public interface ICtrl { ITable Table { get; } }

    public interface ITable
    {
        bool AllowChangeFormat { get; set; }
        bool AllowCreateDiagram { get; set; }
        bool AllowCreateQueries { get; set; }
        bool AllowDefineColorCoding { get; set; }
        bool AllowDefineCube { get; set; }
        bool AllowDeleteAttributes { get; set; }
        bool AllowDetermineColumnWidth { get; set; }
        bool AllowEditValues { get; set; }
        bool AllowInsertAttributes { get; set; }
        bool AllowInsertDerivedAttributes { get; set; }
        bool AllowInsertLink { get; set; }
        bool AllowInsertObjects { get; set; }
        bool AllowMoveAttributes { get; set; }
        bool AllowProgressDialog { get; set; }
        bool AllowRedefineDerivedAttributes { get; set; }
        bool UseLocalOptions { get; set; }
        bool ShowAnalysisBar { get; set; }
        bool ShowEditBar { get; set; }
        bool ShowQueryBar { get; set; }
        bool ShowStatusBar { get; set; }
        bool ShowSymbolTexts { get; set; }
        TableAnimationSpeed AnimationSpeed { get; set; }
        IAttributes Attributes { get; }
        bool Modified { get; }
        void BackgroundColor(int red, int green, int blue);
        void EvenColor(int red, int green, int blue);
        void OddColor(int red, int green, int blue);
        void OverviewColor(int red, int green, int blue);
        void Clear();
        void DeleteAllRecords();
        void DeleteAttribute(IAttributeBase attribute, bool withDependents, bool noQuestion);
        void DisableAllowCreateDiagram();
        IAttributeIterator GetAllAttributes();
        IRecordIterator GetAllRecords();
        IRecordIterator GetQualifiedRecords();
        IRecordIterator GetSelectedRecords();
        IAttributeBase GetAttributeAtIndex(int index);
        IAttribute GetAttributeAtName(string name, int occurrence);
        void Load(string path, bool b1, bool b2, bool b3, bool b4, string s, bool b5);
        void SaveAs(string path, string s1, string s2, bool b, string s3);
        void MoveAnalysisBar(ToolbarDirection direction);
        void MoveNavigationBar(ToolbarDirection direction);
        void MoveQueryBar(ToolbarDirection direction);
        void Overview();
        void PageSetup();
        void PrintPreview();
        void PrintTable();
        void Refresh();
        void SetLanguage(int lcid, string resourceFile);
        void ShowAll();
        void ShowStatusMessage(string message);
        void ZoomIn();
    }

    public interface IAttributes
    {
        int Count { get; }
        IAttributeBase AddAttribute(string name, string format);
        IAttributeBase AddAttributeGroup(string name);
        IAttributeBase AddExpression(string expression, string name, string format);
        IAttributeBase AddSummary(FunctionType function, IAttributeBase attribute, IAttributeBase perAttribute, string name, string format);
        IAttributeBase MoveAfter(IAttributeBase attribute, IAttributeBase after);
        IAttributeBase MoveBefore(IAttributeBase attribute, IAttributeBase before);
    }

    public interface IAttributeBase
    {
        AttributeBaseType BaseType { get; }
        string Name { get; set; }
        bool Selected { get; set; }
    }

    public interface IAttribute : IAttributeBase
    {
        bool AllowDelete { get; set; }
        bool AllowRename { get; set; }
        string DataType { get; }
        EvalType EvalMode { get; set; }
        string Format { get; set; }
        bool HasMultipleValues { get; }
        string ImportName { get; set; }
        AttributeLeafType LeafType { get; }
        int NrOfLines { get; set; }
        IAttrValueIterator GetValues();
        IAttrValueIterator GetQualifiedValues();
        void SelectValue(string value, bool select);
    }

    public interface IAttributeGroup : IAttributeBase
    {
        IAttributes Attributes { get; }
        bool Opened { get; set; }
    }

    public interface IRecord
    {
        [IndexerName("Value")]
        object this[IAttributeBase attribute] { get; set; }
    }

    public interface IRecordIterator { int Count { get; } bool Start(); IRecord MoveNext(); IRecord AddNew(); }
    public interface IAttributeIterator { int Count { get; } bool Start(); IAttributeBase MoveNext(); }
    public interface IAttrValueIterator { int Count { get; } bool Start(); IAttrValue MoveNext(); }
    public interface IAttrValue { object Value { get; } bool Selected { get; set; } int Frequency { get; } }

    public interface IError { string Description { get; } }
    public interface IIZKeyEvent { int KeyCode { get; } int Shift { get; } }
    public interface IIZKeyPressEvent { int KeyAscii { get; } }

    public interface _ITableEvents
    {
        void CommandExecuted(string eventType, string commandClass, string commandName, IAttributeBase pAttribute);
        void ReportMessage(IError pError);
        void KeyDown(IIZKeyEvent pKeyEvent);
        void KeyPress(IIZKeyPressEvent pKeyPressEvent);
        void KeyUp(IIZKeyEvent pKeyEvent);
        void ExecuteCommand(string eventType, string commandClass, string commandName, IAttributeBase pAttribute, ref bool pbCanceled);
    }
}
