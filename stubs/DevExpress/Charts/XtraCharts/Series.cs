// Stand-in for DevExpress.XtraCharts' series, points and series views (DevExpress Charts for
// WinForms): a series keeps its points, view, labels and data members.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using DevExpress.Utils;

namespace DevExpress.XtraCharts
{
    public class SeriesPoint
    {
        /// <summary>
        /// Only the argument's text is kept in this stub; DevExpress also keeps a number or date
        /// argument as such, in NumericalArgument or DateTimeArgument.
        /// </summary>
        public SeriesPoint(object argument, params double[] values) { Annotations = new SeriesPointAnnotationCollection(this); Argument = Convert.ToString(argument); Values = values ?? new double[0]; }
        public SeriesPoint(object argument, params object[] values) : this(argument, (values ?? new object[0]).Select(v => v == null || v is DBNull ? 0 : Convert.ToDouble(v)).ToArray()) { }
        public string Argument { get; set; } = "";
        public double[] Values { get; set; } = new double[0];
        public Color Color { get; set; }
        public object Tag { get; set; }
        public SeriesPointAnnotationCollection Annotations { get; }
        internal Series Series { get; set; }

        public SeriesPoint(): this(null, new double[0]) { }
    }

    /// <summary>The annotations anchored to a point; each also goes to its chart's AnnotationRepository.</summary>
    public class SeriesPointAnnotationCollection : Collection<Annotation>
    {
        readonly SeriesPoint point;
        internal SeriesPointAnnotationCollection(SeriesPoint point) { this.point = point; }

        public ImageAnnotation AddImageAnnotation(string name, Image image)
        {
            var a = new ImageAnnotation(name, image);
            Add(a);
            point.Series?.Chart?.AnnotationRepository.Add(a);
            return a;
        }

        public TextAnnotation AddTextAnnotation(string name, string text)
        {
            var a = new TextAnnotation(name, text);
            Add(a);
            point.Series?.Chart?.AnnotationRepository.Add(a);
            return a;
        }
    }

    public class SeriesPointCollection : Collection<SeriesPoint>
    {
        readonly Series owner;
        internal SeriesPointCollection(Series owner) { this.owner = owner; }
        protected override void InsertItem(int index, SeriesPoint item) { item.Series = owner; base.InsertItem(index, item); }
        protected override void SetItem(int index, SeriesPoint item) { item.Series = owner; base.SetItem(index, item); }
        public void AddRange(IEnumerable<SeriesPoint> points) { foreach (var p in points) Add(p); }
    }

    public class SeriesLabelBase
    {
        public string TextPattern { get; set; } = "";
        public DefaultBoolean Visible { get; set; }
        public Font Font { get; set; }
        public Color BackColor { get; set; }
    }

    public class SeriesBase : ChartElement
    {
        SeriesViewBase view = new SideBySideBarSeriesView();

        public SeriesViewBase View { get => view; set { view = value ?? new SideBySideBarSeriesView(); ViewChanged?.Invoke(); } }
        internal Action ViewChanged;
        public SeriesLabelBase Label { get; } = new SeriesLabelBase();
        public DefaultBoolean LabelsVisibility { get; set; } = DefaultBoolean.Default;
        public string LegendTextPattern { get; set; } = "";
        public string ArgumentDataMember { get; set; } = "";
        public List<string> ValueDataMembers { get; } = new List<string>();
        public ScaleType ArgumentScaleType { get; set; }
        public ScaleType ValueScaleType { get; set; } = ScaleType.Numerical;
        public bool ShowInLegend { get; set; } = true;
        public DefaultBoolean CrosshairEnabled { get; set; }
        public string ToolTipSeriesPattern { get; set; } = "";
        public string ToolTipPointPattern { get; set; } = "";
        public DefaultBoolean ToolTipEnabled { get; set; }
        public SortingMode SeriesPointsSorting { get; set; }
        public SeriesPointKey SeriesPointsSortingKey { get; set; }

        /// <summary>Gives the series the default view of that type.</summary>
        public void ChangeView(ViewType viewType) => View = SeriesViewBase.Create(viewType);
    }

    public class Series : SeriesBase
    {
        readonly SeriesPointCollection points;
        string boundTo;

        public Series() { points = new SeriesPointCollection(this); }
        public Series(string name, ViewType viewType) : this() { Name = name; ChangeView(viewType); }
        public string Name { get; set; } = "";
        public int SeriesID { get; set; }
        /// <summary>The points; a series with ArgumentDataMember and ValueDataMembers takes them from
        /// its DataSource, or else the chart's, one point per row.</summary>
        public SeriesPointCollection Points { get { Bind(false); return points; } }
        internal ChartControl Chart { get; set; }

        internal void Bind(bool again)
        {
            var source = DataSource ?? Chart?.DataSource;
            if (source == null || source is DevExpress.XtraPivotGrid.PivotGridControl || string.IsNullOrEmpty(ArgumentDataMember) || ValueDataMembers.Count == 0) return;
            string key = System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(source) + "|" + ArgumentDataMember + "|" + string.Join(",", ValueDataMembers);
            if (!again && key == boundTo) return;
            boundTo = key;
            points.Clear();
            foreach (var row in ChartControl.Rows(source))
                points.Add(new SeriesPoint(ChartControl.Field(row, ArgumentDataMember), ValueDataMembers.Select(m => ChartControl.Field(row, m)).ToArray()));
        }
        public bool Visible { get; set; } = true;
        public string LegendText { get; set; } = "";
        public object DataSource { get; set; }
        public object Tag { get; set; }
    }

    public class SeriesCollection : Collection<Series>
    {
        readonly ChartControl owner;
        public SeriesCollection() { }
        internal SeriesCollection(ChartControl owner) { this.owner = owner; }
        protected override void InsertItem(int index, Series item) { item.Chart = owner; base.InsertItem(index, item); owner?.Invalidate(); }
        protected override void RemoveItem(int index) { this[index].Chart = null; base.RemoveItem(index); owner?.Invalidate(); }
        protected override void ClearItems() { foreach (var s in this) s.Chart = null; base.ClearItems(); owner?.Invalidate(); }

        /// <summary>Adds a series of that name with the default view of that type.</summary>
        public Series Add(string name, ViewType viewType)
        {
            var s = new Series(name, viewType);
            Add(s);
            return s;
        }

        public void AddRange(IEnumerable<Series> series) { foreach (var s in series) Add(s); }
        public Series this[string name] => this.FirstOrDefault(s => s.Name == name);
    }

    // Views
    public abstract class SeriesViewBase : ChartElement
    {
        public Color Color { get; set; }
        public bool ColorEach { get; set; }

        internal static SeriesViewBase Create(ViewType type)
        {
            switch (type)
            {
                case ViewType.StackedBar: return new StackedBarSeriesView();
                case ViewType.FullStackedBar: return new FullStackedBarSeriesView();
                case ViewType.Pie: return new PieSeriesView();
                case ViewType.Doughnut: return new DoughnutSeriesView();
                case ViewType.Point: return new PointSeriesView();
                case ViewType.Line: return new LineSeriesView();
                case ViewType.Spline: return new SplineSeriesView();
                case ViewType.Area: return new AreaSeriesView();
                case ViewType.StackedArea: return new StackedAreaSeriesView();
                case ViewType.RadarArea: return new RadarAreaSeriesView();
                case ViewType.RadarLine: return new RadarLineSeriesView();
                case ViewType.RadarPoint: return new RadarPointSeriesView();
                case ViewType.Bar3D: return new Bar3DSeriesView();
                case ViewType.Area3D: return new Area3DSeriesView();
                case ViewType.Pie3D: return new Pie3DSeriesView();
                // This stub gives a side-by-side bar view for every view type not listed above,
                // whereas DevExpress creates the matching view for each view type.
                default: return new SideBySideBarSeriesView();
            }
        }

        /// <summary>The diagram a series of this view is drawn on.</summary>
        internal virtual Diagram CreateDiagram() => new XYDiagram();
    }

    public abstract class XYDiagram2DSeriesViewBase : SeriesViewBase
    {
        public IndicatorCollection Indicators { get; } = new IndicatorCollection();
    }

    public class BarSeriesView : XYDiagram2DSeriesViewBase { }
    public class SideBySideBarSeriesView : BarSeriesView { }
    public class StackedBarSeriesView : BarSeriesView { }
    public class FullStackedBarSeriesView : BarSeriesView { }

    public class PointSeriesView : XYDiagram2DSeriesViewBase { }

    public class LineSeriesView : PointSeriesView
    {
        public LineStyle LineStyle { get; } = new LineStyle();
    }

    public class SplineSeriesView : LineSeriesView { }
    /// <summary>Views whose colours can be see-through (0 opaque to 255 clear).</summary>
    public interface ISupportTransparency
    {
        byte Transparency { get; set; }
    }

    public class AreaSeriesView : XYDiagram2DSeriesViewBase, ISupportTransparency { public byte Transparency { get; set; } }
    public class StackedAreaSeriesView : AreaSeriesView { }

    public abstract class SimpleDiagramSeriesViewBase : SeriesViewBase
    {
        internal override Diagram CreateDiagram() => new SimpleDiagram();
    }

    public class PieSeriesView : SimpleDiagramSeriesViewBase { }
    public class DoughnutSeriesView : PieSeriesView { }

    public abstract class RadarSeriesViewBase : SeriesViewBase
    {
        internal override Diagram CreateDiagram() => new RadarDiagram();
    }

    public class RadarPointSeriesView : RadarSeriesViewBase { }
    public class RadarLineSeriesView : RadarPointSeriesView { }
    public class RadarAreaSeriesView : RadarLineSeriesView, ISupportTransparency { public byte Transparency { get; set; } }

    public abstract class SeriesView3DBase : SeriesViewBase
    {
        internal override Diagram CreateDiagram() => new XYDiagram3D();
    }

    public class Bar3DSeriesView : SeriesView3DBase, ISupportTransparency { public byte Transparency { get; set; } }
    public class Area3DSeriesView : SeriesView3DBase, ISupportTransparency { public byte Transparency { get; set; } }
    public class Pie3DSeriesView : SeriesView3DBase { internal override Diagram CreateDiagram() => new SimpleDiagram3D(); }
}
