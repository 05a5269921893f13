// Stand-in for CrystalDecisions.CrystalReports.Engine.ReportDocument and CrystalDecisions.Shared (export options):
// a report that is loaded from a file name, given a data source, parameters and a database logon, and exported.
// The layout of a .rpt can't be read here, so an export writes the report's data (its name, parameters and the rows
// of its data source) instead: a plain one-font PDF for PortableDocFormat, text for the other formats.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.IO;
using System.Text;
using CrystalDecisions.Shared;

namespace CrystalDecisions.Shared
{
    /// <summary>
    /// This enum lists fewer formats than the Crystal Reports one, which also has HTML, Excel
    /// record and tab-separated text, among others.
    /// </summary>
    public enum ExportFormatType { NoFormat, CrystalReport, RichText, WordForWindows, Excel, PortableDocFormat, Text, CharacterSeparatedValues }
    public enum ExportDestinationType { NoDestination, DiskFile }

    public interface IDestinationOptions { }
    public interface IFormatOptions { }

    public class DiskFileDestinationOptions : IDestinationOptions
    {
        public string DiskFileName { get; set; }
    }

    public class PdfRtfWordFormatOptions : IFormatOptions { }

    public class ExportOptions
    {
        public ExportDestinationType ExportDestinationType { get; set; }
        public ExportFormatType ExportFormatType { get; set; }
        public IDestinationOptions DestinationOptions { get; set; }
        public IFormatOptions FormatOptions { get; set; }
    }
}

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
        readonly Dictionary<string, object> parameters = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        DataSet data;

        public string FileName { get; private set; }
        public bool IsLoaded => FileName != null;
        public ExportOptions ExportOptions { get; } = new ExportOptions();

        public void Load(string filename)
        {
            if (!File.Exists(filename)) throw new LoadSaveReportException("Invalid report file path: " + filename);
            FileName = filename;
        }

        public void SetDataSource(object dataSource)
        {
            // Only a DataSet or a DataTable is taken, and anything else throws. Crystal Reports
            // also accepts an IDataReader or an IEnumerable of objects as a data source.
            switch (dataSource)
            {
                case DataSet ds: data = ds; break;
                case DataTable dt:
                    data = new DataSet();
                    data.Tables.Add(dt.Copy());
                    break;
                default: throw new ArgumentException("Unsupported data source.");
            }
        }

        /// <summary>
        /// Any name is stored as given. Crystal Reports throws for a parameter name that the loaded
        /// report does not define.
        /// </summary>
        public void SetParameterValue(string name, object val) => parameters[name] = val;
        /// <summary>The stand-in reads no database of its own: its data is what SetDataSource gave it.</summary>
        public void SetDatabaseLogon(string user, string password, string server, string database) { }

        /// <summary>The report's content as lines of text: title, parameters, then each table's rows.</summary>
        public IList<string> RenderLines()
        {
            var lines = new List<string> { Path.GetFileNameWithoutExtension(FileName ?? "Report") };
            foreach (var p in parameters) lines.Add(p.Key + " = " + Convert.ToString(p.Value, CultureInfo.CurrentCulture));
            if (data != null)
                foreach (DataTable t in data.Tables)
                {
                    lines.Add("");
                    lines.Add("[" + t.TableName + "]");
                    var head = new List<string>();
                    foreach (DataColumn c in t.Columns) head.Add(c.ColumnName);
                    lines.Add(string.Join(" | ", head));
                    foreach (DataRow r in t.Rows)
                    {
                        var cells = new List<string>();
                        foreach (var v in r.ItemArray) cells.Add(Convert.ToString(v, CultureInfo.CurrentCulture));
                        lines.Add(string.Join(" | ", cells));
                    }
                }
            return lines;
        }

        public void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            if (!IsLoaded) throw new LoadSaveReportException("Load report failed.");
            var lines = RenderLines();
            if (formatType == ExportFormatType.PortableDocFormat) File.WriteAllBytes(fileName, SimplePdf.Write(lines));
            else File.WriteAllLines(fileName, lines, Encoding.UTF8);
        }

        public void Export()
        {
            var disk = ExportOptions.DestinationOptions as DiskFileDestinationOptions;
            if (ExportOptions.ExportDestinationType != ExportDestinationType.DiskFile || disk == null)
                throw new ExportException("Only export to a disk file is supported.");
            ExportToDisk(ExportOptions.ExportFormatType, disk.DiskFileName);
        }

        public void Close()
        {
            FileName = null;
            data = null;
            parameters.Clear();
        }
    }

    public class EngineException : Exception { public EngineException(string m) : base(m) { } }
    public class LoadSaveReportException : EngineException { public LoadSaveReportException(string m) : base(m) { } }
    public class ExportException : EngineException { public ExportException(string m) : base(m) { } }

    /// <summary>Writes lines of text as a plain PDF (Helvetica, A4 pages of 60 lines).</summary>
    internal static class SimplePdf
    {
        public static byte[] Write(IList<string> lines)
        {
            var pages = new List<List<string>>();
            for (int i = 0; i < Math.Max(lines.Count, 1); i += 60)
            {
                var pg = new List<string>();
                for (int j = i; j < Math.Min(i + 60, lines.Count); j++) pg.Add(lines[j]);
                pages.Add(pg);
            }
            var objs = new List<string>();
            objs.Add("<< /Type /Catalog /Pages 2 0 R >>");
            var kids = new StringBuilder();
            for (int p = 0; p < pages.Count; p++) kids.Append(4 + p * 2).Append(" 0 R ");
            objs.Add("<< /Type /Pages /Kids [" + kids + "] /Count " + pages.Count + " >>");
            objs.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>");
            foreach (var pg in pages)
            {
                var s = new StringBuilder("BT /F1 9 Tf 40 800 Td 12 TL\n");
                foreach (var l in pg) s.Append('(').Append(Escape(l)).Append(") '\n");
                s.Append("ET");
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (objs.Count + 2) + " 0 R >>");
                objs.Add("<< /Length " + Latin1.GetByteCount(s.ToString()) + " >>\nstream\n" + s + "\nendstream");
            }
            var ms = new MemoryStream();
            var offsets = new List<long>();
            void W(string t) { var b = Latin1.GetBytes(t); ms.Write(b, 0, b.Length); }
            W("%PDF-1.4\n");
            for (int i = 0; i < objs.Count; i++) { offsets.Add(ms.Position); W((i + 1) + " 0 obj\n" + objs[i] + "\nendobj\n"); }
            long xref = ms.Position;
            W("xref\n0 " + (objs.Count + 1) + "\n0000000000 65535 f \n");
            foreach (var o in offsets) W(o.ToString("D10") + " 00000 n \n");
            W("trailer\n<< /Size " + (objs.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            return ms.ToArray();
        }

        static readonly Encoding Latin1 = Encoding.GetEncoding(1252);
        static string Escape(string s) => (s ?? "").Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)").Replace("\r", " ").Replace("\n", " ");
    }
}

namespace CrystalDecisions.ReportSource
{
    /// <summary>Stand-in namespace of the report-source interfaces; the project only imports it.</summary>
    public interface IReportSource { }
}
