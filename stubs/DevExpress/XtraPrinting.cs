// Stands in for DevExpress WinForms: DevExpress.XtraPrinting (export options, print and export of a grid view or
// pivot grid), DevExpress.XtraExport and DevExpress.Export. Own code: xlsx through ClosedXML, pdf through PDFsharp,
// csv/text/html written directly; print preview through System.Windows.Forms' PrintPreviewDialog.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraPrinting
{
    public enum TextExportMode { Value, Text }
    /// <summary>
    /// Excel export modes are not consulted in this stub; every export goes to one workbook with
    /// one sheet, whereas DevExpress can split the export page by page or into separate files.
    /// </summary>
    public enum XlsxExportMode { SingleFile, SingleFilePageByPage, DifferentFiles }
    public enum XlsExportMode { SingleFile, SingleFilePageByPage, DifferentFiles }

    public class ExportOptionsBase { }
    public class XlExportOptionsBase : ExportOptionsBase
    {
        public TextExportMode TextExportMode { get; set; } = TextExportMode.Value;
        public string SheetName { get; set; } = "Sheet";
        public bool ShowGridLines { get; set; }
        public bool ExportHyperlinks { get; set; } = true;
        public Export.ExportType ExportType { get; set; }
    }
    public class XlsxExportOptions : XlExportOptionsBase
    {
        public XlsxExportOptions() { }
        public XlsxExportOptions(TextExportMode textExportMode) { TextExportMode = textExportMode; }
        public XlsxExportMode ExportMode { get; set; }
    }
    public class XlsExportOptions : XlExportOptionsBase
    {
        public XlsExportOptions() { }
        public XlsExportOptions(TextExportMode textExportMode) { TextExportMode = textExportMode; }
        public XlsExportMode ExportMode { get; set; }
    }
    public class CsvExportOptions : ExportOptionsBase { public string Separator { get; set; } = ","; }
    public class TextExportOptions : ExportOptionsBase { public string Separator { get; set; } = "\t"; }
    public class PdfExportOptions : ExportOptionsBase { }

    /// <summary>A table of captions and rows (values and display texts) taken from a view, written in each format.</summary>
    internal class ExportTable
    {
        public string Title = "";
        public List<string> Headers = new List<string>();
        public List<object[]> Values = new List<object[]>();
        public List<string[]> Texts = new List<string[]>();

        public static ExportTable FromView(ColumnView view)
        {
            var t = new ExportTable { Title = view.ViewCaption ?? "" };
            var cols = view.ExportColumns();
            t.Headers.AddRange(cols.Select(c => c.Caption));
            foreach (var h in view.ExportRows())
            {
                t.Values.Add(cols.Select(c => view.GetRowCellValue(h, c)).ToArray());
                t.Texts.Add(cols.Select(c => view.ExportText(h, c)).ToArray());
            }
            return t;
        }
    }

    internal static class GridExporter
    {
        public static void ToXlsx(ColumnView view, string path) { WriteXlsx(ExportTable.FromView(view), path); }
        public static void ToDelimited(ColumnView view, string path, string sep) { WriteDelimited(ExportTable.FromView(view), path, sep); }
        public static void ToPdf(ColumnView view, string path) { WritePdf(ExportTable.FromView(view), path); }
        public static void ToHtml(ColumnView view, string path) { WriteHtml(ExportTable.FromView(view), path); }
        public static void Preview(ColumnView view) { ShowPreview(ExportTable.FromView(view)); }
        public static void Print(ColumnView view) { using (var d = Document(ExportTable.FromView(view))) d.Print(); }

        /// <summary>Writes the table as a workbook (xlsx) through ClosedXML; numbers and dates stay typed.</summary>
        public static void WriteXlsx(ExportTable t, string path)
        {
            using (var wb = new ClosedXML.Excel.XLWorkbook())
            {
                // The worksheet name is fixed, and the export options never reach this writer. So
                // SheetName, ShowGridLines and TextExportMode have no effect here, whereas
                // DevExpress applies them to the exported workbook.
                var ws = wb.Worksheets.Add("Sheet1");
                for (int c = 0; c < t.Headers.Count; c++) { ws.Cell(1, c + 1).Value = t.Headers[c]; ws.Cell(1, c + 1).Style.Font.Bold = true; }
                for (int r = 0; r < t.Values.Count; r++)
                    for (int c = 0; c < t.Headers.Count; c++)
                    {
                        var v = t.Values[r][c]; var cell = ws.Cell(r + 2, c + 1);
                        if (v == null || v is DBNull) continue;
                        if (v is DateTime d) { cell.Value = d; }
                        else if (v is bool b) { cell.Value = b; }
                        else if (v is decimal || v is double || v is float || v is int || v is long || v is short || v is byte)
                            cell.Value = Convert.ToDouble(v, CultureInfo.InvariantCulture);
                        else cell.SetValue(t.Texts[r][c]);
                    }
                if (t.Headers.Count > 0) ws.Columns(1, t.Headers.Count).AdjustToContents();
                wb.SaveAs(path);
            }
        }

        public static void WriteDelimited(ExportTable t, string path, string sep)
        {
            Func<string, string> q = s => sep == "," && (s.Contains(",") || s.Contains("\"") || s.Contains("\n")) ? "\"" + s.Replace("\"", "\"\"") + "\"" : s;
            var sb = new StringBuilder();
            sb.AppendLine(string.Join(sep, t.Headers.Select(q)));
            foreach (var r in t.Texts) sb.AppendLine(string.Join(sep, r.Select(s => q(s ?? ""))));
            File.WriteAllText(path, sb.ToString(), Encoding.UTF8);
        }

        public static void WriteHtml(ExportTable t, string path)
        {
            var sb = new StringBuilder("<html><head><meta charset=\"utf-8\"></head><body><table border=\"1\"><tr>");
            foreach (var h in t.Headers) sb.Append("<th>").Append(WebUtility.HtmlEncode(h)).Append("</th>");
            sb.Append("</tr>");
            foreach (var r in t.Texts) { sb.Append("<tr>"); foreach (var s in r) sb.Append("<td>").Append(WebUtility.HtmlEncode(s)).Append("</td>"); sb.Append("</tr>"); }
            sb.Append("</table></body></html>");
            File.WriteAllText(path, sb.ToString(), Encoding.UTF8);
        }

        /// <summary>Writes the table as a PDF document (landscape pages of rows) through PDFsharp.</summary>
        public static void WritePdf(ExportTable t, string path)
        {
            PdfFonts.Install();
            using (var doc = new PdfSharp.Pdf.PdfDocument())
            {
                var font = new PdfSharp.Drawing.XFont(PdfFonts.Family, 7);
                var bold = new PdfSharp.Drawing.XFont(PdfFonts.Family, 7, PdfSharp.Drawing.XFontStyleEx.Bold);
                int n = Math.Max(1, t.Headers.Count);
                PdfSharp.Pdf.PdfPage page = null; PdfSharp.Drawing.XGraphics g = null;
                double y = 0, margin = 30, colW = 0, lineH = 10;
                Action newPage = () =>
                {
                    g?.Dispose();
                    page = doc.AddPage(); page.Orientation = PdfSharp.PageOrientation.Landscape;
                    g = PdfSharp.Drawing.XGraphics.FromPdfPage(page);
                    colW = (page.Width.Point - 2 * margin) / n; y = margin;
                    if (!string.IsNullOrEmpty(t.Title)) { g.DrawString(t.Title, bold, PdfSharp.Drawing.XBrushes.Black, margin, y); y += lineH * 1.5; }
                    for (int c = 0; c < t.Headers.Count; c++) g.DrawString(Clip(t.Headers[c], colW, bold, g), bold, PdfSharp.Drawing.XBrushes.Black, margin + c * colW, y);
                    y += lineH;
                };
                newPage();
                foreach (var r in t.Texts)
                {
                    if (y > page.Height.Point - margin) newPage();
                    for (int c = 0; c < r.Length; c++) g.DrawString(Clip(r[c] ?? "", colW, font, g), font, PdfSharp.Drawing.XBrushes.Black, margin + c * colW, y);
                    y += lineH;
                }
                g.Dispose();
                doc.Save(path);
            }
        }
        static string Clip(string s, double width, PdfSharp.Drawing.XFont f, PdfSharp.Drawing.XGraphics g)
        {
            while (s.Length > 1 && g.MeasureString(s, f).Width > width - 2) s = s.Substring(0, s.Length - 1);
            return s;
        }

        /// <summary>A print document that draws the table's rows page by page.</summary>
        public static PrintDocument Document(ExportTable t)
        {
            var doc = new PrintDocument { DocumentName = t.Title };
            doc.DefaultPageSettings.Landscape = true;
            int next = 0;
            doc.BeginPrint += (s, e) => next = 0;
            doc.PrintPage += (s, e) =>
            {
                using (var f = new Font(FontFamily.GenericSansSerif, 7f))
                using (var b = new Font(FontFamily.GenericSansSerif, 7f, FontStyle.Bold))
                {
                    var area = e.MarginBounds; float y = area.Top; float w = area.Width / (float)Math.Max(1, t.Headers.Count); float h = f.GetHeight(e.Graphics) + 2;
                    for (int c = 0; c < t.Headers.Count; c++) e.Graphics.DrawString(t.Headers[c], b, Brushes.Black, new RectangleF(area.Left + c * w, y, w, h));
                    y += h;
                    while (next < t.Texts.Count && y + h <= area.Bottom)
                    {
                        var r = t.Texts[next++];
                        for (int c = 0; c < r.Length; c++) e.Graphics.DrawString(r[c], f, Brushes.Black, new RectangleF(area.Left + c * w, y, w, h));
                        y += h;
                    }
                    e.HasMorePages = next < t.Texts.Count;
                }
            };
            return doc;
        }
        public static void ShowPreview(ExportTable t)
        {
            using (var doc = Document(t))
            using (var dlg = new PrintPreviewDialog { Document = doc, Width = 900, Height = 650 })
                dlg.ShowDialog();
        }
    }

    /// <summary>Gives PDFsharp a TrueType font from this machine (DejaVu Sans on Linux, Arial on Windows).</summary>
    internal class PdfFonts : PdfSharp.Fonts.IFontResolver
    {
        public const string Family = "Export Sans";
        static readonly string[] Regular = { "/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf", @"C:\Windows\Fonts\arial.ttf" };
        static readonly string[] Bold = { "/usr/share/fonts/truetype/dejavu/DejaVuSans-Bold.ttf", @"C:\Windows\Fonts\arialbd.ttf" };
        static bool _installed;
        public static void Install()
        {
            if (_installed) return;
            _installed = true;
            if (PdfSharp.Fonts.GlobalFontSettings.FontResolver == null) PdfSharp.Fonts.GlobalFontSettings.FontResolver = new PdfFonts();
        }
        public PdfSharp.Fonts.FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic)
        { return new PdfSharp.Fonts.FontResolverInfo(isBold ? "bold" : "regular"); }
        public byte[] GetFont(string faceName)
        {
            var file = (faceName == "bold" ? Bold : Regular).FirstOrDefault(File.Exists) ?? Regular.FirstOrDefault(File.Exists);
            if (file == null) throw new FileNotFoundException("No TrueType font found for the PDF export.");
            return File.ReadAllBytes(file);
        }
    }

    public class PrintingSystem : System.ComponentModel.Component { }
    public class PrintableComponentLink : System.ComponentModel.Component
    {
        public PrintableComponentLink() { }
        /// <summary>
        /// The printing system argument is ignored in this stub, whereas DevExpress adds the link
        /// to that printing system.
        /// </summary>
        public PrintableComponentLink(PrintingSystem ps) { }
        public object Component { get; set; }
        /// <summary>
        /// CreateDocument builds nothing here, whereas DevExpress generates the printable document
        /// from Component. ShowPreview below works without it.
        /// </summary>
        public void CreateDocument() { }
        /// <summary>
        /// Only a grid control or a pivot grid is previewed here. Any other component gives no
        /// preview, whereas DevExpress previews any printable component assigned to the link.
        /// </summary>
        public void ShowPreview() { (Component as XtraGrid.GridControl)?.ShowPrintPreview(); (Component as XtraPivotGrid.PivotGridControl)?.ShowPrintPreview(); }
    }
}

namespace DevExpress.Export
{
    public enum ExportType { Default, DataAware, WYSIWYG }
}
