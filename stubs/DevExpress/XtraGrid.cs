// Stands in for DevExpress WinForms: DevExpress.XtraGrid (GridControl, levels, summaries, format rules) and
// DevExpress.XtraGrid.Columns. Own code on System.Windows.Forms: the grid control hosts a DataGridView that its
// MainView (Views/Grid) fills from the DataSource.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid
{
    /// <summary>
    /// GridControl hosts a DataGridView and a footer label, raises the grid's mouse and key events
    /// as its own, and hands data loading to its MainView. Setting DataSource or DataMember asks
    /// the view to refresh, but not while BeginInit or BeginUpdate calls are open; the last EndInit
    /// or EndUpdate then refreshes. Columns, level nodes and views link back to their view, parent
    /// or grid when added. Edits to captions, visibility and edit options, and summaries added
    /// through the Add overloads, notify the owning view.
    /// </summary>
    public class GridControl : UserControl, ISupportInitialize
    {
        public const int InvalidRowHandle = int.MinValue;
        public const int NewItemRowHandle = int.MinValue + 1;
        public const int AutoFilterRowHandle = int.MinValue + 2;

        internal readonly DataGridView Grid;
        internal readonly Label Footer;
        object _dataSource; string _dataMember = ""; BaseView _mainView; int _init;

        public GridControl()
        {
            Grid = new DataGridView
            {
                Dock = DockStyle.Fill, VirtualMode = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
                AllowUserToResizeRows = false, AutoGenerateColumns = false, RowHeadersWidth = 24,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false,
                BackgroundColor = SystemColors.Window, EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            };
            Footer = new Label { Dock = DockStyle.Bottom, Height = 20, Visible = false, TextAlign = ContentAlignment.MiddleLeft, BorderStyle = BorderStyle.FixedSingle };
            Controls.Add(Grid);
            Controls.Add(Footer);
            // The control's own mouse/key events come from the DataGridView it hosts.
            Grid.Click += (s, e) => OnClick(e);
            Grid.DoubleClick += (s, e) => OnDoubleClick(e);
            Grid.MouseDown += (s, e) => OnMouseDown(e);
            Grid.MouseUp += (s, e) => OnMouseUp(e);
            Grid.KeyDown += (s, e) => OnKeyDown(e);
            Grid.KeyUp += (s, e) => OnKeyUp(e);
            ViewCollection = new ViewRepositoryCollection(this);
            LevelTree = new GridLevelTree();
            RepositoryItems = new XtraEditors.Repository.RepositoryItemCollection();
            EmbeddedNavigator = new ControlNavigator();
        }

        public object DataSource { get { return _dataSource; } set { _dataSource = value; RefreshDataSource(); } }
        public string DataMember { get { return _dataMember; } set { _dataMember = value ?? ""; RefreshDataSource(); } }

        public BaseView MainView
        {
            get { return _mainView; }
            set
            {
                if (_mainView == value) return;
                _mainView?.Detach();
                _mainView = value;
                if (value == null) return;
                value.GridControl = this;
                if (!ViewCollection.Contains(value)) ViewCollection.Add(value);
                value.Attach();
            }
        }
        public BaseView DefaultView { get { return _mainView; } }
        /// <summary>
        /// The setter ignores its value and the getter returns MainView, unlike DevExpress, where
        /// setting FocusedView moves focus to that view, such as an opened detail view.
        /// </summary>
        public BaseView FocusedView { get { return _mainView; } set { } }
        public ViewRepositoryCollection ViewCollection { get; }
        public ViewRepositoryCollection Views { get { return ViewCollection; } }
        public GridLevelTree LevelTree { get; }
        public XtraEditors.Repository.RepositoryItemCollection RepositoryItems { get; }
        public ControlNavigator EmbeddedNavigator { get; }
        /// <summary>
        /// Only stored here; the stub shows no navigator, unlike DevExpress, which displays the
        /// navigator bar at the bottom of the grid when this is true.
        /// </summary>
        public bool UseEmbeddedNavigator { get; set; }
        public object MenuManager { get; set; }
        public bool ShowOnlyPredefinedDetails { get; set; }
        internal bool IsInitializing { get { return _init > 0; } }

        public void RefreshDataSource() { if (_init == 0) _mainView?.RefreshData(); }
        public void ForceInitialize() { RefreshDataSource(); }
        public void BeginUpdate() { _init++; }
        public void EndUpdate() { if (_init > 0) _init--; RefreshDataSource(); }
        public void BeginInit() { _init++; }
        public void EndInit() { if (_init > 0) _init--; RefreshDataSource(); }

        public void ShowPrintPreview() { _mainView?.ShowPrintPreview(); }
        /// <summary>
        /// Falls back to the same preview as ShowPrintPreview, unlike DevExpress, which opens a
        /// ribbon-style print preview window.
        /// </summary>
        public void ShowRibbonPrintPreview() { _mainView?.ShowPrintPreview(); }
        public void Print() { _mainView?.Print(); }
        public void ExportToXlsx(string filePath) { _mainView?.ExportToXlsx(filePath); }
        public void ExportToXlsx(string filePath, XtraPrinting.XlsxExportOptions options) { _mainView?.ExportToXlsx(filePath, options); }
        public void ExportToXls(string filePath) { _mainView?.ExportToXls(filePath); }
        public void ExportToXls(string filePath, XtraPrinting.XlsExportOptions options) { _mainView?.ExportToXls(filePath, options); }
        public void ExportToCsv(string filePath) { _mainView?.ExportToCsv(filePath); }
        public void ExportToText(string filePath) { _mainView?.ExportToText(filePath); }
        public void ExportToPdf(string filePath) { _mainView?.ExportToPdf(filePath); }
        public void ExportToHtml(string filePath) { _mainView?.ExportToHtml(filePath); }
    }

    /// <summary>The grid's embedded navigator bar: kept as settings only.</summary>
    public class ControlNavigator
    {
        public Padding Margin { get; set; }
        public bool Visible { get; set; }
    }

    public class ViewRepositoryCollection : List<BaseView>
    {
        readonly GridControl _owner;
        internal ViewRepositoryCollection(GridControl owner) { _owner = owner; }
        public new void Add(BaseView view) { base.Add(view); if (view.GridControl == null) view.GridControl = _owner; }
        public void AddRange(BaseView[] views) { foreach (var v in views) if (!Contains(v)) Add(v); }
    }

    public class GridLevelNode
    {
        public GridLevelNode() { Nodes = new GridLevelNodeCollection(this); }
        public BaseView LevelTemplate { get; set; }
        public string RelationName { get; set; }
        public GridLevelNodeCollection Nodes { get; }
        public GridLevelNode Parent { get; internal set; }
        public bool HasChildren { get { return Nodes.Count > 0; } }
    }
    public class GridLevelTree : GridLevelNode { }
    public class GridLevelNodeCollection : List<GridLevelNode>
    {
        readonly GridLevelNode _owner;
        internal GridLevelNodeCollection(GridLevelNode owner) { _owner = owner; }
        public new void Add(GridLevelNode node) { node.Parent = _owner; base.Add(node); }
        public GridLevelNode Add(string relationName, BaseView template)
        {
            var n = new GridLevelNode { RelationName = relationName, LevelTemplate = template };
            Add(n); return n;
        }
        public void AddRange(GridLevelNode[] nodes) { foreach (var n in nodes) Add(n); }
    }

    public enum ColumnSortMode { Default, Value, DisplayText, Custom }

    public class GridSummaryItem
    {
        public GridSummaryItem() { }
        public GridSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat)
        { SummaryType = summaryType; FieldName = fieldName; DisplayFormat = displayFormat; }
        public SummaryItemType SummaryType { get; set; } = SummaryItemType.None;
        public string FieldName { get; set; } = "";
        public string DisplayFormat { get; set; } = "";
        public object Tag { get; set; }
        object _value;
        internal Views.Base.ColumnView Owner;
        public object SummaryValue { get { Owner?.EnsureSummaries(); return _value; } internal set { _value = value; } }
        public string GetDisplayText(object value)
        {
            if (value == null) return "";
            var f = DisplayFormat;
            if (string.IsNullOrEmpty(f)) return Convert.ToString(value);
            try { return f.Contains("{0") ? string.Format(f, value) : string.Format("{0:" + f + "}", value); }
            catch (FormatException) { return Convert.ToString(value); }
        }
        public string SummaryText { get { return GetDisplayText(SummaryValue); } }
    }
    public class GridColumnSummaryItem : GridSummaryItem
    {
        public GridColumnSummaryItem() { }
        public GridColumnSummaryItem(SummaryItemType summaryType) { SummaryType = summaryType; }
        public GridColumnSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat)
            : base(summaryType, fieldName, displayFormat) { }
        public GridColumnSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat, object tag)
            : base(summaryType, fieldName, displayFormat) { Tag = tag; }
    }
    public class GridGroupSummaryItem : GridSummaryItem
    {
        public GridGroupSummaryItem() { }
        public GridGroupSummaryItem(SummaryItemType summaryType, string fieldName, GridColumn showInGroupColumnFooter, string displayFormat)
            : base(summaryType, fieldName, displayFormat) { ShowInGroupColumnFooter = showInGroupColumnFooter; }
        public GridColumn ShowInGroupColumnFooter { get; set; }
    }
    public class GridSummaryItemCollection : List<GridSummaryItem>
    {
        public void AddRange(GridSummaryItem[] items) { base.AddRange(items); }
        public GridSummaryItem Add(SummaryItemType type, string fieldName, string displayFormat)
        { var i = new GridSummaryItem(type, fieldName, displayFormat); Add(i); return i; }
    }
    public class GridGroupSummaryItemCollection : GridSummaryItemCollection { }

    /// <summary>A conditional format of a grid view; its rule is kept as designed.</summary>
    public class GridFormatRule
    {
        public string Name { get; set; } = "";
        public bool ApplyToRow { get; set; }
        public bool Enabled { get; set; } = true;
        public GridColumn Column { get; set; }
        public GridColumn ColumnApplyTo { get; set; }
        public object Rule { get; set; }
    }
    public class GridFormatRuleCollection : List<GridFormatRule>
    {
        public GridFormatRule this[string name] { get { return this.FirstOrDefault(r => r.Name == name); } }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public enum AutoFilterCondition { Default, Like, Equals, Contains, BeginsWith, EndsWith, DoesNotContain, DoesNotEqual, Greater, GreaterOrEqual, Less, LessOrEqual }

    public class OptionsColumn
    {
        internal GridColumn Owner;
        bool _allowEdit = true, _readOnly;
        public bool AllowEdit { get { return _allowEdit; } set { _allowEdit = value; Owner?.View?.ColumnsChanged(); } }
        public bool AllowFocus { get; set; } = true;
        public bool ReadOnly { get { return _readOnly; } set { _readOnly = value; Owner?.View?.ColumnsChanged(); } }
        public bool AllowSort { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool FixedWidth { get; set; }
        public bool ShowCaption { get; set; } = true;
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool AllowShowHide { get; set; } = true;
        public bool Printable { get; set; } = true;
    }
    public class OptionsColumnFilter
    {
        public AutoFilterCondition AutoFilterCondition { get; set; }
        public bool AllowFilter { get; set; } = true;
        public bool AllowAutoFilter { get; set; } = true;
        public bool ImmediateUpdateAutoFilter { get; set; } = true;
    }

    public class GridColumn : Component
    {
        int _visibleIndex = -1; ColumnSortOrder _sortOrder;
        string _caption;
        public GridColumn() { Summary = new GridColumnSummaryItemCollection(this); OptionsColumn.Owner = this; }
        public string Name { get; set; } = "";
        public string FieldName { get; set; } = "";
        public string Caption
        {
            get { return string.IsNullOrEmpty(_caption) ? FieldName : _caption; }
            set { _caption = value; View?.ColumnsChanged(); }
        }
        public string CustomizationCaption { get; set; }
        public string ToolTip { get; set; }
        public object Tag { get; set; }
        public ColumnView View { get; internal set; }
        public int AbsoluteIndex { get { return View == null ? -1 : View.Columns.IndexOf(this); } }
        public bool Visible
        {
            get { return _visibleIndex >= 0; }
            set
            {
                if (value == Visible) return;
                _visibleIndex = value ? (View == null ? 0 : View.Columns.Count(c => c.Visible)) : -1;
                View?.ColumnsChanged();
            }
        }
        public int VisibleIndex { get { return _visibleIndex; } set { _visibleIndex = value < 0 ? -1 : value; View?.ColumnsChanged(); } }
        public int Width { get; set; } = 75;
        public int MinWidth { get; set; } = 20;
        public int MaxWidth { get; set; }
        public XtraEditors.Repository.RepositoryItem ColumnEdit { get; set; }
        public UnboundColumnType UnboundType { get; set; }
        public string UnboundExpression { get; set; }
        public Utils.FormatInfo DisplayFormat { get; } = new Utils.FormatInfo();
        public ColumnSortMode SortMode { get; set; }
        public ColumnSortOrder SortOrder { get { return _sortOrder; } set { _sortOrder = value; if (SortIndex < 0 && value != ColumnSortOrder.None) SortIndex = 0; View?.DataChanged(); } }
        public int SortIndex { get; set; } = -1;
        public int GroupIndex { get; set; } = -1;
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        public Utils.AppearanceObject AppearanceCell { get; } = new Utils.AppearanceObject();
        public Utils.AppearanceObject AppearanceHeader { get; } = new Utils.AppearanceObject();
        public GridColumnSummaryItemCollection Summary { get; }
        public GridColumnSummaryItem SummaryItem
        {
            get { if (Summary.Count == 0) Summary.Add(new GridColumnSummaryItem { FieldName = FieldName }); return Summary[0]; }
        }
        public string SummaryText { get { return Summary.Count == 0 ? "" : Summary[0].SummaryText; } }
        public Type ColumnType { get { return View == null ? typeof(object) : View.GetColumnType(this); } }
        public void BestFit() { View?.BestFitColumn(this); }
        public void Group() { if (GroupIndex < 0 && View != null) GroupIndex = View.Columns.Count(c => c.GroupIndex >= 0); }
        public override string ToString() { return Caption; }
    }

    public class GridColumnCollection : List<GridColumn>
    {
        readonly ColumnView _view;
        public GridColumnCollection(ColumnView view) { _view = view; }
        public GridColumn this[string fieldName]
        {
            get { return this.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)); }
        }
        public GridColumn ColumnByFieldName(string fieldName) { return this[fieldName]; }
        public GridColumn ColumnByName(string name) { return this.FirstOrDefault(c => c.Name == name); }
        public new IEnumerable<GridColumn> Reverse() { return Enumerable.Reverse(this); }
        public new void Add(GridColumn column) { column.View = _view; base.Add(column); _view?.ColumnsChanged(); }
        public GridColumn Add() { var c = new GridColumn(); Add(c); return c; }
        public void AddRange(GridColumn[] columns) { foreach (var c in columns) { c.View = _view; base.Add(c); } _view?.ColumnsChanged(); }
        public GridColumn AddField(string fieldName) { var c = new GridColumn { FieldName = fieldName, Name = "col" + fieldName }; Add(c); return c; }
        public GridColumn AddVisible(string fieldName) { var c = AddField(fieldName); c.Visible = true; return c; }
        public GridColumn AddVisible(string fieldName, string caption) { var c = AddVisible(fieldName); c.Caption = caption; return c; }
        public new void Remove(GridColumn column) { base.Remove(column); _view?.ColumnsChanged(); }
        public new void RemoveAt(int index) { base.RemoveAt(index); _view?.ColumnsChanged(); }
        public new void Clear() { base.Clear(); _view?.ColumnsChanged(); }
    }

    public class GridColumnSummaryItemCollection : List<GridColumnSummaryItem>
    {
        readonly GridColumn _column;
        internal GridColumnSummaryItemCollection(GridColumn column) { _column = column; }
        public void AddRange(GridSummaryItem[] items)
        {
            foreach (var i in items)
                Add(i as GridColumnSummaryItem ?? new GridColumnSummaryItem(i.SummaryType, i.FieldName, i.DisplayFormat));
            _column.View?.DataChanged();
        }
        public GridColumnSummaryItem Add(SummaryItemType type, string fieldName, string displayFormat)
        { var i = new GridColumnSummaryItem(type, fieldName, displayFormat); Add(i); _column.View?.DataChanged(); return i; }
        public GridColumnSummaryItem Add(SummaryItemType type) { return Add(type, _column.FieldName, ""); }
    }

    public class GridColumnSortInfo
    {
        public GridColumnSortInfo() { }
        public GridColumnSortInfo(GridColumn column, ColumnSortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridColumn Column { get; set; }
        public ColumnSortOrder SortOrder { get; set; }
    }
    public class GridColumnSortInfoCollection : List<GridColumnSortInfo>
    {
        readonly ColumnView _view;
        internal GridColumnSortInfoCollection(ColumnView view) { _view = view; }
        public void AddRange(GridColumnSortInfo[] infos)
        {
            foreach (var i in infos) Add(i);
            _view?.DataChanged();
        }
        public new void Add(GridColumnSortInfo info)
        {
            base.Add(info);
            if (info.Column != null) { info.Column.SortIndex = Count - 1; info.Column.SortOrder = info.SortOrder; }
        }
        public GridColumnSortInfo Add(GridColumn column, ColumnSortOrder order) { var i = new GridColumnSortInfo(column, order); Add(i); _view?.DataChanged(); return i; }
        public new void Clear() { foreach (var i in this) if (i.Column != null) { i.Column.SortIndex = -1; i.Column.SortOrder = ColumnSortOrder.None; } base.Clear(); _view?.DataChanged(); }
    }
}
