// Stands in for DevExpress WinForms: DevExpress.Data (sort orders, summary kinds, unbound column types and the
// custom-summary event). Own code, used by the grid stand-in built on System.Windows.Forms.
using System;

namespace DevExpress.Data
{
    public enum ColumnSortOrder { None, Ascending, Descending }
    public enum SummaryItemType { Sum, Min, Max, Count, Average, Custom, None }
    public enum UnboundColumnType { Bound, Integer, Decimal, DateTime, String, Boolean, Object }
    public enum CustomSummaryProcess { Start, Calculate, Finalize }

    public class CustomSummaryEventArgs : EventArgs
    {
        public CustomSummaryProcess SummaryProcess { get; set; }
        public object TotalValue { get; set; }
        public bool TotalValueReady { get; set; }
        public object FieldValue { get; set; }
        public int RowHandle { get; set; }
        public object Item { get; set; }
        public int GroupLevel { get; set; }
        public bool IsTotalSummary { get { return true; } }
        public bool IsGroupSummary { get { return false; } }
        public object GetValue(string fieldName) { return GetValueFunc?.Invoke(fieldName); }
        internal Func<string, object> GetValueFunc;
    }
    public delegate void CustomSummaryEventHandler(object sender, CustomSummaryEventArgs e);
}
