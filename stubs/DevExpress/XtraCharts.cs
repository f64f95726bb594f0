// Stand-in for DevExpress's chart control (no registry serves DevExpress): a control that draws the series it
// takes from its data source (a pivot grid's cells, or a table's series, argument and value columns) as bars,
// lines, points, areas or a pie, and writes what it draws to image files, and its points to HTML, MHT, PDF and XLS.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Windows.Forms;
using DevExpress.XtraPivotGrid;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraCharts.Printing
{
    public enum PrintSizeMode { None, Stretch, Zoom }
}

namespace DevExpress.XtraCharts
{
    public enum ViewType
    {
        Bar, StackedBar, Point, Bubble, Line, StepLine, Spline, Area, StackedArea, Pie, Doughnut, Stock, CandleStick,
        SideBySideRangeBar, RangeBar, SideBySideGantt, Gantt, PolarPoint, PolarLine, PolarArea, Bar3D, Line3D, Area3D, Pie3D
    }
    public enum PointView { Argument, Values, ArgumentAndValues, SeriesName, Undefined }
    public enum NumericFormat { General, Scientific, FixedPoint, Currency, Percent, Number }
    public enum PieSeriesLabelPosition { Inside, Outside, TwoColumns, Radial, Tangent }

    public class Diagram { }
    public class XYDiagram : Diagram { }
    public class SimpleDiagram : Diagram { }
    public class Diagram3D : Diagram
    {
        public bool RuntimeRotation { get; set; }
        public bool RuntimeZooming { get; set; }
        public bool RuntimeScrolling { get; set; }
    }

    public class SeriesLabelBase
    {
        internal Action Changed;
        bool visible = true;
        public bool Visible { get { return visible; } set { visible = value; Changed?.Invoke(); } }
    }
    public class PieSeriesLabel : SeriesLabelBase
    {
        public PieSeriesLabelPosition Position { get; set; }
    }

    public class PercentOptions { public bool ValueAsPercent { get; set; } }
    public class NumericOptions { public NumericFormat Format { get; set; } public int Precision { get; set; } = 2; }
    public class PointOptions
    {
        public PointView PointView { get; set; } = PointView.Values;
        public NumericOptions ValueNumericOptions { get; } = new NumericOptions();
    }
    public class PiePointOptions : PointOptions
    {
        public PercentOptions PercentOptions { get; } = new PercentOptions();
    }

    public class ValueDataMemberCollection : CollectionBase
    {
        public string this[int index] => (string)List[index];
        public void AddRange(string[] members) { foreach (string m in members) List.Add(m); }
    }

    /// <summary>What every series of the chart is made from, and how it is drawn.</summary>
    public class SeriesBase
    {
        internal Action Changed;
        ViewType view = ViewType.Bar;
        public SeriesBase() { Relabel(); }
        public string ArgumentDataMember { get; set; } = "";
        public ValueDataMemberCollection ValueDataMembers { get; } = new ValueDataMemberCollection();
        public SeriesLabelBase Label { get; private set; }
        public PointOptions PointOptions { get; private set; }
        public ViewType View => view;
        public void ChangeView(ViewType viewType) { view = viewType; Relabel(); Changed?.Invoke(); }
        internal bool IsPie => view == ViewType.Pie || view == ViewType.Pie3D || view == ViewType.Doughnut;
        void Relabel()
        {
            bool visible = Label?.Visible ?? true;
            Label = IsPie ? new PieSeriesLabel() : new SeriesLabelBase();
            Label.Visible = visible;
            Label.Changed = () => Changed?.Invoke();
            PointOptions = IsPie ? new PiePointOptions() : new PointOptions();
        }
    }

    public class Series : SeriesBase
    {
        public Series(string name, ViewType view) { Name = name; ChangeView(view); }
        public string Name { get; set; }
        internal List<KeyValuePair<string, double>> Points = new List<KeyValuePair<string, double>>();
    }

    public class SeriesCollection : CollectionBase
    {
        public Series this[int index] => (Series)List[index];
        internal void Set(IEnumerable<Series> series) { List.Clear(); foreach (var s in series) List.Add(s); }
    }

    public class ChartOptionsPrint
    {
        public Printing.PrintSizeMode SizeMode { get; set; }
    }

    public partial class ChartControl : Control, ISupportInitialize, IShownTable
    {
        static readonly Color[] palette = { Color.SteelBlue, Color.IndianRed, Color.OliveDrab, Color.Goldenrod, Color.MediumPurple, Color.Teal, Color.Chocolate, Color.SlateGray };
        object dataSource;

        public ChartControl()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            BackColor = Color.White;
            SeriesTemplate.Changed = Invalidate;
        }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }

        public SeriesBase SeriesTemplate { get; } = new SeriesBase();
        public SeriesCollection Series { get { Collect(); return series; } }
        readonly SeriesCollection series = new SeriesCollection();
        public string SeriesDataMember { get; set; } = "";
        public ChartOptionsPrint OptionsPrint { get; } = new ChartOptionsPrint();
        /// <summary>
        /// Each read makes a new diagram here, so anything set on it, such as RuntimeRotation, is
        /// lost by the next read. DevExpress is unlike this: there the chart keeps one diagram and
        /// holds its settings.
        /// </summary>
        public Diagram Diagram => SeriesTemplate.View >= ViewType.Bar3D ? new Diagram3D() : SeriesTemplate.IsPie ? (Diagram)new SimpleDiagram() : new XYDiagram();

        /// <summary>A pivot grid (its cells) or a table (series, argument and value columns).</summary>
        public object DataSource
        {
            get { return dataSource; }
            set
            {
                if (dataSource is PivotGridControl old) old.DataChanged -= OnDataChanged;
                dataSource = value;
                if (dataSource is PivotGridControl p) p.DataChanged += OnDataChanged;
                Invalidate();
            }
        }
        void OnDataChanged(object sender, EventArgs e) { Invalidate(); }

        /// <summary>The points of each series, in the order they first appear.</summary>
        void Collect()
        {
            var points = new List<Tuple<string, string, double>>();
            if (dataSource is PivotGridControl pivot) points = pivot.ChartData();
            else
            {
                // A DataView gives only its underlying table here, so the view's row filter and
                // sort do not reach the chart. DevExpress is unlike this: there a chart bound to a
                // DataView shows the rows the view exposes.
                DataTable t = (dataSource as DataView)?.Table ?? dataSource as DataTable;
                string valueMember = SeriesTemplate.ValueDataMembers.Count > 0 ? SeriesTemplate.ValueDataMembers[0] : "";
                if (t != null && t.Columns.Contains(SeriesTemplate.ArgumentDataMember) && t.Columns.Contains(valueMember))
                    foreach (DataRow r in t.Rows)
                        if (double.TryParse(Convert.ToString(r[valueMember], CultureInfo.CurrentCulture), out double v))
                            points.Add(Tuple.Create(t.Columns.Contains(SeriesDataMember) ? Convert.ToString(r[SeriesDataMember]) : "", Convert.ToString(r[SeriesTemplate.ArgumentDataMember]), v));
            }
            var list = new List<Series>();
            foreach (var group in points.GroupBy(p => p.Item1))
            {
                var s = new Series(group.Key, SeriesTemplate.View);
                s.Label.Visible = SeriesTemplate.Label.Visible;
                s.Points = group.Select(p => new KeyValuePair<string, double>(p.Item2, p.Item3)).ToList();
                list.Add(s);
            }
            series.Set(list);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Draw(e.Graphics, ClientRectangle);
        }

        /// <summary>Draws the chart into the rectangle: a pie of the first series, or bars, lines, points or areas on axes.</summary>
        internal void Draw(Graphics g, Rectangle bounds)
        {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            g.Clear(BackColor);
            var all = Series.Cast<Series>().ToList();
            if (all.Count == 0 || all.All(s => s.Points.Count == 0))
            {
                TextRenderer.DrawText(g, "No data to chart", Font, bounds, Color.Gray, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
                return;
            }
            var legend = new Rectangle(bounds.Right - 150, bounds.Top + 10, 140, bounds.Height - 20);
            var plot = new Rectangle(bounds.Left + 50, bounds.Top + 15, Math.Max(50, bounds.Width - 220), Math.Max(50, bounds.Height - 60));
            // A pie view draws only the first series here, and the others are left out. DevExpress
            // is unlike this: it draws one pie for each series.
            if (SeriesTemplate.IsPie) DrawPie(g, all[0], plot, legend);
            else DrawXY(g, all, plot, legend);
        }

        void DrawPie(Graphics g, Series s, Rectangle plot, Rectangle legend)
        {
            double total = s.Points.Sum(p => Math.Abs(p.Value));
            int d = Math.Min(plot.Width, plot.Height);
            var circle = new Rectangle(plot.Left + (plot.Width - d) / 2, plot.Top + (plot.Height - d) / 2, d, d);
            float start = -90;
            for (int i = 0; i < s.Points.Count; i++)
            {
                float sweep = total == 0 ? 0 : (float)(360 * Math.Abs(s.Points[i].Value) / total);
                using (var b = new SolidBrush(palette[i % palette.Length])) g.FillPie(b, circle, start, sweep);
                if (s.Label.Visible && sweep > 8)
                {
                    double mid = (start + sweep / 2) * Math.PI / 180;
                    // The PieSeriesLabel Position is never read here, and every label sits a third
                    // of the diameter out from the centre. DevExpress is unlike this: it places
                    // pie labels by their Position.
                    var at = new PointF(circle.Left + d / 2f + (float)(Math.Cos(mid) * d / 3), circle.Top + d / 2f + (float)(Math.Sin(mid) * d / 3));
                    string text = (s.PointOptions as PiePointOptions)?.PercentOptions.ValueAsPercent == true ? (Math.Abs(s.Points[i].Value) / total).ToString("P0") : Value(s.Points[i].Value);
                    g.DrawString(text, Font, Brushes.Black, at);
                }
                start += sweep;
            }
            Legend(g, s.Points.Select(p => p.Key).ToList(), legend);
        }

        void DrawXY(Graphics g, List<Series> all, Rectangle plot, Rectangle legend)
        {
            var arguments = all.SelectMany(s => s.Points.Select(p => p.Key)).Distinct().ToList();
            bool stacked = SeriesTemplate.View == ViewType.StackedBar || SeriesTemplate.View == ViewType.StackedArea;
            double max = stacked ? arguments.Max(a => all.Sum(s => Math.Max(0, s.Points.Where(p => p.Key == a).Sum(p => p.Value)))) : all.Max(s => s.Points.Count == 0 ? 0 : s.Points.Max(p => p.Value));
            double min = Math.Min(0, all.Min(s => s.Points.Count == 0 ? 0 : s.Points.Min(p => p.Value)));
            if (max <= min) max = min + 1;
            Func<double, float> y = v => (float)(plot.Bottom - (v - min) / (max - min) * plot.Height);
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom);
            g.DrawLine(Pens.Black, plot.Left, y(0), plot.Right, y(0));
            for (int t = 0; t <= 4; t++)
            {
                double v = min + (max - min) * t / 4;
                g.DrawString(Value(v), Font, Brushes.Gray, 0, y(v) - 7);
            }
            float slot = plot.Width / (float)Math.Max(1, arguments.Count);
            for (int a = 0; a < arguments.Count; a++)
                g.DrawString(arguments[a], Font, Brushes.Black, new RectangleF(plot.Left + a * slot, plot.Bottom + 3, slot, 30), new StringFormat { Alignment = StringAlignment.Center });
            var stack = new double[arguments.Count];
            for (int si = 0; si < all.Count; si++)
            {
                Series s = all[si];
                Color color = palette[si % palette.Length];
                var pts = new List<PointF>();
                for (int a = 0; a < arguments.Count; a++)
                {
                    var match = s.Points.Where(p => p.Key == arguments[a]).ToList();
                    if (match.Count == 0) continue;
                    double v = match.Sum(p => p.Value);
                    float cx = plot.Left + a * slot + slot / 2;
                    if (SeriesTemplate.View == ViewType.Bar || SeriesTemplate.View == ViewType.Bar3D || SeriesTemplate.View == ViewType.StackedBar)
                    {
                        float w = stacked ? slot * 0.6f : slot * 0.8f / all.Count;
                        float x = stacked ? cx - w / 2 : plot.Left + a * slot + slot * 0.1f + si * w;
                        double bottom = stacked ? stack[a] : 0;
                        float top = y(bottom + v), bot = y(bottom);
                        using (var b = new SolidBrush(color)) g.FillRectangle(b, x, Math.Min(top, bot), w, Math.Abs(bot - top));
                        if (s.Label.Visible) g.DrawString(Value(v), Font, Brushes.Black, x, Math.Min(top, bot) - 14);
                        if (stacked) stack[a] += v;
                    }
                    else
                    {
                        pts.Add(new PointF(cx, y(v)));
                        if (s.Label.Visible) g.DrawString(Value(v), Font, Brushes.Black, cx + 3, y(v) - 14);
                    }
                }
                if (pts.Count == 0) continue;
                using (var pen = new Pen(color, 2))
                using (var brush = new SolidBrush(Color.FromArgb(120, color)))
                {
                    // Stacked areas are filled from zero here, not on top of the series before
                    // them, because only bars add to the stack. A StepLine gets straight segments.
                    // DevExpress is unlike this: it stacks areas and draws steps.
                    if (SeriesTemplate.View == ViewType.Area || SeriesTemplate.View == ViewType.StackedArea || SeriesTemplate.View == ViewType.Area3D)
                    {
                        var poly = new List<PointF> { new PointF(pts[0].X, y(0)) };
                        poly.AddRange(pts);
                        poly.Add(new PointF(pts[pts.Count - 1].X, y(0)));
                        g.FillPolygon(brush, poly.ToArray());
                    }
                    else if (SeriesTemplate.View == ViewType.Spline && pts.Count > 1) g.DrawCurve(pen, pts.ToArray());
                    else if (SeriesTemplate.View != ViewType.Point && SeriesTemplate.View != ViewType.Bubble && pts.Count > 1) g.DrawLines(pen, pts.ToArray());
                    foreach (PointF p in pts) g.FillEllipse(brush, p.X - 3, p.Y - 3, 6, 6);
                }
            }
            Legend(g, all.Select(s => s.Name).ToList(), legend);
        }

        void Legend(Graphics g, List<string> names, Rectangle r)
        {
            for (int i = 0; i < names.Count && 18 * i < r.Height; i++)
            {
                using (var b = new SolidBrush(palette[i % palette.Length])) g.FillRectangle(b, r.Left, r.Top + 18 * i + 2, 12, 12);
                g.DrawString(names[i], Font, Brushes.Black, r.Left + 16, r.Top + 18 * i);
            }
        }

        /// <summary>
        /// Labels and axis values are formatted here with "N0" at 1000 and above and "0.##" below
        /// it, and PointOptions.ValueNumericOptions Format and Precision are never read. DevExpress
        /// is unlike this: it formats values by those options.
        /// </summary>
        static string Value(double v) { return v.ToString(Math.Abs(v) >= 1000 ? "N0" : "0.##", CultureInfo.CurrentCulture); }

        ShownTable IShownTable.GetShownTable() { return Table(); }

        ShownTable Table()
        {
            var t = new ShownTable();
            t.Captions.AddRange(new[] { "Series", "Argument", "Value" });
            foreach (Series s in Series) foreach (var p in s.Points) t.Rows.Add(new object[] { s.Name, p.Key, p.Value });
            return t;
        }

        Bitmap Picture()
        {
            var size = new Size(Math.Max(Width, 640), Math.Max(Height, 400));
            var bmp = new Bitmap(size.Width, size.Height);
            using (Graphics g = Graphics.FromImage(bmp)) Draw(g, new Rectangle(Point.Empty, size));
            return bmp;
        }

        public void ExportToImage(string filePath, ImageFormat format)
        {
            using (Bitmap bmp = Picture()) bmp.Save(filePath, format);
        }

        string PngBase64()
        {
            using (Bitmap bmp = Picture())
            using (var ms = new MemoryStream()) { bmp.Save(ms, ImageFormat.Png); return Convert.ToBase64String(ms.ToArray(), Base64FormattingOptions.InsertLineBreaks); }
        }

        string Html(string imageSource)
        {
            var sb = new StringBuilder("<html><head><meta http-equiv=\"Content-Type\" content=\"text/html; charset=utf-8\"></head><body>\r\n");
            sb.Append("<img src=\"").Append(imageSource).Append("\" alt=\"chart\"/>\r\n<table border=\"1\" cellspacing=\"0\" cellpadding=\"2\">\r\n<tr><th>Series</th><th>Argument</th><th>Value</th></tr>\r\n");
            foreach (Series s in Series)
                foreach (var p in s.Points)
                    sb.Append("<tr><td>").Append(WebUtility.HtmlEncode(s.Name)).Append("</td><td>").Append(WebUtility.HtmlEncode(p.Key)).Append("</td><td>").Append(p.Value.ToString(CultureInfo.CurrentCulture)).Append("</td></tr>\r\n");
            return sb.Append("</table>\r\n</body></html>\r\n").ToString();
        }

        /// <summary>The picture of the chart (inline) and its points.</summary>
        public void ExportToHtml(string filePath) { File.WriteAllText(filePath, Html("data:image/png;base64," + PngBase64().Replace("\r\n", "")), Encoding.UTF8); }

        public void ExportToMht(string filePath)
        {
            const string boundary = "----=_NextPart_Chart";
            string html = Convert.ToBase64String(Encoding.UTF8.GetBytes(Html("chart.png")), Base64FormattingOptions.InsertLineBreaks);
            File.WriteAllText(filePath, "MIME-Version: 1.0\r\nContent-Type: multipart/related; boundary=\"" + boundary + "\"; type=\"text/html\"\r\n\r\n"
                + "--" + boundary + "\r\nContent-Type: text/html; charset=\"utf-8\"\r\nContent-Transfer-Encoding: base64\r\nContent-Location: file:///chart.html\r\n\r\n" + html + "\r\n\r\n"
                + "--" + boundary + "\r\nContent-Type: image/png\r\nContent-Transfer-Encoding: base64\r\nContent-Location: chart.png\r\n\r\n" + PngBase64() + "\r\n\r\n--" + boundary + "--\r\n", Encoding.ASCII);
        }

        /// <summary>
        /// PDF and XLS get the series, argument and value table here, not the chart picture.
        /// DevExpress is unlike this: it exports the drawn chart.
        /// </summary>
        public void ExportToPdf(string filePath) { ExportWriter.Write(Table(), filePath, ExportFormat.Pdf); }
        public void ExportToXls(string filePath) { ExportWriter.Write(Table(), filePath, ExportFormat.Xls); }
    }
}
