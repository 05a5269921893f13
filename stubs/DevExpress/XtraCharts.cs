// Stands in for DevExpress WinForms: DevExpress.XtraCharts (ChartControl, Series, XYDiagram, LineSeriesView,
// PointOptions, PointSeriesLabel …). Own code on System.Windows.Forms: the chart draws each series as a line of
// points over its arguments (from Series.Points, or from its DataSource: a table or a pivot grid).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraCharts
{
    /// <summary>
    /// Charting settings types plus a ChartControl that paints every series as a polyline.
    /// GetSeries keeps each fixed series, rebinds those that have an argument member and no points,
    /// and appends series built from the DataSource, grouped by pivot series or by
    /// SeriesDataMember. OnPaint then scales the first value of every point into one plot rectangle
    /// and spreads the distinct arguments across it.
    /// </summary>
    public enum NumericFormat { General, Scientific, FixedPoint, Currency, Percent, Number }
    public enum ScaleType { Qualitative, Numerical, DateTime, Auto }
    public enum ViewType { Line, Bar, Point, Area, Pie, Spline, StackedBar }

    public class NumericOptions { public NumericFormat Format { get; set; } = NumericFormat.General; public int Precision { get; set; } = 2; }
    public class PointOptions { public NumericOptions ValueNumericOptions { get; } = new NumericOptions(); public NumericOptions ArgumentNumericOptions { get; } = new NumericOptions(); public string Pattern { get; set; } }
    public class ChartTitle { public string Text { get; set; } = ""; public bool Visible { get; set; } = true; }
    public class AxisLabel { public bool Staggered { get; set; } public int Angle { get; set; } }
    public class ScrollingRange { public bool SideMarginsEnabled { get; set; } }
    public class AxisRange { public bool SideMarginsEnabled { get; set; } public ScrollingRange ScrollingRange { get; } = new ScrollingRange(); }
    public class Axis
    {
        public AxisLabel Label { get; } = new AxisLabel();
        public AxisRange Range { get; } = new AxisRange();
        public ChartTitle Title { get; } = new ChartTitle();
        public NumericOptions NumericOptions { get; } = new NumericOptions();
        public string VisibleInPanesSerializable { get; set; }
    }
    public class Diagram : ISupportInitialize { public void BeginInit() { } public void EndInit() { } }
    public class XYDiagram : Diagram { public Axis AxisX { get; } = new Axis(); public Axis AxisY { get; } = new Axis(); public bool Rotated { get; set; } }
    public class Legend { public double MaxHorizontalPercentage { get; set; } = 100; public double MaxVerticalPercentage { get; set; } = 100; public bool Visible { get; set; } = true; }

    public class SeriesViewBase : ISupportInitialize { public Color Color { get; set; } public void BeginInit() { } public void EndInit() { } }
    public class LineSeriesView : SeriesViewBase { }
    public class SideBySideBarSeriesView : SeriesViewBase { }
    public class SeriesLabelBase : ISupportInitialize { public bool Visible { get; set; } public void BeginInit() { } public void EndInit() { } }
    public class PointSeriesLabel : SeriesLabelBase { public bool LineVisible { get; set; } public PointOptions PointOptions { get; set; } = new PointOptions(); }

    public class SeriesPoint
    {
        public SeriesPoint() { }
        public SeriesPoint(object argument, params double[] values) { Argument = Convert.ToString(argument, CultureInfo.CurrentCulture); Values = values; }
        public string Argument { get; set; }
        public double[] Values { get; set; } = new double[0];
    }
    public class SeriesPointCollection : List<SeriesPoint> { public void AddRange(SeriesPoint[] points) { base.AddRange(points); } }

    public class SeriesBase
    {
        public string ArgumentDataMember { get; set; } = "";
        public ScaleType ArgumentScaleType { get; set; } = ScaleType.Auto;
        public ScaleType ValueScaleType { get; set; } = ScaleType.Numerical;
        public string CrosshairLabelPattern { get; set; }
        public SeriesLabelBase Label { get; set; } = new PointSeriesLabel();
        public Utils.DefaultBoolean LabelsVisibility { get; set; } = Utils.DefaultBoolean.Default;
        public PointOptions LegendPointOptions { get; set; } = new PointOptions();
        public bool SynchronizePointOptions { get; set; } = true;
        public string ValueDataMembersSerializable { get; set; } = "";
        /// <summary>
        /// The list is rebuilt from the semicolon-separated ValueDataMembersSerializable on each
        /// read, so adding to the returned list changes nothing in this stub, unlike DevExpress,
        /// whose ValueDataMembers collection keeps the members added to it.
        /// </summary>
        public List<string> ValueDataMembers { get { return (ValueDataMembersSerializable ?? "").Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries).ToList(); } }
        public SeriesViewBase View { get; set; } = new LineSeriesView();
    }
    public class Series : SeriesBase
    {
        public Series() { }
        /// <summary>
        /// The view type is ignored here and View stays a LineSeriesView, unlike DevExpress, which
        /// creates the view that matches the given ViewType.
        /// </summary>
        public Series(string name, ViewType viewType) { Name = name; }
        public string Name { get; set; } = "";
        public SeriesPointCollection Points { get; } = new SeriesPointCollection();
        public object DataSource { get; set; }
    }
    public class SeriesCollection : List<Series> { public void AddRange(Series[] series) { base.AddRange(series); } }

    /// <summary>A chart that draws each series as a polyline over its arguments, with axes, titles and a legend.</summary>
    public class ChartControl : Control, ISupportInitialize
    {
        static readonly Color[] Palette = { Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.DarkOrange, Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.SlateGray };
        object _dataSource;
        public ChartControl() { DoubleBuffered = true; BackColor = Color.White; SetStyle(ControlStyles.ResizeRedraw, true); }
        public Diagram Diagram { get; set; } = new XYDiagram();
        public Legend Legend { get; } = new Legend();
        public SeriesCollection Series { get; } = new SeriesCollection();
        public Series[] SeriesSerializable { get { return Series.ToArray(); } set { Series.Clear(); if (value != null) Series.AddRange(value); } }
        public SeriesBase SeriesTemplate { get; } = new SeriesBase();
        public string SeriesDataMember { get; set; } = "";
        public object DataSource { get { return _dataSource; } set { _dataSource = value; RefreshData(); } }
        public List<ChartTitle> Titles { get; } = new List<ChartTitle>();
        public void BeginInit() { }
        public void EndInit() { Invalidate(); }
        public void RefreshData() { Invalidate(); }

        /// <summary>The series drawn: the fixed ones, then those built from the data source.</summary>
        public List<Series> GetSeries()
        {
            var res = Series.Select(s => s.Points.Count > 0 || string.IsNullOrEmpty(s.ArgumentDataMember) ? s : Bound(s, s.DataSource ?? _dataSource)).ToList();
            if (_dataSource is XtraPivotGrid.PivotGridControl pivot)
            {
                foreach (var g in pivot.ChartCells.GroupBy(c => pivot.ChartSeries(c)))
                {
                    var s = new Series(g.Key, ViewType.Line);
                    foreach (var c in g) s.Points.Add(new SeriesPoint(pivot.ChartArgument(c), ToDouble(c.Value)));
                    res.Add(s);
                }
            }
            else if (_dataSource != null)
            {
                var list = DevExpress.Data.DataBinding.GetList(_dataSource, null);
                var props = DevExpress.Data.DataBinding.GetProperties(list);
                var arg = props.Find(SeriesTemplate.ArgumentDataMember ?? "", true);
                var val = props.Find(SeriesTemplate.ValueDataMembers.FirstOrDefault() ?? "", true);
                var ser = props.Find(SeriesDataMember ?? "", true);
                if (list != null && arg != null && val != null)
                    foreach (var g in list.Cast<object>().GroupBy(it => ser == null ? "" : Convert.ToString(ser.GetValue(it))))
                    {
                        var s = new Series(g.Key, ViewType.Line);
                        foreach (var it in g) s.Points.Add(new SeriesPoint(arg.GetValue(it), ToDouble(val.GetValue(it))));
                        res.Add(s);
                    }
            }
            return res;
        }
        /// <summary>A series bound by its argument and value members: its points read from the data source's rows.</summary>
        static Series Bound(Series s, object source)
        {
            var res = new Series(s.Name, ViewType.Line);
            var list = source == null ? null : DevExpress.Data.DataBinding.GetList(source, null);
            var props = list == null ? null : DevExpress.Data.DataBinding.GetProperties(list);
            var arg = props?.Find(s.ArgumentDataMember, true);
            var val = props?.Find(s.ValueDataMembers.FirstOrDefault() ?? "", true);
            if (arg != null && val != null) foreach (var it in list) res.Points.Add(new SeriesPoint(arg.GetValue(it), ToDouble(val.GetValue(it))));
            return res;
        }
        static double ToDouble(object v)
        {
            if (v == null || v is DBNull) return 0;
            try { return Convert.ToDouble(v, CultureInfo.CurrentCulture); } catch (Exception ex) when (ex is FormatException || ex is InvalidCastException) { return 0; }
        }

        /// <summary>
        /// Every series is drawn as lines and dots whatever its View, and XYDiagram.Rotated is not
        /// read, unlike DevExpress, which draws bars, pies and the other views by their type and
        /// swaps the axes of a rotated diagram.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var series = GetSeries();
            var g = e.Graphics;
            var xy = Diagram as XYDiagram ?? new XYDiagram();
            var plot = new Rectangle(60, 20, Math.Max(10, Width - 200), Math.Max(10, Height - 70));
            g.DrawRectangle(Pens.Gray, plot);
            if (series.Count == 0 || series.All(s => s.Points.Count == 0)) return;
            var args = series.SelectMany(s => s.Points.Select(p => p.Argument)).Distinct().ToList();
            var vals = series.SelectMany(s => s.Points.Select(p => p.Values.Length > 0 ? p.Values[0] : 0)).ToList();
            double min = Math.Min(0, vals.Min()), max = Math.Max(0, vals.Max()); if (max == min) max = min + 1;
            Func<int, float> X = i => plot.Left + (args.Count == 1 ? plot.Width / 2f : i * plot.Width / (float)(args.Count - 1));
            Func<double, float> Y = v => (float)(plot.Bottom - (v - min) / (max - min) * plot.Height);
            using (var f = new Font(Font.FontFamily, 7f))
            {
                string fmt = xy.AxisY.NumericOptions.Format == NumericFormat.Currency ? "C0" : "N0";
                for (int t = 0; t <= 4; t++) { double v = min + (max - min) * t / 4; g.DrawString(v.ToString(fmt, CultureInfo.CurrentCulture), f, Brushes.Black, 2, Y(v) - 6); }
                for (int i = 0; i < args.Count; i++) g.DrawString(args[i], f, Brushes.Black, X(i) - 10, plot.Bottom + 2 + (xy.AxisX.Label.Staggered && i % 2 == 1 ? 10 : 0));
                g.DrawString(xy.AxisX.Title.Text ?? "", Font, Brushes.Black, plot.Left, plot.Bottom + 28);
                g.DrawString(xy.AxisY.Title.Text ?? "", Font, Brushes.Black, plot.Left, 2);
                for (int s = 0; s < series.Count; s++)
                {
                    var color = Palette[s % Palette.Length];
                    var pts = series[s].Points.Select(p => new PointF(X(args.IndexOf(p.Argument)), Y(p.Values.Length > 0 ? p.Values[0] : 0))).ToArray();
                    using (var pen = new Pen(color, 2f))
                    {
                        if (pts.Length > 1) g.DrawLines(pen, pts);
                        foreach (var p in pts) g.FillEllipse(new SolidBrush(color), p.X - 3, p.Y - 3, 6, 6);
                    }
                    if (Legend.Visible)
                    {
                        g.FillRectangle(new SolidBrush(color), plot.Right + 10, plot.Top + s * 14, 10, 10);
                        g.DrawString(series[s].Name, f, Brushes.Black, plot.Right + 24, plot.Top + s * 14);
                    }
                }
            }
        }
    }
}

