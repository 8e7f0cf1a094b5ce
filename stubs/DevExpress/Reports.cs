// Replacement of DevExpress written for this project (KassenbuchII): the XtraReports object model
// (report, bands, labels, tables, bindings, summaries, calculated fields, formatting rules, parameters)
// that the report designers build. CreateDocument hands the report to the plain stand-in renderer in
// ReportsDocument.cs, which lays the bands out as text pages.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using DevExpress.Utils;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraReports
{
    public enum ScriptLanguage { CSharp, VisualBasic, JScript }
}

namespace DevExpress.XtraReports.Parameters
{
    public class Parameter : Component
    {
        public string Name { get; set; }
        public string Description { get; set; }
        public Type Type { get; set; } = typeof(string);
        public object Value { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class ParameterCollection : Collection<Parameter>
    {
        public Parameter this[string name] { get { foreach (var p in this) if (p.Name == name) return p; return null; } }
        public void AddRange(Parameter[] items) { foreach (var p in items) Add(p); }
    }
}

namespace DevExpress.XtraReports.UI
{
    public enum ReportUnit { HundredthsOfAnInch, TenthsOfAMillimeter, Pixels }
    public enum SummaryRunning { None, Group, Page, Report }
    public enum SummaryFunc { Sum, Avg, Count, Max, Min }
    public enum XRColumnSortOrder { None, Ascending, Descending }

    public class XRBinding
    {
        public XRBinding(string propertyName, object dataSource, string dataMember) : this(propertyName, dataSource, dataMember, "") { }
        public XRBinding(string propertyName, object dataSource, string dataMember, string formatString)
        {
            PropertyName = propertyName; DataSource = dataSource; DataMember = dataMember; FormatString = formatString;
        }
        public string PropertyName { get; }
        public object DataSource { get; }
        public string DataMember { get; }
        public string FormatString { get; set; }
    }

    public class XRBindingCollection : Collection<XRBinding>
    {
        public void AddRange(XRBinding[] items) { foreach (var b in items) Add(b); }
        public XRBinding this[string propertyName] { get { foreach (var b in this) if (b.PropertyName == propertyName) return b; return null; } }
    }

    public class XRSummary
    {
        public string FormatString { get; set; } = "";
        public bool IgnoreNullValues { get; set; }
        public SummaryRunning Running { get; set; }
        public SummaryFunc Func { get; set; }
    }

    public class StylePriority
    {
        public bool UseBorders { get; set; } = true;
        public bool UseFont { get; set; } = true;
        public bool UseTextAlignment { get; set; } = true;
        public bool UseBackColor { get; set; } = true;
        public bool UseBorderColor { get; set; } = true;
        public bool UseForeColor { get; set; } = true;
    }

    public class Formatting
    {
        public Font Font { get; set; }
        public Color ForeColor { get; set; } = Color.Empty;
        public Color BackColor { get; set; } = Color.Empty;
    }

    public class FormattingRule : Component
    {
        public string Name { get; set; }
        public string Condition { get; set; } = "";
        public Formatting Formatting { get; } = new Formatting();
    }

    public class FormattingRuleSheet : Collection<FormattingRule>
    {
        public void AddRange(FormattingRule[] items) { foreach (var r in items) Add(r); }
    }

    public class XRFormattingRuleCollection : Collection<FormattingRule> { }

    public class CalculatedField : Component
    {
        public string Name { get; set; }
        public string DisplayName { get; set; }
        public string Expression { get; set; } = "";
        public object DataSource { get; set; }
        public string DataMember { get; set; }
    }

    public class CalculatedFieldCollection : Collection<CalculatedField>
    {
        public void AddRange(CalculatedField[] items) { foreach (var f in items) Add(f); }
    }

    public class GroupField
    {
        public GroupField() { }
        public GroupField(string fieldName) : this(fieldName, XRColumnSortOrder.Ascending) { }
        public GroupField(string fieldName, XRColumnSortOrder sortOrder) { FieldName = fieldName; SortOrder = sortOrder; }
        public string FieldName { get; set; }
        public XRColumnSortOrder SortOrder { get; set; }
    }

    public class GroupFieldCollection : Collection<GroupField>
    {
        public void AddRange(GroupField[] items) { foreach (var f in items) Add(f); }
    }

    public class XRControlStyle
    {
        public string Name { get; set; }
        public PaddingInfo Padding { get; set; }
    }

    public class XRControlStyleSheet : Collection<XRControlStyle>
    {
        public void AddRange(XRControlStyle[] items) { foreach (var s in items) Add(s); }
    }

    public class XRControlCollection : Collection<XRControl>
    {
        readonly XRControl owner;
        public XRControlCollection(XRControl owner) { this.owner = owner; }
        public void AddRange(XRControl[] items) { foreach (var c in items) Add(c); }
        protected override void InsertItem(int index, XRControl item) { base.InsertItem(index, item); item.Parent = owner; }
    }

    /// <summary>Base of all report elements.</summary>
    public class XRControl : Component
    {
        public XRControl() { Controls = new XRControlCollection(this); }
        public string Name { get; set; }
        public virtual string Text { get; set; } = "";
        public bool Visible { get; set; } = true;
        public float Dpi { get; set; } = 100f;
        public PointFloat LocationFloat { get; set; }
        public SizeF SizeF { get; set; }
        public float WidthF { get => SizeF.Width; set => SizeF = new SizeF(value, SizeF.Height); }
        public float HeightF { get => SizeF.Height; set => SizeF = new SizeF(SizeF.Width, value); }
        public Color BackColor { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Black;
        public Color ForeColor { get; set; } = Color.Black;
        public BorderSide Borders { get; set; }
        public bool CanGrow { get; set; } = true;
        public bool KeepTogether { get; set; }
        public bool Multiline { get; set; }
        public Font Font { get; set; }
        public PaddingInfo Padding { get; set; }
        TextAlignment? textAlignment;
        /// <summary>Unset, a control aligns its text as its parent does.</summary>
        public TextAlignment TextAlignment { get => textAlignment ?? TextAlignment.TopLeft; set => textAlignment = value; }
        internal bool HasTextAlignment => textAlignment.HasValue;
        public StylePriority StylePriority { get; } = new StylePriority();
        public XRControlCollection Controls { get; }
        public XRBindingCollection DataBindings { get; } = new XRBindingCollection();
        public XRFormattingRuleCollection FormattingRules { get; } = new XRFormattingRuleCollection();
        public XRControl Parent { get; internal set; }
        public event PrintEventHandler BeforePrint;
        protected internal virtual void OnBeforePrint(PrintEventArgs e) => BeforePrint?.Invoke(this, e);
    }

    public class XRLabel : XRControl
    {
        public XRSummary Summary { get; set; } = new XRSummary();
    }

    public class XRPageInfo : XRControl
    {
        public string Format { get; set; } = "";
    }

    public class XRTableCell : XRLabel
    {
        public double Weight { get; set; } = 1;
        public string XlsxFormatString { get; set; }
    }

    public class XRTableCellCollection : Collection<XRTableCell>
    {
        public void AddRange(XRTableCell[] items) { foreach (var c in items) Add(c); }
    }

    public class XRTableRow : XRControl
    {
        public double Weight { get; set; } = 1;
        public XRTableCellCollection Cells { get; } = new XRTableCellCollection();
    }

    public class XRTableRowCollection : Collection<XRTableRow>
    {
        public void AddRange(XRTableRow[] items) { foreach (var r in items) Add(r); }
    }

    public class XRTable : XRControl, ISupportInitialize
    {
        public XRTableRowCollection Rows { get; } = new XRTableRowCollection();
        public void BeginInit() { }
        public void EndInit() { }
        public void AdjustSize() { }
    }

    public class XRSubreport : XRControl
    {
        public XtraReport ReportSource { get; set; }
    }

    public class Band : XRControl { }
    public class DetailBand : Band { public GroupFieldCollection SortFields { get; } = new GroupFieldCollection(); }
    public class TopMarginBand : Band { }
    public class BottomMarginBand : Band { }
    public class ReportHeaderBand : Band { }
    public class ReportFooterBand : Band { }
    public class PageHeaderBand : Band { }

    public class BandCollection : Collection<Band>
    {
        public void AddRange(Band[] items) { foreach (var b in items) Add(b); }
    }

    public class XtraReport : Band, ISupportInitialize
    {
        public BandCollection Bands { get; } = new BandCollection();
        public CalculatedFieldCollection CalculatedFields { get; } = new CalculatedFieldCollection();
        public FormattingRuleSheet FormattingRuleSheet { get; } = new FormattingRuleSheet();
        public XRControlStyleSheet StyleSheet { get; } = new XRControlStyleSheet();
        public Parameters.ParameterCollection Parameters { get; } = new Parameters.ParameterCollection();
        public object DataSource { get; set; }
        public string DataMember { get; set; }
        /// <summary>A criteria expression a row must meet to be printed; parameters are written [Parameters.Name].</summary>
        public string FilterString { get; set; } = "";
        public Margins Margins { get; set; } = new Margins(100, 100, 100, 100);
        public int PageHeight { get; set; } = 1100;
        public int PageWidth { get; set; } = 850;
        public PaperKind PaperKind { get; set; } = PaperKind.Letter;
        public ReportUnit ReportUnit { get; set; }
        public ScriptLanguage ScriptLanguage { get; set; }
        public string Version { get; set; }
        public PrintingSystemBase PrintingSystem { get; } = new PrintingSystemBase();
        /// <summary>The layout running for this report, while its document or subreport is made.</summary>
        internal ReportWriter Writer;
        /// <summary>The value of a field or calculated field of the row being printed.</summary>
        public object GetCurrentColumnValue(string columnName) => Writer?.Value(Writer.Row, columnName);
        /// <summary>Lays the report out into the pages of its PrintingSystem.</summary>
        public void CreateDocument() => ReportWriter.CreateDocument(this);
        public void BeginInit() { }
        public void EndInit() { }
    }
}
