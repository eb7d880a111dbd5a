// Stand-in for DevExpress.XtraCharts.ChartControl (DevExpress Charts for WinForms): a Windows Forms
// control that holds series, diagram, legend and titles, builds its series from a bound pivot grid
// (one series per column, one point per row) or list, and draws them plainly.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraPivotGrid;

namespace DevExpress.XtraCharts
{
    public class ChartOptionsPrint
    {
        public Printing.PrintSizeMode SizeMode { get; set; }
    }

    public class CrosshairOptions
    {
        public bool ShowArgumentLine { get; set; }
        public bool ShowValueLine { get; set; }
        public CrosshairLabelMode CrosshairLabelMode { get; set; }
        public CrosshairSnapMode SnapMode { get; set; }
        public bool ShowCrosshairLabels { get; set; } = true;
        public bool ShowArgumentLabels { get; set; }
        public bool ShowValueLabels { get; set; }
        public Color ValueLineColor { get; set; }
        public bool ShowGroupHeaders { get; set; } = true;
        public bool HighlightPoints { get; set; } = true;
    }

    public class ChartControl : Control, ISupportInitialize
    {
        Diagram diagram;
        object dataSource;

        public ChartControl()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint, true);
            BackColor = Color.White;
            Series = new SeriesCollection(this);
            // The series made from DataSource take the template's view when it changes.
            SeriesTemplate.ViewChanged = () => { if (dataSource != null) RefreshData(); };
        }

        public SeriesCollection Series { get; }
        public bool ToolTipEnabled { get; set; } = true;
        public SeriesBase SeriesTemplate { get; } = new SeriesBase();
        public Legend Legend { get; } = new Legend();
        public ChartTitleCollection Titles { get; } = new ChartTitleCollection();
        public AnnotationRepository AnnotationRepository { get; } = new AnnotationRepository();
        public ChartOptionsPrint OptionsPrint { get; } = new ChartOptionsPrint();
        public CrosshairOptions CrosshairOptions { get; } = new CrosshairOptions();
        public DefaultBoolean CrosshairEnabled { get; set; }
        public bool RuntimeHitTesting { get; set; }
        public ElementSelectionMode SelectionMode { get; set; }
        public SeriesSelectionMode SeriesSelectionMode { get; set; }
        public ChartAnimationMode AnimationStartMode { get; set; }
        public string PaletteName { get; set; } = "";

        public event EventHandler BoundDataChanged;

        /// <summary>The designers' way of filling Series.</summary>
        public Series[] SeriesSerializable
        {
            get => Series.ToArray();
            set { Series.Clear(); Series.AddRange(value ?? new Series[0]); Invalidate(); }
        }

        /// <summary>The diagram of the series' view: a pie gets a simple diagram, a radar view a
        /// radar diagram, the others an XY diagram; one that fits is kept.</summary>
        public Diagram Diagram
        {
            get
            {
                var view = Series.FirstOrDefault()?.View ?? SeriesTemplate.View;
                var wanted = view.CreateDiagram();
                if (diagram == null || diagram.GetType() != wanted.GetType()) diagram = wanted;
                return diagram;
            }
            set => diagram = value;
        }

        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; RefreshData(); }
        }

        /// <summary>Rebuilds the series taken from DataSource.</summary>
        public void RefreshData()
        {
            foreach (var s in Series) s.Bind(true);
            if (dataSource == null) { Invalidate(); return; }
            if (dataSource is PivotGridControl pivot) FromPivot(pivot);
            else if (!string.IsNullOrEmpty(SeriesTemplate.ArgumentDataMember) && SeriesTemplate.ValueDataMembers.Count > 0) FromList();
            BoundDataChanged?.Invoke(this, EventArgs.Empty);
            Invalidate();
        }

        Series NewSeries(string name)
        {
            var s = new Series { Name = name, View = (SeriesViewBase)Activator.CreateInstance(SeriesTemplate.View.GetType()) };
            s.Label.TextPattern = SeriesTemplate.Label.TextPattern;
            s.LabelsVisibility = SeriesTemplate.LabelsVisibility;
            s.LegendTextPattern = SeriesTemplate.LegendTextPattern;
            return s;
        }

        void FromPivot(PivotGridControl pivot)
        {
            Series.Clear();
            var cells = pivot.Cells;
            bool byColumns = pivot.OptionsChartDataSource.ProvideDataByColumns;
            int outer = byColumns ? cells.ColumnCount : cells.RowCount, inner = byColumns ? cells.RowCount : cells.ColumnCount;
            for (int o = 0; o < outer; o++)
            {
                PivotCellEventArgs first = null;
                Series series = null;
                for (int i = 0; i < inner; i++)
                {
                    var cell = byColumns ? cells.GetCellInfo(o, i) : cells.GetCellInfo(i, o);
                    if (!Provided(pivot, cell)) continue;
                    if (series == null)
                    {
                        first = cell;
                        series = NewSeries(Names(cell, byColumns ? cell.GetColumnFields() : cell.GetRowFields()));
                    }
                    var arg = Names(cell, byColumns ? cell.GetRowFields() : cell.GetColumnFields());
                    var v = cell.Value;
                    series.Points.Add(new SeriesPoint(arg, v == null || v is DBNull ? 0 : Convert.ToDouble(v)));
                }
                if (series != null) Series.Add(series);
            }
        }

        static bool Provided(PivotGridControl pivot, PivotCellEventArgs cell)
        {
            var o = pivot.OptionsChartDataSource;
            bool Ok(PivotGridValueType t, bool totals, bool grand) =>
                t == PivotGridValueType.Value || (t == PivotGridValueType.Total && totals) || (t == PivotGridValueType.GrandTotal && grand);
            return Ok(cell.ColumnValueType, o.ProvideColumnTotals, o.ProvideColumnGrandTotals) && Ok(cell.RowValueType, o.ProvideRowTotals, o.ProvideRowGrandTotals);
        }

        static string Names(PivotCellEventArgs cell, PivotGridField[] fields) =>
            string.Join(" | ", fields.Select(f => Convert.ToString(cell.GetFieldValue(f))).Where(s => s != ""));

        internal static IEnumerable Rows(object source) =>
            (source is IListSource ls ? ls.GetList() : source as IEnumerable) ?? new object[0];

        internal static object Field(object row, string member) => TypeDescriptor.GetProperties(row).Find(member, true)?.GetValue(row);

        void FromList()
        {
            Series.Clear();
            var series = NewSeries(SeriesTemplate.ValueDataMembers[0]);
            foreach (var row in Rows(dataSource))
                series.Points.Add(new SeriesPoint(Field(row, SeriesTemplate.ArgumentDataMember), SeriesTemplate.ValueDataMembers.Select(m => Field(row, m)).ToArray()));
            Series.Add(series);
        }

        public void Animate() => Invalidate();
        public void BeginInit() { }
        public void EndInit() { }

        public void ExportToImage(Stream stream, ImageFormat format)
        {
            using (var bmp = new Bitmap(Math.Max(1, Width), Math.Max(1, Height)))
            {
                using (var g = Graphics.FromImage(bmp)) { g.Clear(BackColor); Draw(g); }
                bmp.Save(stream, format);
            }
        }

        public void ExportToImage(string fileName, ImageFormat format)
        {
            using (var f = File.Create(fileName)) ExportToImage(f, format);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Draw(e.Graphics);
        }

        static readonly Color[] Palette = { Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Chocolate, Color.CadetBlue, Color.OliveDrab };

        void Draw(Graphics g)
        {
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            float top = 4;
            foreach (var t in Titles.Where(t => t.Visible))
            {
                var f = t.Font ?? new Font(Font.FontFamily, 12, FontStyle.Bold);
                g.DrawString(t.Text, f, Brushes.Black, 8, top);
                top += g.MeasureString(t.Text, f).Height;
            }
            var visible = Series.Where(s => s.Visible && s.Points.Count > 0).ToList();
            if (visible.Count == 0) return;
            var area = new RectangleF(40, top + 8, Width - 200, Height - top - 40);
            if (area.Width < 10 || area.Height < 10) return;
            if (visible[0].View is SimpleDiagramSeriesViewBase)
            {
                var pts = visible[0].Points;
                double sum = pts.Sum(p => Math.Abs(p.Values.FirstOrDefault()));
                float start = 0, d = Math.Min(area.Width, area.Height);
                for (int i = 0; i < pts.Count && sum > 0; i++)
                {
                    float sweep = (float)(360 * Math.Abs(pts[i].Values.FirstOrDefault()) / sum);
                    using (var b = new SolidBrush(Palette[i % Palette.Length])) g.FillPie(b, area.X, area.Y, d, d, start, sweep);
                    start += sweep;
                }
            }
            else
            {
                var args = visible.SelectMany(s => s.Points.Select(p => p.Argument)).Distinct().ToList();
                double max = Math.Max(1e-9, visible.SelectMany(s => s.Points.Select(p => p.Values.FirstOrDefault())).Max());
                double min = Math.Min(0, visible.SelectMany(s => s.Points.Select(p => p.Values.FirstOrDefault())).Min());
                float Y(double v) => (float)(area.Bottom - (v - min) / (max - min) * area.Height);
                float step = area.Width / Math.Max(1, args.Count);
                g.DrawLine(Pens.Gray, area.Left, area.Top, area.Left, area.Bottom);
                g.DrawLine(Pens.Gray, area.Left, Y(0), area.Right, Y(0));
                for (int s = 0; s < visible.Count; s++)
                {
                    var color = visible[s].View.Color.IsEmpty ? Palette[s % Palette.Length] : visible[s].View.Color;
                    PointF? last = null;
                    foreach (var p in visible[s].Points)
                    {
                        int a = args.IndexOf(p.Argument);
                        float x = area.Left + step * a + step / 2, y = Y(p.Values.FirstOrDefault());
                        if (visible[s].View is BarSeriesView)
                        {
                            float w = step * 0.8f / visible.Count, bx = area.Left + step * a + step * 0.1f + w * s;
                            using (var b = new SolidBrush(color)) g.FillRectangle(b, bx, Math.Min(y, Y(0)), w, Math.Abs(Y(0) - y));
                        }
                        else
                        {
                            using (var b = new SolidBrush(color)) g.FillEllipse(b, x - 3, y - 3, 6, 6);
                            if (visible[s].View is LineSeriesView && last != null) using (var pen = new Pen(color, 2)) g.DrawLine(pen, last.Value, new PointF(x, y));
                            last = new PointF(x, y);
                        }
                    }
                }
            }
            if (Legend.Visibility == DefaultBoolean.False) return;
            float ly = area.Top;
            for (int s = 0; s < visible.Count; s++)
            {
                using (var b = new SolidBrush(visible[s].View.Color.IsEmpty ? Palette[s % Palette.Length] : visible[s].View.Color)) g.FillRectangle(b, Width - 150, ly + 3, 10, 10);
                g.DrawString(visible[s].Name, Font, Brushes.Black, Width - 136, ly);
                ly += 16;
            }
        }
    }
}
