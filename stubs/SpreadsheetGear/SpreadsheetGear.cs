// Stand-in for SpreadsheetGear (workbook engine): Factory.GetWorkbook, IWorkbook/IWorksheet/IRange with the members
// the project calls (Worksheets(i), Cells("A6"), Value, CopyFromDataTable, UsedRange.Columns.AutoFit, SaveAs).
// The work is handed on to ClosedXML; every workbook is written in the Open XML (xlsx) format whatever the
// FileFormat asked for (Excel8 is the 97-2003 .xls format), since ClosedXML writes no other.
using System;
using System.Data;
using System.IO;
using System.Linq;
using ClosedXML.Excel;

namespace SpreadsheetGear
{
    public enum FileFormat { Excel8 }

    public static class Factory
    {
        public static IWorkbook GetWorkbook(string fileName)
        {
            // Read through a memory copy that stays open: ClosedXML reads its source again when it saves.
            return new Workbook(new XLWorkbook(new MemoryStream(File.ReadAllBytes(fileName))));
        }
    }

    public interface IWorkbook
    {
        IWorksheets Worksheets { get; }
        void SaveAs(string fileName, FileFormat fileFormat);
    }

    public interface IWorksheets
    {
        IWorksheet this[int index] { get; }
    }

    public interface IWorksheet
    {
        IRange Cells { get; }
        IRange UsedRange { get; }
    }

    public interface IRange
    {
        IRange this[string address] { get; }
        object Value { get; set; }
        IRange Columns { get; }
        void AutoFit();
        void CopyFromDataTable(DataTable dataTable, Data.SetDataFlags flags);
    }

    internal class Workbook : IWorkbook, IWorksheets
    {
        internal readonly XLWorkbook Book;
        public Workbook(XLWorkbook book) { Book = book; }
        public IWorksheets Worksheets => this;
        public IWorksheet this[int index] => new Worksheet(Book.Worksheet(index + 1));

        public void SaveAs(string fileName, FileFormat fileFormat)
        {
            // Saved through a stream: ClosedXML refuses file names that don't end in .xlsx (e.g. the .xls asked for).
            using (var ms = new MemoryStream())
            {
                Book.SaveAs(ms);
                File.WriteAllBytes(fileName, ms.ToArray());
            }
        }

    }

    internal class Worksheet : IWorksheet
    {
        readonly IXLWorksheet ws;
        public Worksheet(IXLWorksheet ws) { this.ws = ws; }
        public IRange Cells => new Range(ws, null);
        public IRange UsedRange => new Range(ws, ws.RangeUsed() ?? ws.Range("A1"));
    }

    internal class Range : IRange
    {
        readonly IXLWorksheet ws;
        readonly IXLRange range; // null = every cell of the sheet
        bool columnsOnly;
        public Range(IXLWorksheet ws, IXLRange range) { this.ws = ws; this.range = range; }

        public IRange this[string address] => new Range(ws, ws.Range(address));

        public object Value
        {
            get => range?.FirstCell().Value;
            set
            {
                var cell = (range ?? ws.Range("A1")).FirstCell();
                if (value == null || value is DBNull) cell.Value = string.Empty; else cell.SetValue(value);
            }
        }

        public IRange Columns => new Range(ws, range) { columnsOnly = true };

        public void AutoFit()
        {
            if (range == null) { ws.Columns().AdjustToContents(); return; }
            if (columnsOnly) foreach (var c in range.Columns()) c.WorksheetColumn().AdjustToContents();
            else foreach (var r in range.Rows()) r.WorksheetRow().AdjustToContents();
        }

        public void CopyFromDataTable(DataTable dataTable, Data.SetDataFlags flags)
        {
            var start = (range ?? ws.Range("A1")).FirstCell();
            int row = start.Address.RowNumber, col = start.Address.ColumnNumber;
            if ((flags & Data.SetDataFlags.NoColumnHeaders) == 0)
            {
                for (int c = 0; c < dataTable.Columns.Count; c++)
                    ws.Cell(row, col + c).Value = dataTable.Columns[c].ColumnName;
                row++;
            }
            foreach (DataRow r in dataTable.Rows)
            {
                for (int c = 0; c < dataTable.Columns.Count; c++)
                {
                    var v = r[c];
                    ws.Cell(row, col + c).SetValue(v is DBNull ? (object)string.Empty : v);
                }
                row++;
            }
        }
    }
}

namespace SpreadsheetGear.Data
{
    [Flags]
    public enum SetDataFlags { None = 0, NoColumnHeaders = 1 }
}
