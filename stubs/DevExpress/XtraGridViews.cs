// Stands in for DevExpress WinForms: DevExpress.XtraGrid.Views.Base (BaseView, ColumnView and their event args).
// Own code on System.Windows.Forms: a ColumnView reads the rows of its grid's DataSource (DataTable, DataView,
// BindingSource, any IList), filters, sorts, evaluates unbound columns and summaries, and shows them in the
// grid control's DataGridView in virtual mode.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Data;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Base
{
    public abstract class BaseView : Component, ISupportInitialize
    {
        GridControl _grid;
        public GridControl GridControl { get { return _grid; } set { _grid = value; } }
        public string Name { get; set; } = "";
        public string ViewCaption { get; set; } = "";
        public object Tag { get; set; }
        public bool IsMainView { get { return _grid != null && _grid.MainView == this; } }
        internal DataGridView Grid { get { return IsMainView ? _grid.Grid : null; } }

        public event EventHandler Click;
        public event EventHandler DoubleClick;
        public event EventHandler Layout;
        public event EventHandler GotFocus;
        public event KeyEventHandler KeyDown;
        public event KeyEventHandler KeyUp;
        public event KeyPressEventHandler KeyPress;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        public event MouseEventHandler MouseMove;
        public event EventHandler DataSourceChanged;

        protected internal void RaiseClick(EventArgs e) { Click?.Invoke(this, e); }
        protected internal void RaiseDoubleClick(EventArgs e) { DoubleClick?.Invoke(this, e); }
        protected internal void RaiseLayout() { Layout?.Invoke(this, EventArgs.Empty); }
        protected internal void RaiseGotFocus() { GotFocus?.Invoke(this, EventArgs.Empty); }
        protected internal void RaiseKeyDown(KeyEventArgs e) { KeyDown?.Invoke(this, e); }
        protected internal void RaiseKeyUp(KeyEventArgs e) { KeyUp?.Invoke(this, e); }
        protected internal void RaiseKeyPress(KeyPressEventArgs e) { KeyPress?.Invoke(this, e); }
        protected internal void RaiseMouseDown(MouseEventArgs e) { MouseDown?.Invoke(this, e); }
        protected internal void RaiseMouseUp(MouseEventArgs e) { MouseUp?.Invoke(this, e); }
        protected internal void RaiseMouseMove(MouseEventArgs e) { MouseMove?.Invoke(this, e); }
        protected void RaiseDataSourceChanged() { DataSourceChanged?.Invoke(this, EventArgs.Empty); }

        internal virtual void Attach() { }
        internal virtual void Detach() { }
        public virtual void RefreshData() { }
        public virtual void LayoutChanged() { RefreshData(); }
        public void BeginInit() { }
        public void EndInit() { }
        public virtual void BeginUpdate() { }
        public virtual void EndUpdate() { }
        public virtual void BeginDataUpdate() { }
        public virtual void EndDataUpdate() { RefreshData(); }
        public void Invalidate() { Grid?.Invalidate(); }
        public void Focus() { Grid?.Focus(); }
        public bool IsFocusedView { get { return Grid != null && Grid.Focused; } }

        public virtual void ShowPrintPreview() { }
        public virtual void Print() { }
        public virtual void ExportToXlsx(string filePath) { }
        /// <summary>
        /// The export options are dropped here, because this overload only calls the plain one,
        /// whereas DevExpress applies them to the file it writes.
        /// </summary>
        public virtual void ExportToXlsx(string filePath, XtraPrinting.XlsxExportOptions options) { ExportToXlsx(filePath); }
        public virtual void ExportToXls(string filePath) { }
        public virtual void ExportToXls(string filePath, XtraPrinting.XlsExportOptions options) { ExportToXls(filePath); }
        public virtual void ExportToCsv(string filePath) { }
        public virtual void ExportToText(string filePath) { }
        public virtual void ExportToPdf(string filePath) { }
        public virtual void ExportToHtml(string filePath) { }

        public virtual void SaveLayoutToStream(Stream stream) { }
        public virtual void RestoreLayoutFromStream(Stream stream) { }
        public void SaveLayoutToXml(string xmlFile) { using (var s = File.Create(xmlFile)) SaveLayoutToStream(s); }
        public void RestoreLayoutFromXml(string xmlFile) { if (File.Exists(xmlFile)) using (var s = new MemoryStream(File.ReadAllBytes(xmlFile))) RestoreLayoutFromStream(s); }
    }

    public class ColumnViewOptionsBehavior
    {
        internal Action Changed;
        bool _editable = true, _readOnly;
        public bool Editable { get { return _editable; } set { _editable = value; Changed?.Invoke(); } }
        public bool ReadOnly { get { return _readOnly; } set { _readOnly = value; Changed?.Invoke(); } }
        public bool AllowAddRows { get; set; }
        public bool AllowDeleteRows { get; set; }
        public bool AutoPopulateColumns { get; set; } = true;
        public bool AllowIncrementalSearch { get; set; }
        public bool AutoSelectAllInEditor { get; set; } = true;
        public bool ImmediateUpdateRowPosition { get; set; } = true;
        public bool CopyToClipboardWithColumnHeaders { get; set; } = true;
        public Utils.DefaultBoolean AllowFixedGroups { get; set; } = Utils.DefaultBoolean.Default;
        public bool AutoExpandAllGroups { get; set; }
        public bool KeepFocusedRowOnUpdate { get; set; } = true;
        public bool AllowPartialGroups { get; set; }
    }
    public class ColumnViewOptionsFind
    {
        public bool AlwaysVisible { get; set; }
        public bool AllowFindPanel { get; set; } = true;
        public bool ShowCloseButton { get; set; } = true;
        public bool ShowFindButton { get; set; } = true;
        public bool ShowClearButton { get; set; } = true;
        public int FindDelay { get; set; } = 1000;
        public string FindNullPrompt { get; set; }
    }
    public class ViewPrintOptionsBase
    {
        public bool AutoWidth { get; set; } = true;
        public bool ExpandAllDetails { get; set; }
        public bool ExpandAllGroups { get; set; } = true;
        public bool PrintDetails { get; set; }
        public bool PrintFilterInfo { get; set; }
        public bool PrintFooter { get; set; } = true;
        public bool PrintGroupFooter { get; set; } = true;
        public bool PrintHeader { get; set; } = true;
        public bool PrintHorzLines { get; set; } = true;
        public bool PrintVertLines { get; set; } = true;
        public bool PrintSelectedRowsOnly { get; set; }
        public bool UsePrintStyles { get; set; } = true;
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public bool AllowMultilineHeaders { get; set; }
        public bool PrintPreview { get; set; }
    }
    public class ViewMenuOptions
    {
        public bool EnableColumnMenu { get; set; } = true;
        public bool EnableFooterMenu { get; set; } = true;
        public bool EnableGroupPanelMenu { get; set; } = true;
        public bool ShowAutoFilterRowItem { get; set; } = true;
        public bool ShowDateTimeGroupIntervalItems { get; set; } = true;
        public bool ShowFooterItem { get; set; }
        public bool ShowGroupSortSummaryItems { get; set; } = true;
        public bool ShowSplitItem { get; set; } = true;
        public bool ShowAddNewSummaryItem { get; set; }
    }

    // ---- event args ----
    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class FocusedColumnChangedEventArgs : EventArgs
    {
        public FocusedColumnChangedEventArgs(GridColumn prev, GridColumn focused) { PrevFocusedColumn = prev; FocusedColumn = focused; }
        public GridColumn PrevFocusedColumn { get; }
        public GridColumn FocusedColumn { get; }
    }
    public delegate void FocusedColumnChangedEventHandler(object sender, FocusedColumnChangedEventArgs e);

    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

    public class CustomColumnDisplayTextEventArgs : EventArgs
    {
        public GridColumn Column { get; internal set; }
        public object Value { get; internal set; }
        public string DisplayText { get; set; }
        public int ListSourceRowIndex { get; internal set; }
        public int GroupRowHandle { get; internal set; }
        /// <summary>
        /// Here IsForGroupRow is always false and GroupRowHandle is set to 0, because this stub has
        /// no group rows.
        /// </summary>
        public bool IsForGroupRow { get { return false; } }
    }
    public delegate void CustomColumnDisplayTextEventHandler(object sender, CustomColumnDisplayTextEventArgs e);

    public class CustomColumnDataEventArgs : EventArgs
    {
        public GridColumn Column { get; internal set; }
        public int ListSourceRowIndex { get; internal set; }
        public object Row { get; internal set; }
        public bool IsGetData { get; internal set; }
        public bool IsSetData { get { return !IsGetData; } }
        public object Value { get; set; }
    }
    public delegate void CustomColumnDataEventHandler(object sender, CustomColumnDataEventArgs e);

    public class RowFilterEventArgs : EventArgs
    {
        public RowFilterEventArgs(int listSourceRow, bool visible) { ListSourceRow = listSourceRow; Visible = visible; }
        public int ListSourceRow { get; }
        public bool Visible { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void RowFilterEventHandler(object sender, RowFilterEventArgs e);

    public class RowCellCustomDrawEventArgs : EventArgs
    {
        public int RowHandle { get; internal set; }
        public GridColumn Column { get; internal set; }
        public object CellValue { get; internal set; }
        public string DisplayText { get; set; }
        public Utils.AppearanceObject Appearance { get; internal set; } = new Utils.AppearanceObject();
        public Rectangle Bounds { get; internal set; }
        public Graphics Graphics { get; internal set; }
        public bool Handled { get; set; }
    }
    public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);

    public class CustomRowCellEditEventArgs : EventArgs
    {
        public int RowHandle { get; internal set; }
        public GridColumn Column { get; internal set; }
        public XtraEditors.Repository.RepositoryItem RepositoryItem { get; set; }
    }
    public delegate void CustomRowCellEditEventHandler(object sender, CustomRowCellEditEventArgs e);

    public class ValidateRowEventArgs : EventArgs
    {
        public ValidateRowEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; }
        public object Row { get; }
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; }
    }
    public delegate void ValidateRowEventHandler(object sender, ValidateRowEventArgs e);

    public class InitNewRowEventArgs : EventArgs
    {
        public InitNewRowEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
    }
    public delegate void InitNewRowEventHandler(object sender, InitNewRowEventArgs e);

    public class SelectionChangedEventArgs : EventArgs
    {
        public SelectionChangedEventArgs(CollectionChangeAction action, int controllerRow) { Action = action; ControllerRow = controllerRow; }
        public CollectionChangeAction Action { get; }
        public int ControllerRow { get; }
    }
    public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);

    /// <summary>A view with columns over the rows of its grid control's data source.</summary>
    public abstract class ColumnView : BaseView
    {
        IList _list; PropertyDescriptorCollection _props;
        List<int> _visible = new List<int>();
        readonly HashSet<object> _selected = new HashSet<object>();
        readonly Dictionary<GridColumn, Dictionary<object, object>> _unbound = new Dictionary<GridColumn, Dictionary<object, object>>();
        int _focused = GridControl.InvalidRowHandle; GridColumn _focusedColumn;
        string _filter = ""; bool _sync; int _updating;

        protected ColumnView()
        {
            Columns = new GridColumnCollection(this);
            SortInfo = new GridColumnSortInfoCollection(this);
            OptionsBehavior.Changed = ColumnsChanged;
        }

        public GridColumnCollection Columns { get; }
        public GridColumnSortInfoCollection SortInfo { get; }
        public GridFormatRuleCollection FormatRules { get; } = new GridFormatRuleCollection();
        public ColumnViewOptionsBehavior OptionsBehavior { get; } = new ColumnViewOptionsBehavior();
        public ColumnViewOptionsFind OptionsFind { get; } = new ColumnViewOptionsFind();
        public object DataSource { get { return _list; } }
        public string ActiveFilterString { get { return _filter; } set { _filter = value ?? ""; DataChanged(); } }
        /// <summary>
        /// Changing ActiveFilterEnabled does not re-filter the rows until the next rebuild, unlike
        /// DevExpress, which refreshes the view at once.
        /// </summary>
        public bool ActiveFilterEnabled { get; set; } = true;
        public string FindFilterText { get; private set; } = "";

        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event FocusedColumnChangedEventHandler FocusedColumnChanged;
        public event CellValueChangedEventHandler CellValueChanged;
        /// <summary>
        /// CellValueChanging, ValidateRow, ColumnFilterChanged and DataSourceChanged2 are declared
        /// but never raised by this stub. DevExpress raises CellValueChanging while an editor's
        /// value changes, ValidateRow before focus leaves a modified row, and ColumnFilterChanged
        /// when the filter changes.
        /// </summary>
        public event CellValueChangedEventHandler CellValueChanging;
        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event CustomColumnDataEventHandler CustomUnboundColumnData;
        public event RowFilterEventHandler CustomRowFilter;
        public event CancelEventHandler ShowingEditor;
        public event EventHandler ShownEditor;
        public event EventHandler HiddenEditor;
        public event ValidateRowEventHandler ValidateRow;
        public event InitNewRowEventHandler InitNewRow;
        public event SelectionChangedEventHandler SelectionChanged;
        public event EventHandler ColumnFilterChanged;
        public event EventHandler DataSourceChanged2;

        // ---------- data ----------
        internal void ColumnsChanged() { if (IsMainView && _updating == 0 && !GridControl.IsInitializing) { BuildGridColumns(); } }
        internal void DataChanged() { if (IsMainView && _updating == 0 && !GridControl.IsInitializing) Rebuild(); }
        public override void BeginUpdate() { _updating++; }
        public override void EndUpdate() { if (_updating > 0) _updating--; RefreshData(); }

        internal override void Attach()
        {
            var g = GridControl.Grid;
            g.CellValueNeeded += Grid_CellValueNeeded;
            g.CellValuePushed += Grid_CellValuePushed;
            g.CellFormatting += Grid_CellFormatting;
            g.CurrentCellChanged += Grid_CurrentCellChanged;
            g.SelectionChanged += Grid_SelectionChanged;
            g.CellBeginEdit += Grid_CellBeginEdit;
            g.CellEndEdit += Grid_CellEndEdit;
            g.CellClick += Grid_CellClick;
            g.CellContentClick += Grid_CellContentClick;
            g.CellMouseClick += Grid_CellMouseClick;
            g.DoubleClick += Grid_DoubleClick;
            g.Click += Grid_Click;
            g.MouseDown += Grid_MouseDown;
            g.MouseUp += Grid_MouseUp;
            g.MouseMove += Grid_MouseMove;
            g.KeyDown += Grid_KeyDown;
            g.KeyUp += Grid_KeyUp;
            g.KeyPress += Grid_KeyPress;
            g.GotFocus += Grid_GotFocus;
            g.ColumnHeaderMouseClick += Grid_ColumnHeaderMouseClick;
            g.CurrentCellDirtyStateChanged += Grid_CurrentCellDirtyStateChanged;
            g.ColumnWidthChanged += Grid_ColumnWidthChanged;
            g.DataError += Grid_DataError;
            RefreshData();
        }
        internal override void Detach()
        {
            var g = GridControl?.Grid; if (g == null) return;
            g.CellValueNeeded -= Grid_CellValueNeeded;
            g.CellValuePushed -= Grid_CellValuePushed;
            g.CellFormatting -= Grid_CellFormatting;
            g.CurrentCellChanged -= Grid_CurrentCellChanged;
            g.SelectionChanged -= Grid_SelectionChanged;
            g.CellBeginEdit -= Grid_CellBeginEdit;
            g.CellEndEdit -= Grid_CellEndEdit;
            g.CellClick -= Grid_CellClick;
            g.CellContentClick -= Grid_CellContentClick;
            g.CellMouseClick -= Grid_CellMouseClick;
            g.DoubleClick -= Grid_DoubleClick;
            g.Click -= Grid_Click;
            g.MouseDown -= Grid_MouseDown;
            g.MouseUp -= Grid_MouseUp;
            g.MouseMove -= Grid_MouseMove;
            g.KeyDown -= Grid_KeyDown;
            g.KeyUp -= Grid_KeyUp;
            g.KeyPress -= Grid_KeyPress;
            g.GotFocus -= Grid_GotFocus;
            g.ColumnHeaderMouseClick -= Grid_ColumnHeaderMouseClick;
            g.CurrentCellDirtyStateChanged -= Grid_CurrentCellDirtyStateChanged;
            g.ColumnWidthChanged -= Grid_ColumnWidthChanged;
            g.DataError -= Grid_DataError;
            g.Columns.Clear();
            g.RowCount = 0;
        }

        /// <summary>Reads the data source again (its list, fields and rows) and shows it.</summary>
        public override void RefreshData()
        {
            if (GridControl == null || GridControl.IsInitializing || _updating > 0) return;
            var ds = GridControl.DataSource;
            _list = null; _props = null;
            if (ds != null)
            {
                _list = DataBinding.GetList(ds, GridControl.DataMember);
                _props = DataBinding.GetProperties(_list);
            }
            if (_boundList != null) _boundList.ListChanged -= List_ListChanged;
            _boundList = _list as IBindingList;
            if (_boundList != null) _boundList.ListChanged += List_ListChanged;
            if (Columns.Count == 0 && OptionsBehavior.AutoPopulateColumns && _props != null && IsMainView) PopulateColumns();
            if (IsMainView) BuildGridColumns(); else Rebuild();
            RaiseDataSourceChanged();
        }

        IBindingList _boundList; bool _summariesDirty;
        /// <summary>Follows changes of the data source: added rows are appended, other changes rebuild the view.</summary>
        void List_ListChanged(object sender, ListChangedEventArgs e)
        {
            if (_updating > 0 || GridControl == null || GridControl.IsInitializing) return;
            switch (e.ListChangedType)
            {
                case ListChangedType.ItemAdded:
                    bool plain = string.IsNullOrWhiteSpace(_filter) && CustomRowFilter == null && !Columns.Any(c => c.SortOrder != ColumnSortOrder.None);
                    if (plain && e.NewIndex == _list.Count - 1 && _visible.Count == _list.Count - 1)
                    {
                        _visible.Add(e.NewIndex);
                        _summariesDirty = true;
                        var g = Grid;
                        if (g != null) { _sync = true; try { g.RowCount = g.ColumnCount == 0 ? 0 : _visible.Count; } finally { _sync = false; } ScheduleFooter(); }
                        if (!IsValidHandle(_focused)) SetFocused(0, true);
                    }
                    else Rebuild();
                    break;
                case ListChangedType.ItemChanged:
                    _summariesDirty = true;
                    if (Grid != null) { Grid.Invalidate(); ScheduleFooter(); }
                    break;
                case ListChangedType.PropertyDescriptorAdded:
                case ListChangedType.PropertyDescriptorDeleted:
                case ListChangedType.PropertyDescriptorChanged:
                    _props = DataBinding.GetProperties(_list);
                    Rebuild();
                    break;
                default:
                    Rebuild();
                    break;
            }
        }
        bool _footerPending;
        void ScheduleFooter()
        {
            var g = Grid;
            if (g == null || _footerPending) return;
            if (!g.IsHandleCreated) { EnsureSummaries(); UpdateFooter(); return; }
            _footerPending = true;
            g.BeginInvoke((MethodInvoker)(() => { _footerPending = false; EnsureSummaries(); if (Grid != null) UpdateFooter(); }));
        }
        internal void EnsureSummaries() { if (_summariesDirty) CalculateSummaries(); }

        public void PopulateColumns()
        {
            if (_props == null) return;
            BeginUpdate();
            Columns.Clear();
            int i = 0;
            foreach (PropertyDescriptor p in _props)
            {
                if (typeof(IList).IsAssignableFrom(p.PropertyType) && p.PropertyType != typeof(string) && p.PropertyType != typeof(byte[])) continue;
                Columns.Add(new GridColumn { FieldName = p.Name, Name = "col" + p.Name, Caption = p.DisplayName, VisibleIndex = i++ });
            }
            _updating--;
        }
        /// <summary>
        /// The argument is ignored, and columns come from the grid's current data source, unlike
        /// DevExpress, which builds them from the source it is given.
        /// </summary>
        public void PopulateColumns(object dataSource) { PopulateColumns(); }

        internal PropertyDescriptor Prop(string fieldName)
        {
            if (_props == null || string.IsNullOrEmpty(fieldName)) return null;
            return _props.Find(fieldName, true);
        }
        internal Type GetColumnType(GridColumn c)
        {
            switch (c.UnboundType)
            {
                case UnboundColumnType.Boolean: return typeof(bool);
                case UnboundColumnType.DateTime: return typeof(DateTime);
                case UnboundColumnType.Decimal: return typeof(decimal);
                case UnboundColumnType.Integer: return typeof(int);
                case UnboundColumnType.String: return typeof(string);
                case UnboundColumnType.Object: return typeof(object);
            }
            var p = Prop(c.FieldName);
            if (p == null) return typeof(object);
            return Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
        }

        object ItemAt(int sourceIndex) { return _list != null && sourceIndex >= 0 && sourceIndex < _list.Count ? _list[sourceIndex] : null; }

        object SourceValue(int sourceIndex, GridColumn col)
        {
            var item = ItemAt(sourceIndex);
            if (item == null || col == null) return null;
            if (Prop(col.FieldName) == null)
            {
                object stored = null;
                Dictionary<object, object> d;
                if (_unbound.TryGetValue(col, out d)) d.TryGetValue(item, out stored);
                if (col.UnboundType == UnboundColumnType.Bound && CustomUnboundColumnData == null) return stored;
                var e = new CustomColumnDataEventArgs { Column = col, ListSourceRowIndex = sourceIndex, Row = item, IsGetData = true, Value = stored };
                CustomUnboundColumnData?.Invoke(this, e);
                return e.Value;
            }
            return Prop(col.FieldName).GetValue(item);
        }
        object SourceValue(int sourceIndex, string fieldName)
        {
            var col = Columns[fieldName];
            if (col != null) return SourceValue(sourceIndex, col);
            var p = Prop(fieldName); var item = ItemAt(sourceIndex);
            return p == null || item == null ? null : p.GetValue(item);
        }

        /// <summary>Applies the filter and sort order, evaluates summaries and shows the rows.</summary>
        internal void Rebuild()
        {
            var prevFocusedItem = IsValidHandle(_focused) ? GetRow(_focused) : null;
            var rows = new List<int>();
            HashSet<DataRow> passing = null;
            // The filter string only takes effect when the list is a DataView. It is read by
            // ADO.NET RowFilter rules, not by the DevExpress criteria language. A string that
            // fails to parse leaves every row visible, and any other kind of list is never
            // filtered by it.
            if (_list != null && ActiveFilterEnabled && !string.IsNullOrWhiteSpace(_filter) && _list is DataView dv)
            {
                try
                {
                    var fv = new DataView(dv.Table, dv.RowFilter, "", dv.RowStateFilter);
                    fv.RowFilter = string.IsNullOrEmpty(dv.RowFilter) ? _filter : "(" + dv.RowFilter + ") AND (" + _filter + ")";
                    passing = new HashSet<DataRow>(fv.Cast<DataRowView>().Select(r => r.Row));
                }
                catch (Exception ex) when (ex is EvaluateException || ex is SyntaxErrorException) { passing = null; }
            }
            if (_list != null)
                for (int i = 0; i < _list.Count; i++)
                {
                    bool vis = passing == null || (_list[i] is DataRowView r && passing.Contains(r.Row));
                    if (CustomRowFilter != null)
                    {
                        var e = new RowFilterEventArgs(i, vis);
                        CustomRowFilter(this, e);
                        if (e.Handled) vis = e.Visible;
                    }
                    if (vis) rows.Add(i);
                }
            var sorts = Columns.Where(c => c.SortOrder != ColumnSortOrder.None).OrderBy(c => c.SortIndex).ToList();
            if (sorts.Count > 0)
            {
                var keys = rows.ToDictionary(r => r, r => sorts.Select(c => SourceValue(r, c)).ToArray());
                rows = rows.OrderBy(r => r, Comparer<int>.Create((a, b) =>
                {
                    for (int k = 0; k < sorts.Count; k++)
                    {
                        int c = CompareValues(keys[a][k], keys[b][k]);
                        if (c != 0) return sorts[k].SortOrder == ColumnSortOrder.Descending ? -c : c;
                    }
                    return a.CompareTo(b);
                })).ToList();
            }
            _visible = rows;
            _selected.RemoveWhere(o => !rows.Any(r => ReferenceEquals(ItemAt(r), o)));
            CalculateSummaries();

            int newFocus = GridControl.InvalidRowHandle;
            if (prevFocusedItem != null) { int idx = IndexOfItem(prevFocusedItem); if (idx >= 0) newFocus = idx; }
            if (newFocus == GridControl.InvalidRowHandle && _visible.Count > 0)
                newFocus = IsValidHandle(_focused) ? Math.Min(_focused, _visible.Count - 1) : 0;

            var g = Grid;
            if (g != null)
            {
                _sync = true;
                try
                {
                    if (g.IsCurrentCellInEditMode) g.CancelEdit();
                    g.RowCount = g.ColumnCount == 0 ? 0 : _visible.Count;
                    if (_selected.Count > 0 && g.MultiSelect)
                        for (int i = 0; i < g.RowCount; i++) g.Rows[i].Selected = _selected.Contains(ItemAt(_visible[i]));
                }
                finally { _sync = false; }
                g.Invalidate();
                UpdateFooter();
            }
            SetFocused(newFocus, true);
        }

        int IndexOfItem(object item)
        {
            for (int i = 0; i < _visible.Count; i++) if (Equals(ItemAt(_visible[i]), item)) return i;
            return -1;
        }

        static int CompareValues(object a, object b)
        {
            bool na = a == null || a is DBNull, nb = b == null || b is DBNull;
            if (na || nb) return na == nb ? 0 : (na ? -1 : 1);
            try { return Comparer.Default.Compare(a, b); }
            catch (ArgumentException) { return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCulture); }
        }

        // ---------- summaries ----------
        public event CustomSummaryEventHandler CustomSummaryCalculate;

        internal void CalculateSummaries()
        {
            _summariesDirty = false;
            foreach (var col in Columns)
                foreach (var s in col.Summary)
                    s.Owner = this;
            foreach (var s in GroupSummaryItems()) s.Owner = this;
            foreach (var col in Columns)
                foreach (var s in col.Summary)
                    s.SummaryValue = Summarize(s, string.IsNullOrEmpty(s.FieldName) ? col.FieldName : s.FieldName);
            foreach (var s in GroupSummaryItems())
                s.SummaryValue = Summarize(s, s.FieldName);
        }
        internal virtual IEnumerable<GridSummaryItem> GroupSummaryItems() { yield break; }

        object Summarize(GridSummaryItem s, string field)
        {
            switch (s.SummaryType)
            {
                case SummaryItemType.None: return null;
                case SummaryItemType.Count: return _visible.Count;
                case SummaryItemType.Custom:
                    {
                        var e = new CustomSummaryEventArgs { SummaryProcess = CustomSummaryProcess.Start, Item = s };
                        CustomSummaryCalculate?.Invoke(this, e);
                        for (int h = 0; h < _visible.Count && !e.TotalValueReady; h++)
                        {
                            int src = _visible[h];
                            e.SummaryProcess = CustomSummaryProcess.Calculate; e.RowHandle = h;
                            e.FieldValue = SourceValue(src, field);
                            e.GetValueFunc = f => SourceValue(src, f);
                            CustomSummaryCalculate?.Invoke(this, e);
                        }
                        e.SummaryProcess = CustomSummaryProcess.Finalize; e.RowHandle = GridControl.InvalidRowHandle;
                        CustomSummaryCalculate?.Invoke(this, e);
                        return e.TotalValue;
                    }
            }
            var vals = _visible.Select(r => SourceValue(r, field)).Where(v => v != null && !(v is DBNull)).ToList();
            if (s.SummaryType == SummaryItemType.Min || s.SummaryType == SummaryItemType.Max)
            {
                if (vals.Count == 0) return null;
                object best = vals[0];
                foreach (var v in vals.Skip(1))
                {
                    int c = CompareValues(v, best);
                    if (s.SummaryType == SummaryItemType.Min ? c < 0 : c > 0) best = v;
                }
                return best;
            }
            decimal sum = 0; int n = 0;
            foreach (var v in vals)
            {
                try { sum += Convert.ToDecimal(v, CultureInfo.CurrentCulture); n++; }
                catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException) { }
            }
            if (s.SummaryType == SummaryItemType.Average) return n == 0 ? (object)null : sum / n;
            return sum;
        }

        protected virtual bool FooterVisible { get { return false; } }
        /// <summary>
        /// The footer is one text line of "Caption: summary" parts, not a footer cell under each
        /// column as DevExpress draws it. Each part lies under no particular column.
        /// </summary>
        void UpdateFooter()
        {
            var f = GridControl.Footer;
            var parts = Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex)
                .SelectMany(c => c.Summary.Where(s => s.SummaryType != SummaryItemType.None).Select(s => c.Caption + ": " + s.SummaryText)).ToList();
            f.Text = string.Join("    ", parts);
            f.Visible = FooterVisible && parts.Count > 0;
        }

        // ---------- rows ----------
        public int RowCount { get { return _visible.Count; } }
        public override void BeginDataUpdate() { _updating++; }
        public override void EndDataUpdate() { if (_updating > 0) _updating--; if (_updating == 0) Rebuild(); }
        public int DataRowCount { get { return _visible.Count; } }
        public bool IsValidRowHandle(int rowHandle) { return IsValidHandle(rowHandle); }
        internal bool IsValidHandle(int h) { return h >= 0 && h < _visible.Count; }
        public bool IsDataRow(int rowHandle) { return IsValidHandle(rowHandle); }
        public bool IsNewItemRow(int rowHandle) { return rowHandle == GridControl.NewItemRowHandle; }
        public bool IsFilterRow(int rowHandle) { return rowHandle == GridControl.AutoFilterRowHandle; }
        public virtual bool IsGroupRow(int rowHandle) { return false; }
        public int GetDataSourceRowIndex(int rowHandle) { return IsValidHandle(rowHandle) ? _visible[rowHandle] : -1; }
        public int GetRowHandle(int dataSourceIndex) { int i = _visible.IndexOf(dataSourceIndex); return i < 0 ? GridControl.InvalidRowHandle : i; }
        public int GetVisibleIndex(int rowHandle) { return IsValidHandle(rowHandle) ? rowHandle : -1; }
        public int GetVisibleRowHandle(int visibleIndex) { return IsValidHandle(visibleIndex) ? visibleIndex : GridControl.InvalidRowHandle; }

        public object GetRow(int rowHandle) { return IsValidHandle(rowHandle) ? ItemAt(_visible[rowHandle]) : null; }
        public DataRow GetDataRow(int rowHandle) { return (GetRow(rowHandle) as DataRowView)?.Row ?? GetRow(rowHandle) as DataRow; }
        public object GetFocusedRow() { return GetRow(FocusedRowHandle); }
        public DataRow GetFocusedDataRow() { return GetDataRow(FocusedRowHandle); }

        public object GetRowCellValue(int rowHandle, GridColumn column) { return IsValidHandle(rowHandle) ? SourceValue(_visible[rowHandle], column) : null; }
        public object GetRowCellValue(int rowHandle, string fieldName) { return IsValidHandle(rowHandle) ? SourceValue(_visible[rowHandle], fieldName) : null; }
        public object GetListSourceRowCellValue(int listSourceRowIndex, string fieldName) { return SourceValue(listSourceRowIndex, fieldName); }
        public object GetListSourceRowCellValue(int listSourceRowIndex, GridColumn column) { return SourceValue(listSourceRowIndex, column); }
        public object GetFocusedRowCellValue(GridColumn column) { return GetRowCellValue(FocusedRowHandle, column); }
        public object GetFocusedRowCellValue(string fieldName) { return GetRowCellValue(FocusedRowHandle, fieldName); }
        public object GetFocusedValue() { return FocusedColumn == null ? null : GetFocusedRowCellValue(FocusedColumn); }
        public string GetRowCellDisplayText(int rowHandle, GridColumn column) { return column == null || !IsValidHandle(rowHandle) ? "" : DisplayText(rowHandle, column, GetRowCellValue(rowHandle, column)); }
        public string GetRowCellDisplayText(int rowHandle, string fieldName)
        {
            var c = Columns[fieldName];
            return c != null ? GetRowCellDisplayText(rowHandle, c) : FormatValue(GetRowCellValue(rowHandle, fieldName), null);
        }
        public string GetFocusedRowCellDisplayText(GridColumn column) { return GetRowCellDisplayText(FocusedRowHandle, column); }
        public string GetFocusedRowCellDisplayText(string fieldName) { return GetRowCellDisplayText(FocusedRowHandle, fieldName); }
        public string GetFocusedDisplayText() { return FocusedColumn == null ? "" : GetFocusedRowCellDisplayText(FocusedColumn); }

        public void SetRowCellValue(int rowHandle, GridColumn column, object value)
        {
            if (!IsValidHandle(rowHandle) || column == null) return;
            int src = _visible[rowHandle];
            var item = ItemAt(src);
            var p = Prop(column.FieldName);
            if (p == null)
            {
                Dictionary<object, object> d;
                if (!_unbound.TryGetValue(column, out d)) _unbound[column] = d = new Dictionary<object, object>();
                d[item] = value;
                CustomUnboundColumnData?.Invoke(this, new CustomColumnDataEventArgs { Column = column, ListSourceRowIndex = src, Row = item, IsGetData = false, Value = value });
            }
            else
            {
                if (item is DataRowView && value == null) value = DBNull.Value;
                p.SetValue(item, value);
                (item as DataRowView)?.EndEdit();
            }
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, value));
            if (Grid != null && rowHandle < Grid.RowCount) Grid.InvalidateRow(rowHandle);
            CalculateSummaries();
            if (Grid != null) UpdateFooter();
        }
        public void SetRowCellValue(int rowHandle, string fieldName, object value)
        {
            var c = Columns[fieldName];
            if (c != null) { SetRowCellValue(rowHandle, c, value); return; }
            var p = Prop(fieldName); var item = GetRow(rowHandle);
            if (p == null || item == null) return;
            if (item is DataRowView && value == null) value = DBNull.Value;
            p.SetValue(item, value); (item as DataRowView)?.EndEdit();
            Grid?.Invalidate();
        }
        public void SetFocusedRowCellValue(GridColumn column, object value) { SetRowCellValue(FocusedRowHandle, column, value); }
        public void SetFocusedRowCellValue(string fieldName, object value) { SetRowCellValue(FocusedRowHandle, fieldName, value); }
        public void SetFocusedValue(object value) { if (FocusedColumn != null) SetFocusedRowCellValue(FocusedColumn, value); }

        public virtual void DeleteRow(int rowHandle)
        {
            var item = GetRow(rowHandle);
            if (item == null) return;
            if (item is DataRowView drv) drv.Delete();
            else if (_list != null && !_list.IsFixedSize && !_list.IsReadOnly) _list.Remove(item);
            _selected.Remove(item);
            Rebuild();
        }
        public void DeleteSelectedRows() { foreach (var h in GetSelectedRows().OrderByDescending(x => x)) { var it = GetRow(h); if (it is DataRowView d) d.Delete(); else _list?.Remove(it); } _selected.Clear(); Rebuild(); }
        /// <summary>
        /// Nothing happens unless the list is an IBindingList that allows new items. The new item
        /// is committed at once, and InitNewRow gets its ordinary handle. DevExpress instead keeps
        /// the row as the new item row, under NewItemRowHandle, until it is posted.
        /// </summary>
        public virtual void AddNewRow()
        {
            if (_list is IBindingList bl && bl.AllowNew)
            {
                var item = bl.AddNew();
                (item as DataRowView)?.EndEdit();
                Rebuild();
                int h = IndexOfItem(item);
                InitNewRow?.Invoke(this, new InitNewRowEventArgs(h));
                FocusedRowHandle = h;
            }
        }
        public bool PostEditor() { var g = Grid; if (g != null && g.IsCurrentCellInEditMode) return g.EndEdit(); return true; }
        public void CloseEditor() { PostEditor(); }
        public void HideEditor() { Grid?.CancelEdit(); }
        public void ShowEditor() { Grid?.BeginEdit(true); }
        public bool UpdateCurrentRow() { return PostEditor(); }
        public void CancelUpdateCurrentRow() { Grid?.CancelEdit(); }
        public void RefreshRow(int rowHandle) { if (Grid != null && IsValidHandle(rowHandle)) Grid.InvalidateRow(rowHandle); }
        public void RefreshRowCell(int rowHandle, GridColumn column) { RefreshRow(rowHandle); }

        public void MoveFirst() { if (RowCount > 0) FocusedRowHandle = 0; }
        public void MoveLast() { if (RowCount > 0) FocusedRowHandle = RowCount - 1; }
        public void MoveNext() { if (FocusedRowHandle + 1 < RowCount) FocusedRowHandle = FocusedRowHandle + 1; }
        public void MovePrev() { if (FocusedRowHandle > 0) FocusedRowHandle = FocusedRowHandle - 1; }
        public int LocateByValue(string fieldName, object value)
        {
            for (int h = 0; h < _visible.Count; h++) if (Equals(Convert.ToString(GetRowCellValue(h, fieldName)), Convert.ToString(value))) return h;
            return GridControl.InvalidRowHandle;
        }
        public int LocateByDisplayText(int startRowHandle, GridColumn column, string text)
        {
            for (int h = Math.Max(0, startRowHandle); h < _visible.Count; h++) if (GetRowCellDisplayText(h, column) == text) return h;
            return GridControl.InvalidRowHandle;
        }

        // ---------- focus and selection ----------
        public int FocusedRowHandle
        {
            get { return _focused; }
            set { SetFocused(value, false); }
        }
        void SetFocused(int handle, bool fromRebuild)
        {
            if (!IsValidHandle(handle)) handle = _visible.Count > 0 && handle >= _visible.Count ? _visible.Count - 1 : (_visible.Count > 0 && handle >= 0 ? 0 : GridControl.InvalidRowHandle);
            int prev = _focused;
            _focused = handle;
            var g = Grid;
            if (g != null && IsValidHandle(handle) && g.ColumnCount > 0)
            {
                _sync = true;
                try
                {
                    int col = g.CurrentCell != null ? g.CurrentCell.ColumnIndex : FirstVisibleGridColumn(g);
                    if (col >= 0 && (g.CurrentCell == null || g.CurrentCell.RowIndex != handle)) g.CurrentCell = g[col, handle];
                }
                catch (InvalidOperationException) { }
                finally { _sync = false; }
            }
            if (prev != handle) FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, handle));
        }
        static int FirstVisibleGridColumn(DataGridView g)
        {
            foreach (DataGridViewColumn c in g.Columns) if (c.Visible) return c.Index;
            return -1;
        }
        public GridColumn FocusedColumn
        {
            get
            {
                var g = Grid;
                if (g?.CurrentCell != null) return g.Columns[g.CurrentCell.ColumnIndex].Tag as GridColumn ?? _focusedColumn;
                return _focusedColumn;
            }
            set
            {
                var prev = FocusedColumn;
                _focusedColumn = value;
                var g = Grid;
                if (g != null && value != null && IsValidHandle(_focused))
                    foreach (DataGridViewColumn c in g.Columns)
                        if (c.Tag == value) { try { _sync = true; g.CurrentCell = g[c.Index, _focused]; } catch (InvalidOperationException) { } finally { _sync = false; } }
                if (prev != value) FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(prev, value));
            }
        }

        internal virtual bool MultiSelectActive { get { return false; } }
        internal virtual bool CheckBoxSelectActive { get { return false; } }

        public int[] GetSelectedRows()
        {
            if (!MultiSelectActive) return IsValidHandle(_focused) ? new[] { _focused } : new int[0];
            var res = new List<int>();
            for (int h = 0; h < _visible.Count; h++) if (_selected.Contains(ItemAt(_visible[h]))) res.Add(h);
            return res.ToArray();
        }
        public int SelectedRowsCount { get { return GetSelectedRows().Length; } }
        public bool IsRowSelected(int rowHandle)
        {
            if (!IsValidHandle(rowHandle)) return false;
            return MultiSelectActive ? _selected.Contains(GetRow(rowHandle)) : rowHandle == _focused;
        }
        public void SelectRow(int rowHandle)
        {
            if (!IsValidHandle(rowHandle)) return;
            if (!MultiSelectActive) { FocusedRowHandle = rowHandle; return; }
            if (_selected.Add(GetRow(rowHandle))) { ShowSelection(rowHandle, true); SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Add, rowHandle)); }
        }
        public void UnselectRow(int rowHandle)
        {
            if (!IsValidHandle(rowHandle)) return;
            if (_selected.Remove(GetRow(rowHandle))) { ShowSelection(rowHandle, false); SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Remove, rowHandle)); }
        }
        public void SelectRange(int startRowHandle, int endRowHandle)
        {
            for (int h = Math.Min(startRowHandle, endRowHandle); h <= Math.Max(startRowHandle, endRowHandle); h++) SelectRow(h);
        }
        public void SelectAll()
        {
            if (!MultiSelectActive) return;
            for (int h = 0; h < _visible.Count; h++) { _selected.Add(GetRow(h)); ShowSelection(h, true); }
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle));
        }
        public void ClearSelection()
        {
            _selected.Clear();
            var g = Grid;
            if (g != null) { _sync = true; try { g.ClearSelection(); } finally { _sync = false; } g.Invalidate(); }
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle));
        }
        void ShowSelection(int h, bool on)
        {
            var g = Grid;
            if (g == null || h >= g.RowCount) return;
            _sync = true;
            try { if (g.MultiSelect) g.Rows[h].Selected = on; g.InvalidateRow(h); } finally { _sync = false; }
        }

        // ---------- display ----------
        string DisplayText(int rowHandle, GridColumn col, object value)
        {
            string text = FormatValue(value, col.DisplayFormat);
            if (CustomColumnDisplayText != null)
            {
                var e = new CustomColumnDisplayTextEventArgs { Column = col, Value = value, DisplayText = text, ListSourceRowIndex = GetDataSourceRowIndex(rowHandle), GroupRowHandle = 0 };
                CustomColumnDisplayText(this, e);
                text = e.DisplayText;
            }
            return text ?? "";
        }
        internal static string FormatValue(object value, Utils.FormatInfo fmt)
        {
            if (value == null || value is DBNull) return "";
            var f = fmt?.FormatString;
            if (!string.IsNullOrEmpty(f) && fmt.FormatType != Utils.FormatType.None)
            {
                try { return f.Contains("{0") ? string.Format(f, value) : string.Format("{0:" + f + "}", value); }
                catch (FormatException) { }
            }
            if (value is DateTime d) return d.TimeOfDay == TimeSpan.Zero ? d.ToShortDateString() : d.ToString();
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }

        internal IEnumerable<GridColumn> VisibleColumns
        {
            get { return Columns.Select((c, i) => new { c, i }).Where(x => x.c.Visible).OrderBy(x => x.c.VisibleIndex).ThenBy(x => x.i).Select(x => x.c); }
        }
        public IList<GridColumn> VisibleColumnsList { get { return VisibleColumns.ToList(); } }

        bool IsCheckColumn(GridColumn c)
        {
            if (c.ColumnEdit != null) return c.ColumnEdit.GetType().Name.Contains("CheckEdit");
            return GetColumnType(c) == typeof(bool);
        }
        bool ColumnEditable(GridColumn c)
        {
            return OptionsBehavior.Editable && !OptionsBehavior.ReadOnly && c.OptionsColumn.AllowEdit && !c.OptionsColumn.ReadOnly
                   && (Prop(c.FieldName) == null || !Prop(c.FieldName).IsReadOnly);
        }

        internal void BuildGridColumns()
        {
            var g = Grid;
            if (g == null) { Rebuild(); return; }
            _sync = true;
            try
            {
                g.RowCount = 0;
                g.Columns.Clear();
                if (CheckBoxSelectActive)
                    g.Columns.Add(new DataGridViewCheckBoxColumn { Tag = SelectColumnTag, HeaderText = "", Width = 28, SortMode = DataGridViewColumnSortMode.NotSortable });
                foreach (var c in VisibleColumns)
                {
                    DataGridViewColumn dc = IsCheckColumn(c) ? new DataGridViewCheckBoxColumn() : (DataGridViewColumn)new DataGridViewTextBoxColumn();
                    dc.Tag = c; dc.Name = string.IsNullOrEmpty(c.Name) ? c.FieldName : c.Name; dc.HeaderText = c.Caption;
                    dc.Width = Math.Max(c.Width, 20); dc.MinimumWidth = Math.Max(2, Math.Min(c.MinWidth, dc.Width));
                    dc.ReadOnly = !ColumnEditable(c);
                    dc.SortMode = DataGridViewColumnSortMode.Programmatic;
                    if (c.SortOrder != ColumnSortOrder.None)
                        dc.HeaderCell.SortGlyphDirection = c.SortOrder == ColumnSortOrder.Ascending ? SortOrder.Ascending : SortOrder.Descending;
                    g.Columns.Add(dc);
                }
                ApplyGridOptions(g);
            }
            finally { _sync = false; }
            Rebuild();
        }
        internal static readonly object SelectColumnTag = new object();
        internal virtual void ApplyGridOptions(DataGridView g) { }

        void Grid_CellValueNeeded(object sender, DataGridViewCellValueEventArgs e)
        {
            if (!IsValidHandle(e.RowIndex)) return;
            var tag = Grid.Columns[e.ColumnIndex].Tag;
            if (tag == SelectColumnTag) { e.Value = _selected.Contains(GetRow(e.RowIndex)); return; }
            var col = tag as GridColumn; if (col == null) return;
            var v = GetRowCellValue(e.RowIndex, col);
            if (Grid.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn)
                e.Value = v is bool b ? b : (v != null && !(v is DBNull) && v.ToString() != "0" && v.ToString() != "" && !"false".Equals(v.ToString(), StringComparison.OrdinalIgnoreCase));
            else e.Value = DisplayText(e.RowIndex, col, v);
        }

        void Grid_CellValuePushed(object sender, DataGridViewCellValueEventArgs e)
        {
            if (!IsValidHandle(e.RowIndex)) return;
            var tag = Grid.Columns[e.ColumnIndex].Tag;
            if (tag == SelectColumnTag)
            {
                if (e.Value is bool on && on) SelectRow(e.RowIndex); else UnselectRow(e.RowIndex);
                return;
            }
            var col = tag as GridColumn; if (col == null) return;
            object value = e.Value;
            var t = GetColumnType(col);
            if (value is string s && t != typeof(string) && t != typeof(object))
            {
                if (s.Length == 0) value = null;
                else
                {
                    try { value = Convert.ChangeType(s.Trim().TrimStart('$'), t, CultureInfo.CurrentCulture); }
                    catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException) { return; }
                }
            }
            SetRowCellValue(e.RowIndex, col, value);
        }

        internal virtual void StyleCell(int rowHandle, GridColumn column, DataGridViewCellStyle style) { }
        void Grid_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (!IsValidHandle(e.RowIndex)) return;
            StyleCell(e.RowIndex, Grid.Columns[e.ColumnIndex].Tag as GridColumn, e.CellStyle);
        }
        internal static void ApplyAppearance(Utils.AppearanceObject a, Utils.AppearanceObject defaults, DataGridViewCellStyle style)
        {
            if (a.BackColor != defaults.BackColor && !a.BackColor.IsEmpty) { style.BackColor = a.BackColor; style.SelectionBackColor = ControlPaint.Dark(a.BackColor, 0.1f); }
            if (a.ForeColor != defaults.ForeColor && !a.ForeColor.IsEmpty) { style.ForeColor = a.ForeColor; style.SelectionForeColor = a.ForeColor; }
            if (!Equals(a.Font, defaults.Font) && a.Font != null) style.Font = a.Font;
        }

        void Grid_CurrentCellChanged(object sender, EventArgs e)
        {
            if (_sync) return;
            var g = Grid; if (g?.CurrentCell == null) return;
            int row = g.CurrentCell.RowIndex;
            if (row != _focused && IsValidHandle(row)) { int prev = _focused; _focused = row; FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, row)); }
            var col = g.Columns[g.CurrentCell.ColumnIndex].Tag as GridColumn;
            if (col != null && col != _focusedColumn) { var p = _focusedColumn; _focusedColumn = col; FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(p, col)); }
        }
        void Grid_SelectionChanged(object sender, EventArgs e)
        {
            if (_sync || !MultiSelectActive || CheckBoxSelectActive) return;
            var g = Grid;
            if (!g.Focused && Control.MouseButtons == MouseButtons.None)
            {
                // Not the user's doing (the DataGridView selects its current row by itself): show the kept selection.
                _sync = true;
                try { foreach (DataGridViewRow r in g.SelectedRows) if (!_selected.Contains(GetRow(r.Index))) r.Selected = false; }
                finally { _sync = false; }
                return;
            }
            _selected.Clear();
            foreach (DataGridViewRow r in g.SelectedRows) if (IsValidHandle(r.Index)) _selected.Add(GetRow(r.Index));
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle));
        }
        void Grid_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            if (Grid.Columns[e.ColumnIndex].Tag == SelectColumnTag) return;
            var ce = new CancelEventArgs();
            ShowingEditor?.Invoke(this, ce);
            e.Cancel = ce.Cancel;
            if (!e.Cancel) ShownEditor?.Invoke(this, EventArgs.Empty);
        }
        void Grid_CellEndEdit(object sender, DataGridViewCellEventArgs e) { HiddenEditor?.Invoke(this, EventArgs.Empty); }
        void Grid_CurrentCellDirtyStateChanged(object sender, EventArgs e)
        {
            var g = Grid;
            if (g.IsCurrentCellDirty && g.CurrentCell is DataGridViewCheckBoxCell) g.CommitEdit(DataGridViewDataErrorContexts.Commit);
        }
        void Grid_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            // Mono's check-box cell toggles without making the cell dirty: the tick is pushed here, at once.
            var g = Grid;
            if (g.CurrentCell is DataGridViewCheckBoxCell c && c.EditingCellValueChanged) { g.EndEdit(); c.EditingCellValueChanged = false; }
        }
        internal virtual void OnCellClick(int rowHandle, GridColumn column, MouseEventArgs mouse) { }
        void Grid_CellClick(object sender, DataGridViewCellEventArgs e) { }
        void Grid_CellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            OnCellClick(e.RowIndex, Grid.Columns[e.ColumnIndex].Tag as GridColumn, new MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, 0));
        }
        void Grid_DoubleClick(object sender, EventArgs e) { RaiseDoubleClick(e); }
        void Grid_Click(object sender, EventArgs e) { RaiseClick(e); }
        void Grid_MouseDown(object sender, MouseEventArgs e) { RaiseMouseDown(e); }
        internal virtual void OnMouseUp(MouseEventArgs e) { }
        void Grid_MouseUp(object sender, MouseEventArgs e) { RaiseMouseUp(e); OnMouseUp(e); }
        void Grid_MouseMove(object sender, MouseEventArgs e) { RaiseMouseMove(e); }
        void Grid_KeyDown(object sender, KeyEventArgs e) { RaiseKeyDown(e); }
        void Grid_KeyUp(object sender, KeyEventArgs e) { RaiseKeyUp(e); }
        void Grid_KeyPress(object sender, KeyPressEventArgs e) { RaiseKeyPress(e); }
        void Grid_GotFocus(object sender, EventArgs e) { RaiseGotFocus(); }
        void Grid_DataError(object sender, DataGridViewDataErrorEventArgs e) { e.ThrowException = false; }
        void Grid_ColumnWidthChanged(object sender, DataGridViewColumnEventArgs e)
        {
            if (!_sync && e.Column.Tag is GridColumn c) { c.Width = e.Column.Width; RaiseLayout(); }
        }
        /// <summary>
        /// A left click always replaces the whole sort with this one column. Clicking toggles
        /// between ascending and descending, and the sort is never cleared. DevExpress adds a
        /// column to the sort on Shift-click and clears it on Ctrl-click; neither key is read here.
        /// </summary>
        void Grid_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.Button != MouseButtons.Left || !(Grid.Columns[e.ColumnIndex].Tag is GridColumn c) || !c.OptionsColumn.AllowSort) return;
            var next = c.SortOrder == ColumnSortOrder.Ascending ? ColumnSortOrder.Descending : ColumnSortOrder.Ascending;
            _updating++;
            foreach (var o in Columns) { o.SortOrder = ColumnSortOrder.None; o.SortIndex = -1; }
            c.SortIndex = 0; c.SortOrder = next;
            _updating--;
            foreach (DataGridViewColumn dc in Grid.Columns) dc.HeaderCell.SortGlyphDirection = SortOrder.None;
            Grid.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection = next == ColumnSortOrder.Ascending ? SortOrder.Ascending : SortOrder.Descending;
            Rebuild();
            RaiseLayout();
        }

        // ---------- layout, width ----------
        public void BestFitColumns() { _sync = true; try { Grid?.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells); } finally { _sync = false; } SyncWidths(); }
        /// <summary>
        /// The argument is ignored, so every row's cells count toward the width, unlike DevExpress,
        /// which can fit to the visible rows only.
        /// </summary>
        public void BestFitColumns(bool onlyVisibleRows) { BestFitColumns(); }
        internal void BestFitColumn(GridColumn c)
        {
            var g = Grid; if (g == null) return;
            foreach (DataGridViewColumn dc in g.Columns) if (dc.Tag == c) { g.AutoResizeColumn(dc.Index, DataGridViewAutoSizeColumnMode.AllCells); c.Width = dc.Width; }
        }
        void SyncWidths() { var g = Grid; if (g == null) return; foreach (DataGridViewColumn dc in g.Columns) if (dc.Tag is GridColumn c) c.Width = dc.Width; }

        /// <summary>
        /// Only each column's name, field name, visible index, width, sort order and sort index,
        /// plus the filter, are written, in this stub's own XML shape. DevExpress saves far more of
        /// the view in its own format, so the two kinds of files cannot be read by each other.
        /// </summary>
        public override void SaveLayoutToStream(Stream stream)
        {
            var x = new XElement("Layout", Columns.Select(c => new XElement("Column",
                new XAttribute("Name", c.Name ?? ""), new XAttribute("FieldName", c.FieldName ?? ""),
                new XAttribute("VisibleIndex", c.VisibleIndex), new XAttribute("Width", c.Width),
                new XAttribute("SortOrder", c.SortOrder), new XAttribute("SortIndex", c.SortIndex))),
                new XAttribute("Filter", _filter));
            x.Save(stream);
        }
        public override void RestoreLayoutFromStream(Stream stream)
        {
            XElement x;
            try { x = XElement.Load(stream); } catch (System.Xml.XmlException) { return; }
            _updating++;
            foreach (var e in x.Elements("Column"))
            {
                var c = Columns.FirstOrDefault(o => o.Name == (string)e.Attribute("Name")) ?? Columns[(string)e.Attribute("FieldName")];
                if (c == null) continue;
                c.VisibleIndex = (int)e.Attribute("VisibleIndex"); c.Width = (int)e.Attribute("Width");
                c.SortIndex = (int)e.Attribute("SortIndex");
                c.SortOrder = (ColumnSortOrder)Enum.Parse(typeof(ColumnSortOrder), (string)e.Attribute("SortOrder"));
            }
            _filter = (string)x.Attribute("Filter") ?? "";
            _updating--;
            if (IsMainView) BuildGridColumns();
        }

        // ---------- find panel ----------
        public bool IsFindPanelVisible { get; private set; }
        public void ShowFindPanel() { IsFindPanelVisible = true; }
        public void HideFindPanel() { IsFindPanelVisible = false; }
        public void ApplyFindFilter(string text) { FindFilterText = text ?? ""; }
        public void ClearColumnsFilter() { ActiveFilterString = ""; }
        /// <summary>
        /// A wait cursor stands in for the loading panel, which in DevExpress is an overlay drawn
        /// over the grid.
        /// </summary>
        public void ShowLoadingPanel() { if (GridControl != null) GridControl.Cursor = Cursors.WaitCursor; }
        public void HideLoadingPanel() { if (GridControl != null) GridControl.Cursor = Cursors.Default; }

        // ---------- export and print ----------
        internal IList<GridColumn> ExportColumns() { return VisibleColumns.ToList(); }
        internal IEnumerable<int> ExportRows() { return Enumerable.Range(0, _visible.Count); }
        internal string ExportText(int rowHandle, GridColumn c) { return GetRowCellDisplayText(rowHandle, c); }
        public override void ExportToXlsx(string filePath) { XtraPrinting.GridExporter.ToXlsx(this, filePath); }
        /// <summary>
        /// The same xlsx output as ExportToXlsx is written, unlike DevExpress, which writes the
        /// older XLS format here.
        /// </summary>
        public override void ExportToXls(string filePath) { XtraPrinting.GridExporter.ToXlsx(this, filePath); }
        public override void ExportToCsv(string filePath) { XtraPrinting.GridExporter.ToDelimited(this, filePath, ","); }
        public override void ExportToText(string filePath) { XtraPrinting.GridExporter.ToDelimited(this, filePath, "\t"); }
        public override void ExportToPdf(string filePath) { XtraPrinting.GridExporter.ToPdf(this, filePath); }
        public override void ExportToHtml(string filePath) { XtraPrinting.GridExporter.ToHtml(this, filePath); }
        public override void ShowPrintPreview() { XtraPrinting.GridExporter.Preview(this); }
        public override void Print() { XtraPrinting.GridExporter.Print(this); }
    }
}
