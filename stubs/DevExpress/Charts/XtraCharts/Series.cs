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
        public SeriesPoint() { }
        public SeriesPoint(object argument, params double[] values) { Argument = Convert.ToString(argument); NumericalArgument = argument is IConvertible c && !(argument is string) ? c.ToDouble(null) : 0; Values = values ?? new double[0]; }
        public SeriesPoint(object argument, params object[] values) : this(argument, (values ?? new object[0]).Select(v => v == null || v is DBNull ? 0 : Convert.ToDouble(v)).ToArray()) { }
        public string Argument { get; set; } = "";
        public double NumericalArgument { get; set; }
        public double[] Values { get; set; } = new double[0];
        public Color Color { get; set; }
        public object Tag { get; set; }
        public bool IsEmpty { get; set; }
    }

    public class SeriesPointCollection : Collection<SeriesPoint>
    {
        public void AddRange(IEnumerable<SeriesPoint> points) { foreach (var p in points) Add(p); }
    }

    public class SeriesLabelBase
    {
        public string TextPattern { get; set; } = "";
        public DefaultBoolean Visible { get; set; }
        public Font Font { get; set; }
        public Color TextColor { get; set; }
        public Color BackColor { get; set; }
    }

    public class SeriesBase : ChartElement
    {
        SeriesViewBase view = new SideBySideBarSeriesView();

        public SeriesViewBase View { get => view; set => view = value ?? new SideBySideBarSeriesView(); }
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
        public Series() { }
        public Series(string name, ViewType viewType) { Name = name; ChangeView(viewType); }
        public string Name { get; set; } = "";
        public SeriesPointCollection Points { get; } = new SeriesPointCollection();
        public bool Visible { get; set; } = true;
        public string LegendText { get; set; } = "";
        public object DataSource { get; set; }
        public object Tag { get; set; }
        public bool CheckedInLegend { get; set; } = true;
    }

    public class SeriesCollection : Collection<Series>
    {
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

    public class BarSeriesView : XYDiagram2DSeriesViewBase { public double BarWidth { get; set; } = 0.6; }
    public class SideBySideBarSeriesView : BarSeriesView { }
    public class StackedBarSeriesView : BarSeriesView { }
    public class FullStackedBarSeriesView : BarSeriesView { }

    public class PointSeriesView : XYDiagram2DSeriesViewBase { }

    public class LineSeriesView : PointSeriesView
    {
        public LineStyle LineStyle { get; } = new LineStyle();
        public DefaultBoolean MarkerVisibility { get; set; }
    }

    public class SplineSeriesView : LineSeriesView { }
    public class AreaSeriesView : XYDiagram2DSeriesViewBase { public byte Transparency { get; set; } }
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
    public class RadarAreaSeriesView : RadarLineSeriesView { }

    public abstract class SeriesView3DBase : SeriesViewBase
    {
        internal override Diagram CreateDiagram() => new XYDiagram3D();
    }

    public class Bar3DSeriesView : SeriesView3DBase { }
    public class Area3DSeriesView : SeriesView3DBase { }
    public class Pie3DSeriesView : SeriesView3DBase { internal override Diagram CreateDiagram() => new SimpleDiagram3D(); }
}
