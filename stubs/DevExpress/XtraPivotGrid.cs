// Stands in for DevExpress WinForms: DevExpress.XtraPivotGrid (PivotGridControl, PivotGridField, areas, cell and
// drill-down events), .Data and .Printing. Own code on System.Windows.Forms: the pivot grid sums its data fields
// over the distinct values of its row and column fields and shows the result in a DataGridView.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraPivotGrid
{
    /// <summary>
    /// Imitates the DevExpress pivot grid on a WinForms DataGridView. RefreshData reads the data
    /// source and groups its rows by the distinct value tuples of the visible row and column
    /// fields. It then summarizes each data field per cell and binds the result table. It keeps a
    /// record per grid cell that the click, formatting, drill-down, chart and export members read
    /// back.
    /// </summary>
    public enum PivotArea { RowArea, ColumnArea, FilterArea, DataArea }
    public enum PivotSummaryType { Sum, Count, Average, Min, Max, Custom }
    public enum PivotSortOrder { Ascending, Descending }

    public class PivotGridFieldOptions
    {
        public bool AllowEdit { get; set; }
        public bool ReadOnly { get; set; }
        public bool AllowDrag { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool ShowGrandTotal { get; set; } = true;
        public bool ShowTotals { get; set; } = true;
    }

    public class PivotGridField : Component
    {
        PivotSummaryType _summaryType;
        public PivotGridField() { }
        public PivotGridField(string fieldName, PivotArea area) { FieldName = fieldName; Area = area; }
        public string Name { get; set; } = "";
        public string FieldName { get; set; } = "";
        string _caption;
        public string Caption { get { return string.IsNullOrEmpty(_caption) ? FieldName : _caption; } set { _caption = value; } }
        public PivotArea Area { get; set; }
        public int AreaIndex { get; set; } = -1;
        public bool Visible { get; set; } = true;
        public int Width { get; set; } = 100;
        public PivotSortOrder SortOrder { get; set; }
        public PivotSummaryType SummaryType
        {
            get { return _summaryType; }
            set { if (_summaryType == value) return; _summaryType = value; SummaryTypeChanged?.Invoke(this, EventArgs.Empty); Owner?.RefreshData(); }
        }
        public event EventHandler SummaryTypeChanged;
        public PivotGridFieldOptions Options { get; } = new PivotGridFieldOptions();
        public Utils.FormatInfo CellFormat { get; } = new Utils.FormatInfo();
        public Utils.FormatInfo TotalCellFormat { get; } = new Utils.FormatInfo();
        public Utils.FormatInfo TotalValueFormat { get; } = new Utils.FormatInfo();
        public Utils.FormatInfo ValueFormat { get; } = new Utils.FormatInfo();
        public Utils.FormatInfo GrandTotalCellFormat { get; } = new Utils.FormatInfo();
        public object Tag { get; set; }
        public PivotGridControl Owner { get; internal set; }
        public override string ToString() { return Caption; }
    }

    public class PivotGridFieldCollection : List<PivotGridField>
    {
        readonly PivotGridControl _owner;
        internal PivotGridFieldCollection(PivotGridControl owner) { _owner = owner; }
        public PivotGridField this[string name] { get { return this.FirstOrDefault(f => f.Name == name) ?? this.FirstOrDefault(f => f.FieldName == name); } }
        public new void Add(PivotGridField f) { f.Owner = _owner; base.Add(f); }
        public PivotGridField Add(string fieldName, PivotArea area) { var f = new PivotGridField(fieldName, area); Add(f); return f; }
        public void AddRange(PivotGridField[] fields) { foreach (var f in fields) Add(f); }
    }

    public class PivotGridOptionsView
    {
        public bool ShowColumnTotals { get; set; } = true;
        public bool ShowRowTotals { get; set; } = true;
        public bool ShowColumnGrandTotals { get; set; } = true;
        public bool ShowRowGrandTotals { get; set; } = true;
        public bool ShowFilterHeaders { get; set; } = true;
        public bool ShowDataHeaders { get; set; } = true;
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowRowHeaders { get; set; } = true;
        public bool ShowGrandTotalsForSingleValues { get; set; }
        public bool ShowTotalsForSingleValues { get; set; }
    }
    public class PivotGridOptionsChartDataSource
    {
        public bool ProvideColumnGrandTotals { get; set; }
        public bool ProvideRowGrandTotals { get; set; }
        public bool ProvideDataByColumns { get; set; } = true;
    }
    public class PivotGridOptionsPrint
    {
        public bool PrintUnusedFilterFields { get; set; } = true;
        public bool PrintFilterHeaders { get; set; } = true;
        public bool PrintDataHeaders { get; set; } = true;
        public bool PrintColumnHeaders { get; set; } = true;
        public bool PrintRowHeaders { get; set; } = true;
    }

    /// <summary>The source rows behind one pivot cell (drill-down).</summary>
    public class PivotDrillDownDataSource : IList, ITypedList
    {
        readonly IList _items; readonly PropertyDescriptorCollection _props;
        internal PivotDrillDownDataSource(IList items, PropertyDescriptorCollection props) { _items = items; _props = props; }
        public int RowCount { get { return _items.Count; } }
        public object GetValue(int rowIndex, string fieldName) { var p = _props?.Find(fieldName, true); return p == null ? null : p.GetValue(_items[rowIndex]); }
        public object GetValue(int rowIndex, PivotGridField field) { return GetValue(rowIndex, field.FieldName); }
        public object this[int index] { get { return _items[index]; } set { throw new NotSupportedException(); } }
        public int Count { get { return _items.Count; } }
        public bool IsReadOnly { get { return true; } }
        public bool IsFixedSize { get { return true; } }
        public object SyncRoot { get { return this; } }
        public bool IsSynchronized { get { return false; } }
        public int Add(object value) { throw new NotSupportedException(); }
        public void Clear() { throw new NotSupportedException(); }
        public bool Contains(object value) { return _items.Contains(value); }
        public int IndexOf(object value) { return _items.IndexOf(value); }
        public void Insert(int index, object value) { throw new NotSupportedException(); }
        public void Remove(object value) { throw new NotSupportedException(); }
        public void RemoveAt(int index) { throw new NotSupportedException(); }
        public void CopyTo(Array array, int index) { _items.CopyTo(array, index); }
        public IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
        public PropertyDescriptorCollection GetItemProperties(PropertyDescriptor[] listAccessors) { return _props ?? new PropertyDescriptorCollection(null); }
        public string GetListName(PropertyDescriptor[] listAccessors) { return ""; }
    }

    public class PivotCellEventArgs : EventArgs
    {
        readonly PivotGridControl _pivot; internal PivotGridControl.CellInfo Info;
        internal PivotCellEventArgs(PivotGridControl pivot, PivotGridControl.CellInfo info, int rowIndex, int columnIndex)
        { _pivot = pivot; Info = info; RowIndex = rowIndex; ColumnIndex = columnIndex; }
        public int RowIndex { get; }
        public int ColumnIndex { get; }
        public PivotGridField DataField { get { return Info?.DataField; } }
        public object Value { get { return Info?.Value; } }
        public object SummaryValue { get { return Info?.Value; } }
        public PivotGridField ColumnField { get { return _pivot.AreaFields(PivotArea.ColumnArea).LastOrDefault(); } }
        public PivotGridField RowField { get { return _pivot.AreaFields(PivotArea.RowArea).LastOrDefault(); } }
        public object GetFieldValue(PivotGridField field) { return Info == null ? null : _pivot.FieldValueOf(Info, field); }
        public PivotDrillDownDataSource CreateDrillDownDataSource() { return _pivot.DrillDown(Info); }
    }
    public delegate void PivotCellEventHandler(object sender, PivotCellEventArgs e);

    public class PivotCustomDrawCellEventArgs : PivotCellEventArgs
    {
        internal PivotCustomDrawCellEventArgs(PivotGridControl pivot, PivotGridControl.CellInfo info, int rowIndex, int columnIndex)
            : base(pivot, info, rowIndex, columnIndex) { }
        public Utils.AppearanceObject Appearance { get; } = new Utils.AppearanceObject();
        public bool Handled { get; set; }
        public Rectangle Bounds { get; internal set; }
        public Graphics Graphics { get; internal set; }
    }
    public delegate void PivotCustomDrawCellEventHandler(object sender, PivotCustomDrawCellEventArgs e);

    /// <summary>A pivot grid: data fields summarized over the value combinations of the row and column fields.</summary>
    public class PivotGridControl : UserControl, ISupportInitialize
    {
        internal class CellInfo
        {
            public object[] RowKey, ColKey; public PivotGridField DataField; public object Value; public List<object> Items;
        }
        readonly DataGridView _grid;
        object _dataSource; string _dataMember = "";
        IList _list; PropertyDescriptorCollection _props;
        readonly Dictionary<Point, CellInfo> _cells = new Dictionary<Point, CellInfo>();
        int _init;

        public PivotGridControl()
        {
            Fields = new PivotGridFieldCollection(this);
            _grid = new DataGridView
            {
                Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
                AutoGenerateColumns = true, RowHeadersVisible = false, SelectionMode = DataGridViewSelectionMode.CellSelect,
                BackgroundColor = SystemColors.Window
            };
            _grid.CellDoubleClick += (s, e) =>
            {
                if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
                CellInfo info; _cells.TryGetValue(new Point(e.ColumnIndex, e.RowIndex), out info);
                if (info != null) CellDoubleClick?.Invoke(this, new PivotCellEventArgs(this, info, e.RowIndex, e.ColumnIndex));
            };
            _grid.CellClick += (s, e) =>
            {
                if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
                CellInfo info; _cells.TryGetValue(new Point(e.ColumnIndex, e.RowIndex), out info);
                if (info != null) CellClick?.Invoke(this, new PivotCellEventArgs(this, info, e.RowIndex, e.ColumnIndex));
            };
            _grid.CellFormatting += Grid_CellFormatting;
            _grid.DataError += (s, e) => e.ThrowException = false;
            Controls.Add(_grid);
        }

        public PivotGridFieldCollection Fields { get; }
        public object DataSource { get { return _dataSource; } set { _dataSource = value; RefreshData(); } }
        public string DataMember { get { return _dataMember; } set { _dataMember = value ?? ""; RefreshData(); } }
        public PivotGridOptionsView OptionsView { get; } = new PivotGridOptionsView();
        public PivotGridOptionsChartDataSource OptionsChartDataSource { get; } = new PivotGridOptionsChartDataSource();
        public PivotGridOptionsPrint OptionsPrint { get; } = new PivotGridOptionsPrint();
        public object MenuManager { get; set; }
        /// <summary>The computed table shown by the control (row fields, then one column per column value and data field).</summary>
        public DataTable ResultTable { get; private set; } = new DataTable();
        internal List<CellInfo> ChartCells { get; } = new List<CellInfo>();

        public event PivotCellEventHandler CellDoubleClick;
        public event PivotCellEventHandler CellClick;
        public event PivotCustomDrawCellEventHandler CustomDrawCell;
        public event EventHandler DataSourceChanged;

        public void BeginInit() { _init++; }
        public void EndInit() { if (_init > 0) _init--; RefreshData(); }
        public void BeginUpdate() { _init++; }
        public void EndUpdate() { if (_init > 0) _init--; RefreshData(); }
        /// <summary>
        /// CollapseAll, ExpandAll, CollapseAllRows and CollapseAllColumns do nothing in this stub,
        /// whereas DevExpress collapses or expands field values.
        /// </summary>
        public void CollapseAll() { }
        public void ExpandAll() { }
        public void CollapseAllRows() { }
        public void CollapseAllColumns() { }
        public void BestFit() { _grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells); }
        public void ReloadData() { RefreshData(); }

        internal IList<PivotGridField> AreaFields(PivotArea area)
        {
            return Fields.Select((f, i) => new { f, i }).Where(x => x.f.Visible && x.f.Area == area)
                .OrderBy(x => x.f.AreaIndex < 0 ? int.MaxValue : x.f.AreaIndex).ThenBy(x => x.i).Select(x => x.f).ToList();
        }
        object Value(object item, string field) { var p = _props?.Find(field, true); return p == null ? null : p.GetValue(item); }
        internal object FieldValueOf(CellInfo info, PivotGridField field)
        {
            int i = AreaFields(PivotArea.RowArea).IndexOf(field);
            if (i >= 0) return i < info.RowKey.Length ? info.RowKey[i] : null;
            i = AreaFields(PivotArea.ColumnArea).IndexOf(field);
            return i >= 0 && i < info.ColKey.Length ? info.ColKey[i] : null;
        }
        internal PivotDrillDownDataSource DrillDown(CellInfo info)
        {
            return new PivotDrillDownDataSource(info == null ? new List<object>() : info.Items, _props);
        }

        static object Summarize(PivotSummaryType type, IEnumerable<object> values)
        {
            var vals = values.Where(v => v != null && !(v is DBNull)).ToList();
            if (type == PivotSummaryType.Count) return vals.Count;
            if (vals.Count == 0) return null;
            if (type == PivotSummaryType.Min || type == PivotSummaryType.Max)
            {
                var sorted = vals.OrderBy(v => v, Comparer<object>.Create((a, b) => Comparer.Default.Compare(a, b))).ToList();
                return type == PivotSummaryType.Min ? sorted.First() : sorted.Last();
            }
            // The Custom summary type falls through to this sum in the stub, whereas DevExpress
            // takes the value set by a CustomSummary event handler.
            decimal sum = 0; int n = 0;
            foreach (var v in vals) { try { sum += Convert.ToDecimal(v, CultureInfo.CurrentCulture); n++; } catch (Exception ex) when (ex is FormatException || ex is InvalidCastException) { } }
            return type == PivotSummaryType.Average ? (n == 0 ? (object)null : sum / n) : sum;
        }

        sealed class KeyComparer : IEqualityComparer<object[]>
        {
            public bool Equals(object[] a, object[] b) { return a.Length == b.Length && a.Zip(b, (x, y) => Equals(x, y)).All(t => t); }
            public int GetHashCode(object[] k) { return k.Aggregate(17, (h, v) => h * 31 + (v == null ? 0 : v.GetHashCode())); }
        }
        static string KeyText(object[] key, IList<PivotGridField> fields)
        {
            return string.Join(" | ", key.Select((v, i) => Format(v, fields[i].ValueFormat)));
        }
        static string Format(object v, Utils.FormatInfo f)
        {
            if (v == null || v is DBNull) return "";
            var s = f?.FormatString;
            if (!string.IsNullOrEmpty(s) && f.FormatType != Utils.FormatType.None)
                try { return s.Contains("{0") ? string.Format(s, v) : string.Format("{0:" + s + "}", v); } catch (FormatException) { }
            return Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        /// <summary>Reads the data source and computes the summaries shown.</summary>
        public void RefreshData()
        {
            if (_init > 0) return;
            _list = null; _props = null;
            if (_dataSource != null)
            {
                _list = DevExpress.Data.DataBinding.GetList(_dataSource, _dataMember);
                _props = DevExpress.Data.DataBinding.GetProperties(_list);
            }
            var items = _list == null ? new List<object>() : _list.Cast<object>().ToList();
            // Fields in the filter area never narrow the rows here, unlike DevExpress, which
            // applies their filter values before summarizing.
            var rowF = AreaFields(PivotArea.RowArea); var colF = AreaFields(PivotArea.ColumnArea); var dataF = AreaFields(PivotArea.DataArea);
            var cmp = new KeyComparer();
            Func<object, IList<PivotGridField>, object[]> key = (it, fs) => fs.Select(f => Value(it, f.FieldName)).ToArray();
            Comparison<object[]> order = (a, b) => { for (int i = 0; i < a.Length; i++) { int c = Comparer.Default.Compare(a[i] is DBNull ? null : a[i], b[i] is DBNull ? null : b[i]); if (c != 0) return c; } return 0; };
            var rowKeys = items.Select(it => key(it, rowF)).Distinct(cmp).ToList();
            var colKeys = items.Select(it => key(it, colF)).Distinct(cmp).ToList();
            try { rowKeys.Sort(order); colKeys.Sort(order); } catch (ArgumentException) { }

            var t = new DataTable("Pivot");
            foreach (var f in rowF) t.Columns.Add(f.Caption, typeof(string));
            if (rowF.Count == 0) t.Columns.Add(" ", typeof(string));
            var layout = new List<Tuple<object[], PivotGridField>>();
            // Only grand totals are built here, and ShowRowTotals and ShowColumnTotals are never
            // read. DevExpress adds a total for each outer field value when several fields share
            // an area.
            bool grandCols = colF.Count > 0 && OptionsView.ShowColumnGrandTotals;
            foreach (var ck in colKeys)
                foreach (var df in dataF)
                    layout.Add(Tuple.Create(ck, df));
            if (grandCols) foreach (var df in dataF) layout.Add(Tuple.Create((object[])null, df));
            int first = t.Columns.Count;
            foreach (var l in layout)
            {
                string name = l.Item1 == null ? "Gran Total" + (dataF.Count > 1 ? " - " + l.Item2.Caption : "") : (colF.Count == 0 ? l.Item2.Caption : KeyText(l.Item1, colF) + (dataF.Count > 1 ? " - " + l.Item2.Caption : ""));
                while (t.Columns.Contains(name)) name += " ";
                t.Columns.Add(name, typeof(object));
            }
            _cells.Clear(); ChartCells.Clear();
            var rowsOut = rowKeys.Select(rk => (object[])rk).ToList();
            bool grandRow = rowF.Count > 0 && OptionsView.ShowRowGrandTotals;
            if (grandRow) rowsOut.Add(null);
            for (int r = 0; r < rowsOut.Count; r++)
            {
                var rk = rowsOut[r];
                var dr = t.NewRow();
                if (rk == null) dr[0] = "Gran Total";
                else for (int i = 0; i < rowF.Count; i++) dr[i] = Format(rk[i], rowF[i].ValueFormat);
                for (int c = 0; c < layout.Count; c++)
                {
                    var ck = layout[c].Item1; var df = layout[c].Item2;
                    var cellItems = items.Where(it => (rk == null || cmp.Equals(key(it, rowF), rk)) && (ck == null || cmp.Equals(key(it, colF), ck))).ToList();
                    var v = Summarize(df.SummaryType, cellItems.Select(it => Value(it, df.FieldName)));
                    dr[first + c] = v ?? DBNull.Value;
                    var info = new CellInfo { RowKey = rk ?? new object[0], ColKey = ck ?? new object[0], DataField = df, Value = v, Items = cellItems };
                    _cells[new Point(first + c, r)] = info;
                    if (rk != null && ck != null) ChartCells.Add(info);
                }
                t.Rows.Add(dr);
            }
            ResultTable = t;
            _rowFields = rowF; _colFields = colF;
            _grid.DataSource = t;
            for (int c = 0; c < layout.Count && first + c < _grid.Columns.Count; c++) _grid.Columns[first + c].Tag = layout[c].Item2;
            DataSourceChanged?.Invoke(this, EventArgs.Empty);
        }
        IList<PivotGridField> _rowFields = new List<PivotGridField>(), _colFields = new List<PivotGridField>();
        internal string ChartArgument(CellInfo c) { return KeyText(c.RowKey, _rowFields); }
        internal string ChartSeries(CellInfo c) { return KeyText(c.ColKey, _colFields) + (AreaFields(PivotArea.DataArea).Count > 1 ? " - " + c.DataField.Caption : ""); }

        void Grid_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            CellInfo info;
            if (!_cells.TryGetValue(new Point(e.ColumnIndex, e.RowIndex), out info)) return;
            bool total = info.RowKey.Length == 0 || info.ColKey.Length == 0;
            if (info.Value != null)
            {
                e.Value = Format(info.Value, total && !string.IsNullOrEmpty(info.DataField.TotalCellFormat.FormatString) ? info.DataField.TotalCellFormat : info.DataField.CellFormat);
                e.FormattingApplied = true;
            }
            e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            if (total) e.CellStyle.Font = new Font(_grid.Font, FontStyle.Bold);
            if (CustomDrawCell != null)
            {
                var a = new PivotCustomDrawCellEventArgs(this, info, e.RowIndex, e.ColumnIndex);
                var d = new Utils.AppearanceObject();
                CustomDrawCell(this, a);
                if (a.Appearance.ForeColor != d.ForeColor && !a.Appearance.ForeColor.IsEmpty) e.CellStyle.ForeColor = a.Appearance.ForeColor;
                if (a.Appearance.BackColor != d.BackColor && !a.Appearance.BackColor.IsEmpty) e.CellStyle.BackColor = a.Appearance.BackColor;
            }
        }

        internal XtraPrinting.ExportTable ToExportTable()
        {
            var t = new XtraPrinting.ExportTable();
            foreach (DataColumn c in ResultTable.Columns) t.Headers.Add(c.ColumnName.Trim());
            foreach (DataRow r in ResultTable.Rows)
            {
                t.Values.Add(r.ItemArray);
                t.Texts.Add(r.ItemArray.Select(v => v is DBNull ? "" : Convert.ToString(v, CultureInfo.CurrentCulture)).ToArray());
            }
            return t;
        }
        public void ShowPrintPreview() { XtraPrinting.GridExporter.ShowPreview(ToExportTable()); }
        /// <summary>
        /// Opens the same preview as ShowPrintPreview, whereas DevExpress shows a ribbon-style
        /// preview window.
        /// </summary>
        public void ShowRibbonPrintPreview() { ShowPrintPreview(); }
        public void Print() { using (var d = XtraPrinting.GridExporter.Document(ToExportTable())) d.Print(); }
        public void ExportToXlsx(string filePath) { XtraPrinting.GridExporter.WriteXlsx(ToExportTable(), filePath); }
        /// <summary>
        /// The options argument is ignored in this stub, unlike DevExpress, which applies it to the
        /// export.
        /// </summary>
        public void ExportToXlsx(string filePath, XtraPrinting.XlsxExportOptions options) { ExportToXlsx(filePath); }
        /// <summary>
        /// Writes the xlsx format even here, whereas DevExpress writes the binary XLS format for
        /// this method.
        /// </summary>
        public void ExportToXls(string filePath) { XtraPrinting.GridExporter.WriteXlsx(ToExportTable(), filePath); }
        public void ExportToCsv(string filePath) { XtraPrinting.GridExporter.WriteDelimited(ToExportTable(), filePath, ","); }
        public void ExportToText(string filePath) { XtraPrinting.GridExporter.WriteDelimited(ToExportTable(), filePath, "\t"); }
        public void ExportToPdf(string filePath) { XtraPrinting.GridExporter.WritePdf(ToExportTable(), filePath); }
    }
}

