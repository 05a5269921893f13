// Stands in for DevExpress WinForms: DevExpress.XtraGrid.Views.Grid (GridView, its options and events),
// .Views.Grid.ViewInfo (GridHitInfo), .Views.BandedGrid, .Views.Layout, .Menu, .EditForm, .Blending and the other
// grid namespaces the files import. Own code on System.Windows.Forms (the grid control's DataGridView).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum GridMultiSelectMode { RowSelect, CellSelect, CheckBoxRowSelect }
    public enum GroupFooterShowMode { Hidden, VisibleIfExpanded, VisibleAlways }
    public enum GridBestFitMode { Default, Fast, Full }
    public enum NewItemRowPosition { None, Top, Bottom }
    public enum ShowFilterPanelMode { Default, ShowAlways, Never }
    public enum GridMenuType { User, Summary, Column, Group, Row, AutoFilter }

    public class GridOptionsSelection
    {
        internal Action Changed;
        bool _multi; GridMultiSelectMode _mode;
        public bool MultiSelect { get { return _multi; } set { _multi = value; Changed?.Invoke(); } }
        public GridMultiSelectMode MultiSelectMode { get { return _mode; } set { _mode = value; Changed?.Invoke(); } }
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool EnableAppearanceHideSelection { get; set; } = true;
        public bool ShowCheckBoxSelectorInGroupRow { get; set; }
        public bool ShowCheckBoxSelectorInColumnHeader { get; set; } = true;
        public bool CheckBoxSelectorColumnWidth { get; set; }
        public bool InvertSelection { get; set; }
        public bool UseIndicatorForSelection { get; set; } = true;
        public Utils.DefaultBoolean ResetSelectionClickOutsideCheckboxSelector { get; set; }
    }
    public class GridOptionsView
    {
        internal Action Changed;
        bool _footer;
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowFooter { get { return _footer; } set { _footer = value; Changed?.Invoke(); } }
        public bool ShowAutoFilterRow { get; set; }
        public bool ColumnAutoWidth { get; set; } = true;
        public bool RowAutoHeight { get; set; }
        bool _preview;
        public bool ShowPreview { get { return _preview; } set { _preview = value; Changed?.Invoke(); } }
        public bool AutoCalcPreviewLineCount { get; set; }
        public bool ShowViewCaption { get; set; }
        public bool ShowIndicator { get; set; } = true;
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowHorizontalLines { get; set; } = true;
        public bool ShowVerticalLines { get; set; } = true;
        public bool ShowDetailButtons { get; set; } = true;
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public bool ShowGroupedColumns { get; set; }
        public bool ColumnHeaderAutoHeight { get; set; }
        public GroupFooterShowMode GroupFooterShowMode { get; set; } = GroupFooterShowMode.VisibleIfExpanded;
        public GridBestFitMode BestFitMode { get; set; }
        public NewItemRowPosition NewItemRowPosition { get; set; }
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public bool AllowCellMerge { get; set; }
        public bool ShowButtonMode { get; set; }
    }
    public class GridOptionsCustomization
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowColumnMoving { get; set; } = true;
        public bool AllowColumnResizing { get; set; } = true;
        public bool AllowQuickHideColumns { get; set; } = true;
        public bool AllowRowSizing { get; set; }
    }
    public class GridOptionsPrint : ViewPrintOptionsBase { }
    public class GridOptionsMenu : ViewMenuOptions { }
    public class GridOptionsDetail
    {
        public bool EnableMasterViewMode { get; set; } = true;
        public bool ShowDetailTabs { get; set; } = true;
        public bool AllowExpandEmptyDetails { get; set; }
        public bool SmartDetailExpand { get; set; } = true;
    }
    public class GridOptionsNavigation
    {
        public bool AutoFocusNewRow { get; set; }
        public bool EnterMoveNextColumn { get; set; }
        public bool AutoMoveRowFocus { get; set; } = true;
    }
    public class GridOptionsFilter
    {
        public bool AllowFilterEditor { get; set; } = true;
        public bool AllowColumnMRUFilterList { get; set; } = true;
        public bool AllowMRUFilterList { get; set; } = true;
    }

    /// <summary>The appearances of a view's parts: each is an AppearanceObject kept as set.</summary>
    public class GridViewAppearances
    {
        readonly Dictionary<string, Utils.AppearanceObject> _items = new Dictionary<string, Utils.AppearanceObject>();
        Utils.AppearanceObject Get(string n) { Utils.AppearanceObject a; if (!_items.TryGetValue(n, out a)) _items[n] = a = new Utils.AppearanceObject(); return a; }
        public Utils.AppearanceObject ViewCaption { get { return Get("ViewCaption"); } }
        public Utils.AppearanceObject GroupFooter { get { return Get("GroupFooter"); } }
        public Utils.AppearanceObject FooterPanel { get { return Get("FooterPanel"); } }
        public Utils.AppearanceObject HeaderPanel { get { return Get("HeaderPanel"); } }
        public Utils.AppearanceObject Row { get { return Get("Row"); } }
        public Utils.AppearanceObject EvenRow { get { return Get("EvenRow"); } }
        public Utils.AppearanceObject OddRow { get { return Get("OddRow"); } }
        public Utils.AppearanceObject FocusedRow { get { return Get("FocusedRow"); } }
        public Utils.AppearanceObject FocusedCell { get { return Get("FocusedCell"); } }
        public Utils.AppearanceObject SelectedRow { get { return Get("SelectedRow"); } }
        public Utils.AppearanceObject GroupRow { get { return Get("GroupRow"); } }
        public Utils.AppearanceObject GroupPanel { get { return Get("GroupPanel"); } }
        public Utils.AppearanceObject Preview { get { return Get("Preview"); } }
        public Utils.AppearanceObject Empty { get { return Get("Empty"); } }
        public Utils.AppearanceObject Lines { get { return Get("Lines"); } }
    }

    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, Utils.AppearanceObject appearance) { RowHandle = rowHandle; Appearance = appearance; }
        public int RowHandle { get; }
        public Utils.AppearanceObject Appearance { get; }
        public bool HighPriority { get; set; }
        public GridRowCellState State { get; internal set; }
    }
    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);
    [Flags] public enum GridRowCellState { Default = 0, Focused = 1, Selected = 2, GridFocused = 4 }

    public class RowCellStyleEventArgs : EventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, GridColumn column, object cellValue, Utils.AppearanceObject appearance)
        { RowHandle = rowHandle; Column = column; CellValue = cellValue; Appearance = appearance; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object CellValue { get; }
        public Utils.AppearanceObject Appearance { get; }
    }
    public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);

    public class RowCellClickEventArgs : MouseEventArgs
    {
        public RowCellClickEventArgs(MouseEventArgs e, int rowHandle, GridColumn column, object cellValue)
            : base(e.Button, e.Clicks, e.X, e.Y, e.Delta) { RowHandle = rowHandle; Column = column; CellValue = cellValue; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object CellValue { get; }
        public bool Handled { get; set; }
        public Point Location { get { return new Point(X, Y); } }
    }
    public delegate void RowCellClickEventHandler(object sender, RowCellClickEventArgs e);

    public class PopupMenuShowingEventArgs : EventArgs
    {
        public PopupMenuShowingEventArgs(GridMenuType menuType, global::DevExpress.XtraGrid.Menu.GridViewMenu menu, GridHitInfo hitInfo, Point point)
        { MenuType = menuType; Menu = menu; HitInfo = hitInfo; Point = point; }
        public GridMenuType MenuType { get; }
        public global::DevExpress.XtraGrid.Menu.GridViewMenu Menu { get; }
        public GridHitInfo HitInfo { get; }
        public Point Point { get; }
        public bool Allow { get; set; } = true;
    }
    public delegate void PopupMenuShowingEventHandler(object sender, PopupMenuShowingEventArgs e);

    /// <summary>The grid view: a ColumnView shown as rows and columns in the grid control's DataGridView.</summary>
    public class GridView : ColumnView
    {
        public GridView() { OptionsSelection.Changed = ColumnsChanged; OptionsView.Changed = ColumnsChanged; }
        public GridView(GridControl grid) : this() { GridControl = grid; }

        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsPrint OptionsPrint { get; } = new GridOptionsPrint();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridOptionsDetail OptionsDetail { get; } = new GridOptionsDetail();
        public GridOptionsNavigation OptionsNavigation { get; } = new GridOptionsNavigation();
        public GridOptionsFilter OptionsFilter { get; } = new GridOptionsFilter();
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        public GridViewAppearances AppearancePrint { get; } = new GridViewAppearances();
        public GridGroupSummaryItemCollection GroupSummary { get; } = new GridGroupSummaryItemCollection();
        public string PreviewFieldName { get; set; } = "";
        public int DetailHeight { get; set; } = 350;
        public Rectangle CustomizationFormBounds { get; set; }
        public int RowHeight { get; set; } = -1;
        // Grouping is not shown by this stand-in: the rows stay flat, so no column counts as grouped.
        public int GroupCount { get { return 0; } set { } }
        public XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public string GroupPanelText { get; set; }
        public string NewItemRowText { get; set; }
        public int TopRowIndex { get { return Grid?.FirstDisplayedScrollingRowIndex ?? 0; } set { if (Grid != null && value >= 0 && value < Grid.RowCount) Grid.FirstDisplayedScrollingRowIndex = value; } }

        public event RowStyleEventHandler RowStyle;
        public event RowCellStyleEventHandler RowCellStyle;
        public event RowCellClickEventHandler RowCellClick;
        /// <summary>
        /// CustomDrawCell and the CustomDrawColumnHeader, CustomDrawGroupRow, CustomDrawFooterCell,
        /// CustomDrawRowIndicator and MasterRowExpanded events below are declared, but this stub
        /// never raises them. DevExpress raises the draw events while it paints those parts, and
        /// MasterRowExpanded when a detail view opens.
        /// </summary>
        public event RowCellCustomDrawEventHandler CustomDrawCell;
        public event PopupMenuShowingEventHandler PopupMenuShowing;
        public event EventHandler CustomDrawColumnHeader;
        public event EventHandler CustomDrawGroupRow;
        public event EventHandler CustomDrawFooterCell;
        public event EventHandler CustomDrawRowIndicator;
        public event EventHandler MasterRowExpanded;

        internal override IEnumerable<GridSummaryItem> GroupSummaryItems() { return GroupSummary; }
        internal override bool MultiSelectActive { get { return OptionsSelection.MultiSelect; } }
        internal override bool CheckBoxSelectActive { get { return OptionsSelection.MultiSelect && OptionsSelection.MultiSelectMode == GridMultiSelectMode.CheckBoxRowSelect; } }
        protected override bool FooterVisible { get { return OptionsView.ShowFooter; } }

        internal override void ApplyGridOptions(DataGridView g)
        {
            g.MultiSelect = OptionsSelection.MultiSelect && !CheckBoxSelectActive;
            g.ReadOnly = false;
            g.RowHeadersVisible = OptionsView.ShowIndicator;
            g.ColumnHeadersVisible = OptionsView.ShowColumnHeaders;
            try { g.AutoSizeColumnsMode = OptionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None; }
            catch (InvalidOperationException) { }
            g.AutoSizeRowsMode = OptionsView.RowAutoHeight ? DataGridViewAutoSizeRowsMode.AllCells : DataGridViewAutoSizeRowsMode.None;
            if (OptionsView.RowAutoHeight) g.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            // The preview: each row one line taller, with PreviewFieldName's text drawn in that line.
            int preview = OptionsView.ShowPreview && !string.IsNullOrEmpty(PreviewFieldName) ? g.Font.Height + 4 : 0;
            g.RowTemplate.Height = new DataGridViewRow().Height + preview;
            g.RowsDefaultCellStyle.Padding = new Padding(0, 0, 0, preview);
            g.RowPostPaint -= PaintPreview;
            if (preview > 0) g.RowPostPaint += PaintPreview;
            if (OptionsView.ColumnAutoWidth)
                foreach (DataGridViewColumn c in g.Columns) if (c.Tag is GridColumn gc) { c.FillWeight = Math.Max(1, gc.Width); if (gc.OptionsColumn.FixedWidth) c.AutoSizeMode = DataGridViewAutoSizeColumnMode.None; }
                    else c.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
        }

        void PaintPreview(object sender, DataGridViewRowPostPaintEventArgs e)
        {
            var g = (DataGridView)sender; int h = g.RowsDefaultCellStyle.Padding.Bottom, x = g.RowHeadersVisible ? g.RowHeadersWidth : 0;
            var color = (e.State & DataGridViewElementStates.Selected) != 0 ? SystemColors.HighlightText : SystemColors.ControlText;
            TextRenderer.DrawText(e.Graphics, Convert.ToString(GetRowCellValue(e.RowIndex, PreviewFieldName)), g.Font,
                new Rectangle(e.RowBounds.X + x + 4, e.RowBounds.Bottom - h, e.RowBounds.Width - x - 4, h), color, TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }

        /// <summary>
        /// RowStyle is raised once for each cell the DataGridView formats, not once per row as
        /// DevExpress raises it. Its State is only Selected or Default, whereas DevExpress also
        /// sets the Focused and GridFocused flags.
        /// </summary>
        internal override void StyleCell(int rowHandle, GridColumn column, DataGridViewCellStyle style)
        {
            if (RowStyle != null)
            {
                var defaults = new Utils.AppearanceObject();
                var e = new RowStyleEventArgs(rowHandle, new Utils.AppearanceObject()) { State = IsRowSelected(rowHandle) ? GridRowCellState.Selected : GridRowCellState.Default };
                RowStyle(this, e);
                ApplyAppearance(e.Appearance, defaults, style);
            }
            if (RowCellStyle != null && column != null)
            {
                var defaults = new Utils.AppearanceObject();
                var e = new RowCellStyleEventArgs(rowHandle, column, GetRowCellValue(rowHandle, column), new Utils.AppearanceObject());
                RowCellStyle(this, e);
                ApplyAppearance(e.Appearance, defaults, style);
            }
        }

        internal override void OnCellClick(int rowHandle, GridColumn column, MouseEventArgs mouse)
        {
            if (column == null) return;
            RowCellClick?.Invoke(this, new RowCellClickEventArgs(mouse, rowHandle, column, GetRowCellValue(rowHandle, column)));
        }

        /// <summary>
        /// With no PopupMenuShowing handler, no menu appears at all. The menu also starts empty, so
        /// it shows only the items a handler adds. DevExpress fills its column and footer menus
        /// with its own items before raising the event.
        /// </summary>
        internal override void OnMouseUp(MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Right || PopupMenuShowing == null) return;
            var hit = CalcHitInfo(e.Location);
            if (hit.InRow && IsValidRowHandle(hit.RowHandle)) FocusedRowHandle = hit.RowHandle;
            var type = hit.InColumnPanel ? GridMenuType.Column : hit.InRow ? GridMenuType.Row : hit.InFooter ? GridMenuType.Summary : GridMenuType.User;
            var menu = new global::DevExpress.XtraGrid.Menu.GridViewMenu(this);
            var args = new PopupMenuShowingEventArgs(type, menu, hit, e.Location);
            PopupMenuShowing(this, args);
            if (args.Allow && menu.Items.Count > 0) menu.Show(GridControl.Grid, e.Location);
        }

        /// <summary>
        /// This stub never reports the footer, the group panel, the filter panel, scroll bars or
        /// group rows. Any point outside the cells and headers counts as EmptyRow, and InGroupRow,
        /// InGroupPanel and InFilterPanel stay false.
        /// </summary>
        public GridHitInfo CalcHitInfo(Point pt)
        {
            var info = new GridHitInfo { HitPoint = pt, View = this };
            var g = Grid;
            if (g == null) return info;
            var ptGrid = g.Parent == GridControl ? new Point(pt.X - g.Left, pt.Y - g.Top) : pt;
            var h = g.HitTest(ptGrid.X, ptGrid.Y);
            switch (h.Type)
            {
                case DataGridViewHitTestType.Cell:
                    info.RowHandle = h.RowIndex; info.Column = g.Columns[h.ColumnIndex].Tag as GridColumn;
                    info.HitTest = info.Column == null && g.Columns[h.ColumnIndex].Tag == SelectColumnTag ? GridHitTest.RowIndicator : GridHitTest.RowCell; break;
                case DataGridViewHitTestType.RowHeader:
                    info.RowHandle = h.RowIndex; info.HitTest = GridHitTest.RowIndicator; break;
                case DataGridViewHitTestType.ColumnHeader:
                    info.Column = g.Columns[h.ColumnIndex].Tag as GridColumn; info.HitTest = GridHitTest.Column; break;
                case DataGridViewHitTestType.TopLeftHeader:
                    info.HitTest = GridHitTest.ColumnPanel; break;
                default:
                    info.HitTest = GridHitTest.EmptyRow; break;
            }
            return info;
        }
        public GridHitInfo CalcHitInfo(int x, int y) { return CalcHitInfo(new Point(x, y)); }

        public override bool IsGroupRow(int rowHandle) { return false; }
        public void ExpandAllGroups() { }
        public void CollapseAllGroups() { }
        public void ExpandGroupRow(int rowHandle) { }
        public void CollapseGroupRow(int rowHandle) { }
        /// <summary>
        /// Expanding and collapsing master rows does nothing here, and GetRowExpanded always gives
        /// false. DevExpress opens and closes the row's detail view.
        /// </summary>
        public void ExpandMasterRow(int rowHandle) { }
        public void CollapseMasterRow(int rowHandle) { }
        public bool GetRowExpanded(int rowHandle) { return false; }
        /// <summary>
        /// With no group rows, the parent handle is always invalid and the child count is always 0.
        /// In DevExpress these give the group row and its number of child rows.
        /// </summary>
        public int GetParentRowHandle(int rowHandle) { return GridControl.InvalidRowHandle; }
        public int GetChildRowCount(int rowHandle) { return 0; }
        public void ClearGrouping() { foreach (var c in Columns) c.GroupIndex = -1; }
        public void ClearSorting() { SortInfo.Clear(); }
        /// <summary>
        /// No customization form is shown by this stub, unlike DevExpress, which opens its column
        /// customization window.
        /// </summary>
        public void ShowCustomization() { }
        public void HideCustomization() { }
        /// <summary>
        /// The caption line is always written first, and CopyToClipboardWithColumnHeaders is never
        /// read, whereas DevExpress leaves the headers out when that option is off.
        /// </summary>
        public void CopyToClipboard()
        {
            var cols = ExportColumns();
            var lines = new List<string> { string.Join("\t", cols.Select(c => c.Caption)) };
            lines.AddRange(GetSelectedRows().Select(h => string.Join("\t", cols.Select(c => ExportText(h, c)))));
            Clipboard.SetText(string.Join(Environment.NewLine, lines));
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public enum GridHitTest { None, RowCell, Row, RowIndicator, Column, ColumnPanel, ColumnButton, GroupPanel, Footer, RowFooter, EmptyRow, FilterPanel, RowPreview, RowDetail, RowGroupCheckSelector, ColumnEdge, VScrollBar, HScrollBar }

    public class GridHitInfo
    {
        public int RowHandle { get; internal set; } = GridControl.InvalidRowHandle;
        public GridColumn Column { get; internal set; }
        public GridHitTest HitTest { get; internal set; }
        public Point HitPoint { get; internal set; }
        public Views.Base.BaseView View { get; internal set; }
        public bool IsValid { get { return HitTest != GridHitTest.None; } }
        public bool InRow { get { return HitTest == GridHitTest.RowCell || HitTest == GridHitTest.Row || HitTest == GridHitTest.RowIndicator; } }
        public bool InRowCell { get { return HitTest == GridHitTest.RowCell; } }
        public bool InDataRow { get { return InRow && RowHandle >= 0; } }
        public bool InGroupRow { get { return false; } }
        public bool InColumn { get { return HitTest == GridHitTest.Column; } }
        public bool InColumnPanel { get { return HitTest == GridHitTest.Column || HitTest == GridHitTest.ColumnPanel; } }
        public bool InFooter { get { return HitTest == GridHitTest.Footer; } }
        public bool InGroupPanel { get { return false; } }
        public bool InFilterPanel { get { return false; } }
    }
}


namespace DevExpress.XtraGrid.Menu
{
    /// <summary>The grid's context menu: a ContextMenuStrip whose items the PopupMenuShowing handler fills.</summary>
    public class GridViewMenu
    {
        readonly ContextMenuStrip _strip = new ContextMenuStrip();
        public GridViewMenu(Views.Grid.GridView view) { View = view; }
        public Views.Grid.GridView View { get; }
        public ToolStripItemCollection Items { get { return _strip.Items; } }
        public void Show(Control control, Point pt) { _strip.Show(control, pt); }
    }
}

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public class GridBand
    {
        public string Caption { get; set; }
        public string Name { get; set; }
        public bool Visible { get; set; } = true;
        public int Width { get; set; }
        public List<BandedGridColumn> Columns { get; } = new List<BandedGridColumn>();
    }
    public class BandedGridColumn : GridColumn { public GridBand OwnerBand { get; set; } }
    /// <summary>A banded view is shown as a plain grid view (bands are kept as settings).</summary>
    public class BandedGridView : Grid.GridView { public List<GridBand> Bands { get; } = new List<GridBand>(); }
    public class AdvBandedGridView : BandedGridView { }
}

namespace DevExpress.XtraGrid.Views.Layout
{
    /// <summary>A layout (card) view is shown as a plain grid view.</summary>
    public class LayoutView : Grid.GridView { }
}
