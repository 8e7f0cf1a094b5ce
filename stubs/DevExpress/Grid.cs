// Replacement of DevExpress written for this project (KassenbuchII): GridControl, its columns,
// summaries and format conditions, and the data and editing core the grid and layout views share.
// A view shows the rows of its GridControl's DataSource (a DataTable or a list of objects) through
// its columns; a field the source lacks is unbound (computed from UnboundExpression or kept per row).
// Row handles are positions in the shown (filtered, sorted) rows; negative handles are the special
// rows: the auto filter row and the new row that AddNewRow makes, which is shown last and joins the
// source when the focus leaves it or the next new row is added; RowCount counts it while it is edited,
// and GetRowCellValue reads it also at the position after the source rows (a cell it has no value for
// yet as null), where a loop over 0..RowCount-1 meets it. An in-place editor is made from the column's repository item; its
// value is checked by ValidatingEditor and posted to the row, which raises CellValueChanged.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid
{
    /// <summary>
    /// GridControl hosts one view at a time. The view rebuilds its filtered and sorted row list
    /// from the source on each refresh. It keeps unbound values and cell errors in dictionaries
    /// keyed by row object, and clears both when the data source changes. Focus moves, new rows and
    /// in-place editing all go through ColumnView, which posts or closes the active editor before
    /// the focus moves. GridView adds the drawing control, the find panel and expression-based
    /// styling.
    /// </summary>
    public enum FormatConditionEnum { None, Equal, NotEqual, Between, NotBetween, Less, Greater, GreaterOrEqual, LessOrEqual, Expression }
    public enum ColumnFilterMode { Value, DisplayText }

    public class GridSummaryItem
    {
        public SummaryItemType SummaryType { get; set; } = SummaryItemType.None;
        public string FieldName { get; set; } = "";
        public string DisplayFormat { get; set; } = "";
        public object Tag { get; set; }
        public void SetSummary(SummaryItemType summaryType, string displayFormat)
        {
            SummaryType = summaryType; DisplayFormat = displayFormat;
        }
    }

    public class GridColumnSummaryItem : GridSummaryItem
    {
        public GridColumnSummaryItem() { }
        public GridColumnSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat, object tag)
        {
            SummaryType = summaryType; FieldName = fieldName; DisplayFormat = displayFormat; Tag = tag;
        }
    }

    /// <summary>The footer items of a column; a change repaints the footer.</summary>
    public class GridColumnSummaryItemCollection : Collection<GridSummaryItem>
    {
        internal GridColumn Column;
        public void AddRange(GridSummaryItem[] items) { foreach (var i in items) Add(i); }
        protected override void InsertItem(int index, GridSummaryItem item) { base.InsertItem(index, item); Changed(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed(); }
        protected override void ClearItems() { base.ClearItems(); Changed(); }
        void Changed() => Column?.View?.OnDataChanged();
    }

    public class StyleFormatCondition
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public bool ApplyToRow { get; set; }
        public FormatConditionEnum Condition { get; set; }
        public string Expression { get; set; } = "";
        public GridColumn Column { get; set; }
    }

    public class StyleFormatConditionCollection : Collection<StyleFormatCondition>
    {
        public void AddRange(StyleFormatCondition[] items) { foreach (var i in items) Add(i); }
    }

    public class ViewRepositoryCollection : Collection<BaseView>
    {
        public void AddRange(BaseView[] views) { foreach (var v in views) Add(v); }
    }

    /// <summary>
    /// The control that shows its MainView over DataSource. Switching MainView takes the old view's
    /// control out and binds the new view. Other controls added to it (a report viewer) lie on top.
    /// </summary>
    public class GridControl : Control, ISupportInitialize
    {
        internal const int InvalidRowHandle = int.MinValue;
        internal const int NewItemRowHandle = int.MinValue + 1;
        internal const int AutoFilterRowHandle = int.MinValue + 2;

        BaseView mainView;
        object dataSource;

        public GridControl() { BackColor = SystemColors.Window; }

        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; mainView?.SetDataSource(value); }
        }

        public BaseView MainView
        {
            get => mainView;
            set
            {
                if (mainView == value) return;
                if (mainView != null)
                {
                    mainView.CloseEditorForSwitch();
                    if (mainView.ViewControlCreated && mainView.ViewControl.Parent == this) Controls.Remove(mainView.ViewControl);
                    mainView.SetDataSource(null);
                }
                mainView = value;
                if (value == null) return;
                value.GridControl = this;
                var c = value.ViewControl;
                c.Dock = DockStyle.Fill;
                Controls.Add(c);
                c.SendToBack();
                value.SetDataSource(dataSource);
            }
        }

        public BaseView FocusedView => mainView;
        public ViewRepositoryCollection ViewCollection { get; } = new ViewRepositoryCollection();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public object MenuManager { get; set; }
        public ToolTipController ToolTipController { get; set; }

        /// <summary>Raised for a key the grid is about to process (navigation keys also while an editor is open).</summary>
        public event KeyEventHandler ProcessGridKey;
        protected void OnProcessGridKey(KeyEventArgs e) => ProcessGridKey?.Invoke(this, e);
        internal void RaiseProcessGridKey(KeyEventArgs e) => OnProcessGridKey(e);

        /// <summary>A list's drop-down shows its rows here and keeps the focus in its editor.</summary>
        internal bool IsPopupGrid { get; set; }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (mainView == null || e.Control != mainView.ViewControl) e.Control.BringToFront();
        }

        /// <summary>
        /// Both methods are empty in this stub, so each property takes effect as soon as it is set.
        /// DevExpress instead holds updates from BeginInit until EndInit.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        bool allowEdit = true, readOnly;
        internal event EventHandler Changed;
        public bool AllowEdit { get => allowEdit; set { allowEdit = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public bool ReadOnly { get => readOnly; set { readOnly = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public bool AllowFocus { get; set; } = true;
        public bool AllowShowHide { get; set; } = true;
    }

    /// <summary>
    /// A column shows the field FieldName. Visible and VisibleIndex go together: a column is shown
    /// when Visible, at the place its VisibleIndex gives among the shown columns.
    /// </summary>
    public class GridColumn
    {
        string caption = "", fieldName = "", unboundExpression = "";
        bool visible;
        int visibleIndex = -1, width = 75, sortIndex = -1;
        ColumnSortOrder sortOrder;
        RepositoryItem columnEdit;

        public GridColumn()
        {
            Summary.Column = this;
            OptionsColumn.Changed += (s, e) => Changed();
        }

        public string Name { get; set; }
        public string Caption { get => caption; set { caption = value ?? ""; Changed(); } }
        public string FieldName { get => fieldName; set { fieldName = value ?? ""; Changed(); } }
        public RepositoryItem ColumnEdit { get => columnEdit; set { columnEdit = value; Changed(); } }
        public ColumnFilterMode FilterMode { get; set; }
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public int SortIndex { get => sortIndex; set { sortIndex = value; View?.RefreshData(); } }
        public ColumnSortOrder SortOrder { get => sortOrder; set { sortOrder = value; View?.RefreshData(); } }
        public GridColumnSummaryItemCollection Summary { get; } = new GridColumnSummaryItemCollection();
        public string UnboundExpression
        {
            get => unboundExpression;
            set { unboundExpression = value ?? ""; View?.ClearUnboundValues(fieldName); Changed(); }
        }
        public UnboundColumnType UnboundType { get; set; }

        public bool Visible
        {
            get => visible;
            set
            {
                visible = value;
                if (!value) visibleIndex = -1;
                else if (visibleIndex < 0) visibleIndex = View == null ? 0 : View.Columns.Cast<GridColumn>().Max(c => c.visibleIndex) + 1;
                Changed();
            }
        }

        public int VisibleIndex
        {
            get => visibleIndex;
            set { visibleIndex = value < 0 ? -1 : value; visible = value >= 0; Changed(); }
        }

        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public int MaxWidth { get; set; }
        public int MinWidth { get; set; }
        public int Width { get => width; set { width = Math.Max(value, 10); Changed(); } }
        public Views.Base.ShowButtonModeEnum ShowButtonMode { get; set; }
        public ColumnView View { get; internal set; }

        void Changed() => View?.OnLayoutChanged();
    }

    public class LayoutViewColumn : GridColumn
    {
        public Views.Layout.LayoutViewField LayoutViewField { get; set; }
    }

    /// <summary>The columns of a view; the string indexer finds a column by FieldName.</summary>
    public class GridColumnCollection : IEnumerable
    {
        readonly List<GridColumn> columns = new List<GridColumn>();
        readonly ColumnView view;
        internal GridColumnCollection(ColumnView view) { this.view = view; }
        public int Count => columns.Count;
        public GridColumn this[int index] => columns[index];
        public GridColumn this[string fieldName] => columns.Find(c => c.FieldName == fieldName);
        public GridColumn Add(GridColumn column) { column.View = view; columns.Add(column); view.OnLayoutChanged(); return column; }
        public GridColumn AddField(string fieldName) => Add(new GridColumn { FieldName = fieldName, Caption = fieldName, Visible = true, VisibleIndex = columns.Count });
        public void AddRange(GridColumn[] items) { foreach (var c in items) Add(c); }
        public IEnumerator GetEnumerator() => columns.GetEnumerator();
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ScrollVisibility { Never, Always, Auto }
    public enum ShowButtonModeEnum { Default, ShowAlways, ShowForFocusedRow, ShowForFocusedCell, ShowOnlyInEditor }

    public class BaseViewInfo { }

    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class FocusedColumnChangedEventArgs : EventArgs
    {
        public FocusedColumnChangedEventArgs(GridColumn prevFocusedColumn, GridColumn focusedColumn) { PrevFocusedColumn = prevFocusedColumn; FocusedColumn = focusedColumn; }
        public GridColumn PrevFocusedColumn { get; }
        public GridColumn FocusedColumn { get; }
    }
    public delegate void FocusedColumnChangedEventHandler(object sender, FocusedColumnChangedEventArgs e);

    public class ColumnViewOptionsBehavior
    {
        bool editable = true;
        internal event EventHandler Changed;
        public bool Editable { get => editable; set { editable = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public bool AutoPopulateColumns { get; set; } = true;
        public EditorShowMode EditorShowMode { get; set; }
        public ScrollVisibility ScrollVisibility { get; set; }
    }

    public class ColumnViewOptionsCustomization
    {
        public bool AllowSort { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
    }

    public class BaseView : Component, ISupportInitialize
    {
        Control viewControl;
        public string Name { get; set; }
        public GridControl GridControl { get; set; }
        public virtual void LayoutChanged() { }
        public virtual bool ValidateEditor() => true;
        public virtual void SaveLayoutToXml(string xmlFile) { }
        public virtual void RestoreLayoutFromXml(string xmlFile) { }
        public virtual BaseViewInfo GetViewInfo() => new BaseViewInfo();
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The control that draws this view inside its GridControl.</summary>
        internal Control ViewControl => viewControl == null || viewControl.IsDisposed ? (viewControl = CreateViewControl()) : viewControl;
        internal bool ViewControlCreated => viewControl != null && !viewControl.IsDisposed;
        internal virtual Control CreateViewControl() => new Control();
        internal virtual void SetDataSource(object dataSource) { }
        internal virtual void CloseEditorForSwitch() { }
    }

    /// <summary>The rows, columns, focus and in-place editing shared by the grid and the layout view.</summary>
    public class ColumnView : BaseView
    {
        object dataSource;
        DataTable boundTable;
        List<object> rows = new List<object>();
        object newRow;
        readonly Dictionary<object, Dictionary<string, object>> unboundValues = new Dictionary<object, Dictionary<string, object>>();
        readonly Dictionary<object, Dictionary<GridColumn, string>> cellErrors = new Dictionary<object, Dictionary<GridColumn, string>>();
        internal readonly Dictionary<GridColumn, string> FilterValues = new Dictionary<GridColumn, string>();
        internal string FindText = "";
        int focusedRowHandle = GridControl.InvalidRowHandle;
        GridColumn focusedColumn;
        object editorStartValue;

        public ColumnView()
        {
            Columns = new GridColumnCollection(this);
            OptionsBehavior.Changed += (s, e) => OnLayoutChanged();
        }

        public GridColumnCollection Columns { get; }
        public ColumnViewOptionsBehavior OptionsBehavior { get; } = new ColumnViewOptionsBehavior();
        public ColumnViewOptionsCustomization OptionsCustomization { get; } = new ColumnViewOptionsCustomization();
        public BaseEdit ActiveEditor { get; protected set; }

        /// <summary>The handle of the row the in-place editor edits.</summary>
        internal int EditingRowHandle { get; set; }
        internal GridColumn EditingColumn { get; set; }

        public GridColumn FocusedColumn
        {
            get => focusedColumn;
            set
            {
                if (value == focusedColumn || value == null) return;
                if (ActiveEditor != null && !CloseEditor(false)) return;
                var prev = focusedColumn;
                focusedColumn = value;
                FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(prev, value));
                OnFocusChanged();
            }
        }

        public int FocusedRowHandle
        {
            get => focusedRowHandle;
            set
            {
                if (value == focusedRowHandle) return;
                if (ActiveEditor != null && !CloseEditor(false)) return;
                if (focusedRowHandle == GridControl.NewItemRowHandle) CommitNewRow();
                if (value != GridControl.AutoFilterRowHandle && !(value == GridControl.NewItemRowHandle && newRow != null) && (value < 0 || value >= rows.Count))
                    value = rows.Count == 0 ? GridControl.InvalidRowHandle : Math.Max(0, Math.Min(value, rows.Count - 1));
                if (value != focusedRowHandle) SetFocusedRow(value);
            }
        }

        /// <summary>Focuses a row (or none, with InvalidRowHandle) without closing an editor.</summary>
        internal void SetFocusedRow(int handle)
        {
            int prev = focusedRowHandle;
            focusedRowHandle = handle;
            if (focusedColumn == null && handle != GridControl.InvalidRowHandle) focusedColumn = FocusableColumns().FirstOrDefault();
            FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, handle));
            OnFocusChanged();
        }

        public int RowCount => DisplayCount;
        public bool IsLastRow => newRow != null ? focusedRowHandle == GridControl.NewItemRowHandle : rows.Count > 0 && focusedRowHandle == rows.Count - 1;

        /// <summary>The shown rows in order: the source rows, then the new row.</summary>
        internal int DisplayCount => rows.Count + (newRow != null ? 1 : 0);
        internal int HandleAt(int position) => position < rows.Count ? position : GridControl.NewItemRowHandle;
        internal int PositionOf(int handle) => handle == GridControl.NewItemRowHandle ? (newRow != null ? rows.Count : -1) : handle;

        /// <summary>Adds the new row to the source; it keeps the focus under its new handle.</summary>
        void CommitNewRow()
        {
            if (newRow == null) return;
            var row = newRow;
            newRow = null;
            if (boundTable != null) boundTable.Rows.Add((DataRow)row);
            else ((IList)dataSource).Add(row);
            rows.Add(row);
            if (focusedRowHandle == GridControl.NewItemRowHandle) focusedRowHandle = rows.Count - 1;
            if (EditingRowHandle == GridControl.NewItemRowHandle) EditingRowHandle = rows.Count - 1;
            OnDataChanged();
        }

        public event CellValueChangedEventHandler CellValueChanged;
        public event EventHandler ColumnFilterChanged;
        public event CustomSummaryEventHandler CustomSummaryCalculate;
        public event FocusedColumnChangedEventHandler FocusedColumnChanged;
        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event CancelEventHandler ShowingEditor;
        public event EventHandler ShownEditor;
        public event BaseContainerValidateEditorEventHandler ValidatingEditor;

        internal void RaiseColumnFilterChanged() => ColumnFilterChanged?.Invoke(this, EventArgs.Empty);

        // ---- data ----------------------------------------------------------------------------

        internal override void SetDataSource(object source)
        {
            CloseEditorForSwitch();
            if (boundTable != null) { boundTable.ColumnChanged -= TableChanged; boundTable.RowChanged -= TableRowChanged; }
            dataSource = source;
            boundTable = source as DataTable ?? (source as DataView)?.Table;
            if (boundTable != null) { boundTable.ColumnChanged += TableChanged; boundTable.RowChanged += TableRowChanged; }
            unboundValues.Clear();
            cellErrors.Clear();
            newRow = null;
            if (Columns.Count == 0 && OptionsBehavior.AutoPopulateColumns) PopulateColumns();
            BuildRows();
            int prev = focusedRowHandle;
            focusedRowHandle = GridControl.InvalidRowHandle;
            if (rows.Count > 0 || prev != GridControl.InvalidRowHandle)
                SetFocusedRow(rows.Count > 0 ? 0 : GridControl.InvalidRowHandle);
            OnLayoutChanged();
        }

        internal object DataSource => dataSource;

        void TableChanged(object sender, DataColumnChangeEventArgs e) => OnDataChanged();
        void TableRowChanged(object sender, DataRowChangeEventArgs e) => OnDataChanged();

        void PopulateColumns()
        {
            foreach (var name in SourceFieldNames()) Columns.AddField(name);
        }

        IEnumerable<string> SourceFieldNames()
        {
            if (boundTable != null) return boundTable.Columns.Cast<DataColumn>().Select(c => c.ColumnName);
            var t = ItemType();
            return t == null ? Enumerable.Empty<string>() : t.GetProperties().Select(p => p.Name);
        }

        Type ItemType()
        {
            var t = dataSource?.GetType();
            while (t != null && !(t.IsGenericType && t.GetGenericTypeDefinition() == typeof(List<>))) t = t.BaseType;
            return t?.GetGenericArguments()[0];
        }

        IEnumerable<object> SourceRows()
        {
            if (dataSource is DataView dv) return dv.Cast<DataRowView>().Select(r => (object)r.Row);
            if (boundTable != null) return boundTable.Rows.Cast<DataRow>().Where(r => r.RowState != DataRowState.Deleted && r.RowState != DataRowState.Detached).Cast<object>();
            if (dataSource is IEnumerable list) return list.Cast<object>();
            return Enumerable.Empty<object>();
        }

        /// <summary>Reads the source again and applies the column filters, the find text and the sort.</summary>
        internal void BuildRows()
        {
            IEnumerable<object> q = SourceRows().Where(PassesFilter);
            var sorted = Columns.Cast<GridColumn>().Where(c => c.SortIndex >= 0 && c.SortOrder != ColumnSortOrder.None).OrderBy(c => c.SortIndex).ToList();
            IOrderedEnumerable<object> o = null;
            foreach (var c in sorted)
            {
                var col = c;
                Func<object, object> key = r => GetRowValue(r, col.FieldName);
                if (o == null) o = col.SortOrder == ColumnSortOrder.Ascending ? q.OrderBy(key, ValueComparer.Instance) : q.OrderByDescending(key, ValueComparer.Instance);
                else o = col.SortOrder == ColumnSortOrder.Ascending ? o.ThenBy(key, ValueComparer.Instance) : o.ThenByDescending(key, ValueComparer.Instance);
            }
            rows = (o ?? q).ToList();
            OnDataChanged();
        }

        bool PassesFilter(object row)
        {
            foreach (var f in FilterValues)
            {
                if (string.IsNullOrEmpty(f.Value)) continue;
                string text = GetDisplayText(row, f.Key);
                bool startsWith = f.Key.FilterMode == ColumnFilterMode.DisplayText || GetRowValue(row, f.Key.FieldName) is string;
                if (startsWith ? !text.StartsWith(f.Value, StringComparison.CurrentCultureIgnoreCase)
                               : !string.Equals(text.Trim(), f.Value.Trim(), StringComparison.CurrentCultureIgnoreCase)) return false;
            }
            if (string.IsNullOrEmpty(FindText)) return true;
            return VisibleColumns.Any(c => GetDisplayText(row, c).IndexOf(FindText, StringComparison.CurrentCultureIgnoreCase) >= 0);
        }

        sealed class ValueComparer : IComparer<object>
        {
            public static readonly ValueComparer Instance = new ValueComparer();
            public int Compare(object a, object b)
            {
                bool na = a == null || a is DBNull, nb = b == null || b is DBNull;
                if (na || nb) return na == nb ? 0 : na ? -1 : 1;
                if (a is string sa && b is string sb) return string.Compare(sa, sb, StringComparison.CurrentCulture);
                if (a.GetType() != b.GetType() && a is IConvertible && b is IConvertible && !(a is DateTime))
                    return Convert.ToDouble(a, CultureInfo.InvariantCulture).CompareTo(Convert.ToDouble(b, CultureInfo.InvariantCulture));
                return a is IComparable c ? c.CompareTo(b) : 0;
            }
        }

        internal object RowAt(int handle) => handle == GridControl.NewItemRowHandle ? newRow : handle >= 0 && handle < rows.Count ? rows[handle] : null;
        internal int HandleOf(object row) => rows.IndexOf(row);

        /// <summary>The value of a field of a row: from the table or the object, else unbound.</summary>
        internal object GetRowValue(object row, string field)
        {
            if (row == null || string.IsNullOrEmpty(field)) return null;
            if (row is DataRow dr && dr.Table.Columns.Contains(field)) return dr.RowState == DataRowState.Deleted ? null : dr[field];
            var p = row is DataRow ? null : FindProperty(row.GetType(), field);
            if (p != null) return p.GetValue(row, null);
            if (unboundValues.TryGetValue(row, out var values) && values.TryGetValue(field, out var v)) return v;
            var col = Columns[field];
            if (col == null || string.IsNullOrEmpty(col.UnboundExpression)) return null;
            object result = GridExpression.Evaluate(col.UnboundExpression, f => GetRowValue(row, f));
            if (result == null) return null;
            switch (col.UnboundType)
            {
                case UnboundColumnType.Decimal: return Convert.ToDecimal(result, CultureInfo.InvariantCulture);
                case UnboundColumnType.Integer: return Convert.ToInt32(result, CultureInfo.InvariantCulture);
                case UnboundColumnType.String: return Convert.ToString(result, CultureInfo.CurrentCulture);
                case UnboundColumnType.Boolean: return GridExpression.IsTrue(result);
                default: return result;
            }
        }

        static PropertyInfo FindProperty(Type t, string name) =>
            t.GetProperty(name, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.IgnoreCase);

        /// <summary>Writes a value to a field of a row, converting typed text to the field's type.</summary>
        internal void SetRowValue(object row, string field, object value)
        {
            if (row is DataRow dr && dr.Table.Columns.Contains(field))
            {
                dr[field] = ConvertTo(value, dr.Table.Columns[field].DataType);
                return;
            }
            var p = row is DataRow ? null : FindProperty(row.GetType(), field);
            if (p != null && p.CanWrite) { p.SetValue(row, ConvertTo(value, p.PropertyType) is DBNull ? null : ConvertTo(value, p.PropertyType), null); return; }
            if (!unboundValues.TryGetValue(row, out var values)) unboundValues[row] = values = new Dictionary<string, object>();
            values[field] = value;
            OnDataChanged();
        }

        internal void ClearUnboundValues(string field)
        {
            foreach (var v in unboundValues.Values) v.Remove(field);
            OnDataChanged();
        }

        static object ConvertTo(object value, Type type)
        {
            if (value == null || value is DBNull) return DBNull.Value;
            if (type.IsInstanceOfType(value)) return value;
            var target = Nullable.GetUnderlyingType(type) ?? type;
            if (value is string s)
            {
                if (s.Trim().Length == 0) return target == typeof(string) ? (object)s : DBNull.Value;
                if (target == typeof(double) || target == typeof(decimal) || target == typeof(float))
                    return Convert.ChangeType(decimal.Parse(s, NumberStyles.Number, CultureInfo.CurrentCulture), target, CultureInfo.CurrentCulture);
                if (target == typeof(DateTime)) return DateTime.Parse(s, CultureInfo.CurrentCulture);
                if (target == typeof(int) || target == typeof(long) || target == typeof(short))
                    return Convert.ChangeType(long.Parse(s, NumberStyles.Integer, CultureInfo.CurrentCulture), target, CultureInfo.CurrentCulture);
            }
            return target == typeof(object) ? value : Convert.ChangeType(value, target, CultureInfo.CurrentCulture);
        }

        /// <summary>The text a cell shows: the column's format, else its editor's, else the value's own.</summary>
        internal string GetDisplayText(object row, GridColumn col) => FormatValue(col, GetRowValue(row, col.FieldName));

        internal static string FormatValue(GridColumn col, object value)
        {
            if (col.DisplayFormat.FormatType != FormatType.None && !string.IsNullOrEmpty(col.DisplayFormat.FormatString))
                return col.DisplayFormat.GetDisplayText(value);
            var edit = col.ColumnEdit;
            if (edit is RepositoryItemTextEdit te && te.Mask.UseMaskAsDisplayFormat && !string.IsNullOrEmpty(te.Mask.EditMask) && value is IFormattable f)
                return f.ToString(te.Mask.EditMask, CultureInfo.CurrentCulture);
            if (edit != null) return edit.GetDisplayText(value);
            if (value == null || value is DBNull) return "";
            if (value is DateTime d) return d.ToShortDateString();
            if (value is bool b) return b ? "✔" : "";
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }

        // ---- columns and focus ------------------------------------------------------------------

        internal List<GridColumn> VisibleColumns =>
            Columns.Cast<GridColumn>().Where(c => c.Visible && c.VisibleIndex >= 0).OrderBy(c => c.VisibleIndex).ToList();

        internal IEnumerable<GridColumn> FocusableColumns() => VisibleColumns.Where(c => c.OptionsColumn.AllowFocus);

        /// <summary>Sets row and column together, as a click or a key does; False if an editor would not close.</summary>
        internal bool FocusCell(int handle, GridColumn col)
        {
            if (ActiveEditor != null && !CloseEditor(true)) return false;
            if (handle != focusedRowHandle) SetFocusedRowChecked(handle);
            if (col != null) FocusedColumn = col;
            return true;
        }

        void SetFocusedRowChecked(int handle)
        {
            if (handle == GridControl.AutoFilterRowHandle) { if (focusedRowHandle != handle) SetFocusedRow(handle); }
            else FocusedRowHandle = handle;
        }

        internal virtual void OnFocusChanged() { }
        internal virtual void OnLayoutChanged() { }

        /// <summary>Marks the footer to be computed again and repaints.</summary>
        internal virtual void OnDataChanged() { }

        // ---- rows ------------------------------------------------------------------------------

        public virtual void AddNewRow()
        {
            if (ActiveEditor != null && !CloseEditor(false)) return;
            CommitNewRow();
            if (boundTable != null) newRow = boundTable.NewRow();
            else if (dataSource is IList && ItemType() != null) newRow = Activator.CreateInstance(ItemType());
            else return;
            SetFocusedRow(GridControl.NewItemRowHandle);
            OnDataChanged();
        }

        public virtual void ApplyFindFilter(string filter)
        {
            FindText = filter ?? "";
            BuildRows();
            FixFocus();
        }

        public virtual void ClearColumnsFilter()
        {
            if (FilterValues.Count == 0) return;
            FilterValues.Clear();
            BuildRows();
            FixFocus();
            RaiseColumnFilterChanged();
        }

        public virtual DataRow GetDataRow(int rowHandle) => RowAt(rowHandle) as DataRow;
        public DataRow GetFocusedDataRow() => GetDataRow(FocusedRowHandle);
        public virtual object GetRow(int rowHandle) => RowAt(rowHandle);
        public object GetFocusedRow() => GetRow(FocusedRowHandle);
        public object GetFocusedRowCellValue(string fieldName) => GetRowCellValue(FocusedRowHandle, fieldName);
        public object GetFocusedRowCellValue(GridColumn column) => GetRowCellValue(FocusedRowHandle, column);

        public virtual object GetRowCellValue(int rowHandle, string fieldName)
        {
            if (rowHandle == GridControl.AutoFilterRowHandle)
            {
                var c = Columns[fieldName];
                return c != null && FilterValues.TryGetValue(c, out var f) ? f : null;
            }
            if (rowHandle == rows.Count && newRow != null)
            {
                var value = GetRowValue(newRow, fieldName);
                return value is DBNull ? null : value;
            }
            var row = RowAt(rowHandle);
            return row == null ? null : GetRowValue(row, fieldName);
        }
        public object GetRowCellValue(int rowHandle, GridColumn column) => column == null ? null : GetRowCellValue(rowHandle, column.FieldName);

        /// <summary>Single selection: the focused data row is the selected one.</summary>
        public virtual int[] GetSelectedRows() => RowAt(focusedRowHandle) != null ? new[] { focusedRowHandle } : new int[0];

        public virtual void RefreshData()
        {
            BuildRows();
            FixFocus();
        }

        /// <summary>Moves the focus onto a shown row when its row is gone.</summary>
        void FixFocus()
        {
            if (RowAt(focusedRowHandle) != null || focusedRowHandle == GridControl.AutoFilterRowHandle) return;
            int h = rows.Count == 0 ? GridControl.InvalidRowHandle : Math.Max(0, Math.Min(focusedRowHandle, rows.Count - 1));
            if (h != focusedRowHandle) SetFocusedRow(h);
        }

        public override void LayoutChanged() { OnLayoutChanged(); RefreshData(); }

        /// <summary>Sets the error shown at the focused row's cell of the column; an empty text clears it.</summary>
        public virtual void SetColumnError(GridColumn column, string errorText) => SetCellError(RowAt(focusedRowHandle), column, errorText);

        internal void SetCellError(object row, GridColumn column, string errorText)
        {
            if (row == null || column == null) return;
            if (!cellErrors.TryGetValue(row, out var errors)) cellErrors[row] = errors = new Dictionary<GridColumn, string>();
            if (string.IsNullOrEmpty(errorText)) errors.Remove(column); else errors[column] = errorText;
            OnDataChanged();
        }

        internal string GetCellError(object row, GridColumn column) =>
            row != null && cellErrors.TryGetValue(row, out var e) && e.TryGetValue(column, out var t) ? t : null;

        public void SetFocusedRowCellValue(string fieldName, object value) => SetRowCellValue(FocusedRowHandle, fieldName, value);

        /// <summary>Writes the cell and raises CellValueChanged; an open editor of that cell shows the new value.</summary>
        public virtual void SetRowCellValue(int rowHandle, string fieldName, object value)
        {
            var row = RowAt(rowHandle);
            if (row == null) return;
            SetRowValue(row, fieldName, value);
            var col = Columns[fieldName];
            if (ActiveEditor != null && EditingRowHandle == rowHandle && EditingColumn == col)
            {
                ActiveEditor.SetEditValueSilently(GetRowValue(row, fieldName));
                ActiveEditor.IsModified = false;
                editorStartValue = ActiveEditor.EditValue;
            }
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, col, GetRowValue(row, fieldName)));
            OnDataChanged();
        }

        // ---- in-place editing -------------------------------------------------------------------

        /// <summary>True when the cell takes an editor: the view and the column allow editing.</summary>
        internal bool CanEdit(int handle, GridColumn col)
        {
            if (col == null || !col.OptionsColumn.AllowFocus) return false;
            if (handle == GridControl.AutoFilterRowHandle) return true;
            return RowAt(handle) != null && OptionsBehavior.Editable && col.OptionsColumn.AllowEdit && !col.OptionsColumn.ReadOnly
                   && (string.IsNullOrEmpty(col.UnboundExpression) || this is Layout.LayoutView);
        }

        /// <summary>The repository item that edits a cell: the column's, else one for the value's type.</summary>
        internal RepositoryItem EditItemFor(int handle, GridColumn col)
        {
            if (handle == GridControl.AutoFilterRowHandle) return filterItem;
            if (col.ColumnEdit != null) return col.ColumnEdit;
            var t = boundTable != null && boundTable.Columns.Contains(col.FieldName) ? boundTable.Columns[col.FieldName].DataType : GetRowCellValue(handle, col.FieldName)?.GetType();
            if (t == typeof(DateTime)) return dateItem;
            if (t == typeof(bool)) return checkItem;
            return textItem;
        }
        readonly RepositoryItem filterItem = new RepositoryItemTextEdit(), textItem = new RepositoryItemTextEdit(),
                                dateItem = new RepositoryItemDateEdit(), checkItem = new RepositoryItemCheckEdit();

        /// <summary>Raises ShowingEditor; if not cancelled makes the editor for the cell and shows its value.</summary>
        internal BaseEdit OpenEditor(int handle, GridColumn col)
        {
            if (!CanEdit(handle, col)) return null;
            var ce = new CancelEventArgs();
            ShowingEditor?.Invoke(this, ce);
            if (ce.Cancel) return null;
            var editor = EditItemFor(handle, col).CreateEditor();
            editor.SetEditValueSilently(GetRowCellValue(handle, col.FieldName));
            AttachEditor(editor, handle, col);
            return editor;
        }

        /// <summary>Makes an editor showing the cell's value the active editor of that cell.</summary>
        internal void AttachEditor(BaseEdit editor, int handle, GridColumn col)
        {
            editor.IsModified = false;
            editorStartValue = editor.EditValue;
            EditingRowHandle = handle;
            EditingColumn = col;
            ActiveEditor = editor;
        }

        internal void RaiseShownEditor() => ShownEditor?.Invoke(this, EventArgs.Empty);

        /// <summary>
        /// Checks the editor's value with ValidatingEditor and writes it to the row. An invalid value
        /// marks the cell with the error text; with ask the user is told and may drop the value.
        /// </summary>
        internal bool PostEditorCore(bool ask)
        {
            var editor = ActiveEditor;
            if (editor == null) return true;
            editor.DoValidate();
            if (!editor.IsModified || Equals(editor.EditValue, editorStartValue)) { editor.IsModified = false; return true; }
            object value = editor.EditValue is string s && s.Length == 0 ? string.Empty : editor.EditValue;
            var e = new BaseContainerValidateEditorEventArgs(value);
            ValidatingEditor?.Invoke(this, e);
            var row = RowAt(EditingRowHandle);
            if (e.Valid && row != null && EditingColumn != null)
            {
                try { SetRowValue(row, EditingColumn.FieldName, e.Value); }
                catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException || ex is ArgumentException)
                { e.Valid = false; e.ErrorText = "Ungültiger Wert"; }
            }
            if (!e.Valid)
            {
                SetCellError(row, EditingColumn, string.IsNullOrEmpty(e.ErrorText) ? "Ungültiger Wert" : e.ErrorText);
                if (ask && MessageBox.Show(GetCellError(row, EditingColumn) + Environment.NewLine + Environment.NewLine + "Möchten Sie den Wert korrigieren?",
                                           "Fehler", MessageBoxButtons.YesNo, MessageBoxIcon.Error) == DialogResult.No)
                {
                    SetCellError(row, EditingColumn, null);
                    HideEditor();
                    return true;
                }
                editor.Focus();
                return false;
            }
            editor.IsModified = false;
            editorStartValue = editor.EditValue;
            if (EditingRowHandle == GridControl.AutoFilterRowHandle)
            {
                FilterValues[EditingColumn] = Convert.ToString(e.Value, CultureInfo.CurrentCulture);
                var keep = ActiveEditor;
                BuildRows();
                RaiseColumnFilterChanged();
                return keep == ActiveEditor;
            }
            SetCellError(row, EditingColumn, null);
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(EditingRowHandle, EditingColumn, GetRowValue(row, EditingColumn.FieldName)));
            OnDataChanged();
            return true;
        }

        /// <summary>Posts (checking the value) and removes the editor; False if the value was invalid.</summary>
        internal bool CloseEditor(bool ask)
        {
            if (ActiveEditor == null) return true;
            if (!PostEditorCore(ask)) return false;
            HideEditor();
            return true;
        }

        /// <summary>Removes the editor without posting.</summary>
        internal virtual void HideEditor()
        {
            var editor = ActiveEditor;
            if (editor == null) return;
            ActiveEditor = null;
            EditingColumn = null;
            editor.Parent?.Controls.Remove(editor);
            editor.Dispose();
        }

        internal override void CloseEditorForSwitch() => HideEditor();

        public virtual void PostEditor() => PostEditorCore(false);

        public override bool ValidateEditor() => CloseEditor(false);

        // ---- footer ---------------------------------------------------------------------------

        /// <summary>Computes a summary item over the shown rows; Custom items raise CustomSummaryCalculate.</summary>
        internal object CalcSummary(GridColumn col, GridSummaryItem item)
        {
            string field = string.IsNullOrEmpty(item.FieldName) ? col.FieldName : item.FieldName;
            switch (item.SummaryType)
            {
                case SummaryItemType.Custom:
                    object total = null;
                    Func<int, object, CustomSummaryProcess, object> raise = (h, v, p) =>
                    {
                        var e = new CustomSummaryEventArgs(h, v, p, item) { TotalValue = total };
                        CustomSummaryCalculate?.Invoke(this, e);
                        return e.TotalValue;
                    };
                    total = raise(GridControl.InvalidRowHandle, null, CustomSummaryProcess.Start);
                    for (int i = 0; i < rows.Count; i++)
                    {
                        var v = GetRowValue(rows[i], field);
                        total = raise(i, v is DBNull ? null : v, CustomSummaryProcess.Calculate);
                    }
                    return raise(GridControl.InvalidRowHandle, null, CustomSummaryProcess.Finalize);
                case SummaryItemType.Count:
                    return rows.Count;
                case SummaryItemType.None:
                    return null;
                default:
                    var values = rows.Select(r => GetRowValue(r, field)).Where(v => v != null && !(v is DBNull)).Select(v => Convert.ToDecimal(v, CultureInfo.InvariantCulture)).ToList();
                    if (values.Count == 0) return null;
                    switch (item.SummaryType)
                    {
                        case SummaryItemType.Min: return values.Min();
                        case SummaryItemType.Max: return values.Max();
                        case SummaryItemType.Average: return values.Average();
                        default: return values.Sum();
                    }
            }
        }

        internal static string FormatSummary(GridSummaryItem item, object value)
        {
            string format = string.IsNullOrEmpty(item.DisplayFormat) ? "{0}" : item.DisplayFormat;
            try { return string.Format(CultureInfo.CurrentCulture, format, value); }
            catch (FormatException) { return Convert.ToString(value, CultureInfo.CurrentCulture); }
        }

        // ---- layout xml -----------------------------------------------------------------------

        /// <summary>Writes each column's visibility, position, width and sort to an XML file.</summary>
        public override void SaveLayoutToXml(string xmlFile)
        {
            // The XML uses this stub's own View and Column elements, not the serializer format
            // that DevExpress writes. A DevExpress layout file loaded by RestoreLayoutFromXml
            // matches no /View/Column node and changes nothing.
            var doc = new XmlDocument();
            var root = doc.AppendChild(doc.CreateElement("View"));
            ((XmlElement)root).SetAttribute("Name", Name ?? "");
            foreach (GridColumn c in Columns)
            {
                var e = (XmlElement)root.AppendChild(doc.CreateElement("Column"));
                e.SetAttribute("FieldName", c.FieldName);
                e.SetAttribute("Visible", c.Visible.ToString(CultureInfo.InvariantCulture));
                e.SetAttribute("VisibleIndex", c.VisibleIndex.ToString(CultureInfo.InvariantCulture));
                e.SetAttribute("Width", c.Width.ToString(CultureInfo.InvariantCulture));
                e.SetAttribute("SortOrder", c.SortOrder.ToString());
                e.SetAttribute("SortIndex", c.SortIndex.ToString(CultureInfo.InvariantCulture));
            }
            doc.Save(xmlFile);
        }

        /// <summary>Reads a file written by SaveLayoutToXml back into the columns of the same fields.</summary>
        public override void RestoreLayoutFromXml(string xmlFile)
        {
            var doc = new XmlDocument();
            doc.Load(xmlFile);
            foreach (XmlElement e in doc.SelectNodes("/View/Column"))
            {
                var c = Columns[e.GetAttribute("FieldName")];
                if (c == null) continue;
                c.Width = int.Parse(e.GetAttribute("Width"), CultureInfo.InvariantCulture);
                c.VisibleIndex = bool.Parse(e.GetAttribute("Visible")) ? int.Parse(e.GetAttribute("VisibleIndex"), CultureInfo.InvariantCulture) : -1;
                c.SortOrder = (ColumnSortOrder)Enum.Parse(typeof(ColumnSortOrder), e.GetAttribute("SortOrder"));
                c.SortIndex = int.Parse(e.GetAttribute("SortIndex"), CultureInfo.InvariantCulture);
            }
        }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public class BaseContainerValidateEditorEventArgs : EventArgs
    {
        public BaseContainerValidateEditorEventArgs(object value) { Value = value; }
        public object Value { get; set; }
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; } = "";
    }
    public delegate void BaseContainerValidateEditorEventHandler(object sender, BaseContainerValidateEditorEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum DrawFocusRectStyle { None, CellFocus, RowFocus, RowFullFocus }

    public class GridOptionsView
    {
        bool showAutoFilterRow;
        internal event EventHandler Changed;
        public bool ShowAutoFilterRow { get => showAutoFilterRow; set { showAutoFilterRow = value; Changed?.Invoke(this, EventArgs.Empty); } }
        public bool ShowGroupPanel { get; set; } = true;
        public bool ColumnAutoWidth { get; set; } = true;
        public bool ShowFooter { get; set; }
        public bool RowAutoHeight { get; set; }
    }
    public class GridOptionsNavigation { public bool AutoFocusNewRow { get; set; } }
    public class GridOptionsSelection { public bool EnableAppearanceFocusedCell { get; set; } = true; }

    /// <summary>A table of the rows with a header, an optional auto filter row, find panel and footer.</summary>
    public class GridView : ColumnView
    {
        public GridView()
        {
            OptionsView.Changed += (s, e) =>
            {
                if (!OptionsView.ShowAutoFilterRow && FocusedRowHandle == GridControl.AutoFilterRowHandle) { HideEditor(); FocusedRowHandle = 0; }
                OnLayoutChanged();
            };
        }
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsNavigation OptionsNavigation { get; } = new GridOptionsNavigation();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public StyleFormatConditionCollection FormatConditions { get; } = new StyleFormatConditionCollection();
        public DrawFocusRectStyle FocusRectStyle { get; set; }
        public bool IsFindPanelVisible { get; private set; }
        public bool IsFilterRow(int rowHandle) => rowHandle == GridControl.AutoFilterRowHandle;

        public void ShowFindPanel()
        {
            IsFindPanelVisible = true;
            OnLayoutChanged();
            Control?.FocusFindBox();
        }

        public void HideFindPanel()
        {
            IsFindPanelVisible = false;
            ApplyFindFilter("");
            OnLayoutChanged();
        }

        public override void ApplyFindFilter(string filter)
        {
            base.ApplyFindFilter(filter);
            Control?.ShowFindText(FindText);
        }

        public override BaseViewInfo GetViewInfo() => new ViewInfo.GridViewInfo(this);

        GridViewControl Control => ViewControlCreated ? (GridViewControl)ViewControl : null;
        internal override System.Windows.Forms.Control CreateViewControl() => new GridViewControl(this);
        internal override void OnLayoutChanged() => Control?.UpdateLayout();
        internal override void OnDataChanged() => Control?.DataChanged();
        internal override void OnFocusChanged() => Control?.FocusChanged();

        /// <summary>The first condition whose expression holds for the row (and column), or Nothing.</summary>
        internal StyleFormatCondition ConditionFor(object row, GridColumn col)
        {
            // Only conditions of type Expression are checked here. Equal, Between and the other
            // types, which DevExpress compares against the condition's values, never match in this
            // stub.
            foreach (var c in FormatConditions)
                if (c.Condition == FormatConditionEnum.Expression && (c.ApplyToRow || c.Column == null || c.Column == col)
                    && GridExpression.IsTrue(GridExpression.Evaluate(c.Expression, f => GetRowValue(row, f))))
                    return c;
            return null;
        }

        /// <summary>Opens the in-place editor of the focused cell, typing the key's character into it.</summary>
        internal bool ShowEditor(char typed = '\0')
        {
            if (ActiveEditor != null || Control == null) return false;
            var editor = OpenEditor(FocusedRowHandle, FocusedColumn);
            if (editor == null) return false;
            Control.PlaceEditor(editor);
            if (FocusedRowHandle == GridControl.AutoFilterRowHandle) editor.EditValueChanged += (s, e) => { if (ActiveEditor == editor) PostEditorCore(false); };
            RaiseShownEditor();
            if (typed != '\0') Control.TypeInto(editor, typed);
            return true;
        }

        internal override void HideEditor()
        {
            bool had = ActiveEditor != null;
            base.HideEditor();
            if (had && Control != null && Control.ContainsFocus == false && Control.Visible) Control.Focus();
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public class GridViewInfo : DevExpress.XtraGrid.Views.Base.BaseViewInfo
    {
        public GridViewInfo(GridView view) { View = view; }
        public GridView View { get; }

        /// <summary>The height the header and the rows need, at most the given rectangle's height.</summary>
        public int CalcRealViewHeight(Rectangle viewRect, bool min)
        {
            int h = GridViewControl.HeaderHeight + (View.OptionsView.ShowAutoFilterRow ? GridViewControl.RowHeight : 0)
                    + Math.Max(1, View.RowCount) * GridViewControl.RowHeight + (View.OptionsView.ShowFooter ? GridViewControl.RowHeight + 4 : 0) + 4;
            return Math.Min(h, viewRect.Height);
        }
    }
}
