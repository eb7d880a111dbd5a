// Stand-in for DevExpress.XtraCharts' chart elements (DevExpress Charts for WinForms): series with
// their points and views, diagrams and axes, legends, titles, constant lines and indicators keep
// everything the code sets, so the code's results can be read back.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using DevExpress.Utils;

namespace DevExpress.XtraCharts
{
    public enum ViewType
    {
        Bar, StackedBar, FullStackedBar, SideBySideStackedBar, SideBySideFullStackedBar, Pie, Doughnut, Funnel,
        Point, Bubble, Line, StackedLine, FullStackedLine, StepLine, Spline, ScatterLine, SwiftPlot, Area, StepArea,
        SplineArea, StackedArea, StackedSplineArea, FullStackedArea, FullStackedSplineArea, RangeArea, RangeBar,
        SideBySideRangeBar, Stock, CandleStick, Gantt, SideBySideGantt, PolarPoint, PolarLine, PolarArea,
        RadarPoint, RadarLine, RadarArea, Bar3D, StackedBar3D, FullStackedBar3D, ManhattanBar, SideBySideStackedBar3D,
        SideBySideFullStackedBar3D, Pie3D, Doughnut3D, Funnel3D, Line3D, StackedLine3D, FullStackedLine3D, StepLine3D,
        Area3D, StackedArea3D, FullStackedArea3D, Spline3D, SplineArea3D, StackedSplineArea3D, FullStackedSplineArea3D
    }

    public enum ScaleType { Auto, Numerical, TimeSpan }
    public enum SortingMode { None, Ascending, Descending }
    public enum SeriesPointKey { Argument, Value_1 }
    public enum NumericFormat { General, Percent, Number }
    public enum DashStyle { Solid, Dot }
    public enum LegendMarkerMode { Marker }
    public enum CrosshairLabelMode { ShowForEachSeries, ShowCommonForAllSeries }
    public enum CrosshairSnapMode { NearestArgument }
    public enum PaneLayoutDirection { Vertical, Horizontal }
    public enum ChartAnimationMode { OnLoad, OnDataProviderChange }
    public enum ElementSelectionMode { None, Single }
    public enum SeriesSelectionMode { Point, Series }
    public enum RadarDiagramRotationDirection { Clockwise, Counterclockwise }
    public enum ValueLevel { Value }

    /// <summary>The base of the elements the designers initialise in BeginInit/EndInit pairs.</summary>
    public abstract class ChartElement : ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class LineStyle
    {
        public DashStyle DashStyle { get; set; } = DashStyle.Solid;
        public int Thickness { get; set; } = 1;
    }

    public class NumericOptions
    {
        public NumericFormat Format { get; set; }
        public int Precision { get; set; } = 2;
    }

    public class Title
    {
        public string Text { get; set; } = "";
        public DefaultBoolean Visibility { get; set; }
        public DefaultBoolean EnableAntialiasing { get; set; }
        public Font Font { get; set; }
        public StringAlignment Alignment { get; set; } = StringAlignment.Center;
    }

    public class ChartTitle : Title
    {
        public int Indent { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class ChartTitleCollection : Collection<ChartTitle>
    {
        public void AddRange(IEnumerable<ChartTitle> titles) { foreach (var t in titles) Add(t); }
    }

    public class Legend
    {
        public string Name { get; set; } = "Default Legend";
        public int LegendID { get; set; } = -1;
        public DefaultBoolean Visibility { get; set; } = DefaultBoolean.Default;
        public bool Visible { get => Visibility != DefaultBoolean.False; set => Visibility = value ? DefaultBoolean.True : DefaultBoolean.False; }
        public LegendMarkerMode MarkerMode { get; set; } = LegendMarkerMode.Marker;
    }

    public class ConstantLine : ChartElement
    {
        public ConstantLine() { }
        public ConstantLine(string name) { Name = name; }
        public ConstantLine(string name, object axisValue) { Name = name; AxisValue = axisValue; }
        public string Name { get; set; } = "";
        public object AxisValue { get; set; }
        public string AxisValueSerializable { get => Convert.ToString(AxisValue, System.Globalization.CultureInfo.InvariantCulture); set => AxisValue = value; }
        public Color Color { get; set; }
        public LineStyle LineStyle { get; } = new LineStyle();
        public Title Title { get; } = new Title();
        public string LegendText { get; set; } = "";
        public bool ShowInLegend { get; set; } = true;
        public bool ShowBehind { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class ConstantLineCollection : Collection<ConstantLine>
    {
        public void AddRange(IEnumerable<ConstantLine> lines) { foreach (var l in lines) Add(l); }
    }

    public class AxisLabel
    {
        public string TextPattern { get; set; } = "";
        public bool Visible { get; set; } = true;
        public NumericOptions NumericOptions { get; } = new NumericOptions();
        public DefaultBoolean Visibility { get; set; }
        public Font Font { get; set; }
    }

    public class GridLines
    {
        public bool Visible { get; set; }
        public Color Color { get; set; }
    }

    public class ScaleBreakOptions { public bool Enabled { get; set; } }

    public class ScrollingRange
    {
        public bool SideMarginsEnabled { get; set; } = true;
    }

    public class AxisRange
    {
        public bool Auto { get; set; } = true;
    }

    public class Range
    {
        public bool SideMarginsEnabled { get; set; } = true;
        public ScrollingRange ScrollingRange { get; } = new ScrollingRange();
    }

    public class AxisBase
    {
        public Title Title { get; } = new Title();
        public AxisLabel Label { get; } = new AxisLabel();
        public DefaultBoolean Visibility { get; set; } = DefaultBoolean.Default;
        public bool Visible { get => Visibility != DefaultBoolean.False; set => Visibility = value ? DefaultBoolean.True : DefaultBoolean.False; }
        public string VisibleInPanesSerializable { get; set; } = "-1";
        public NumericOptions NumericOptions => Label.NumericOptions;
        public GridLines GridLines { get; } = new GridLines();
        public ConstantLineCollection ConstantLines { get; } = new ConstantLineCollection();
        public ScaleBreakOptions AutoScaleBreaks { get; } = new ScaleBreakOptions();
        public Range Range { get; } = new Range();
        public AxisRange VisualRange { get; } = new AxisRange();
        public bool Logarithmic { get; set; }
        public Color Color { get; set; }
    }

    public class AxisX : AxisBase { }
    public class AxisY : AxisBase { }
    public class RadarAxisX : AxisBase { }
    public class RadarAxisY : AxisBase { }

    public abstract class Diagram : ChartElement { }

    public class PaneLayout { public PaneLayoutDirection Direction { get; set; } }

    public class XYDiagram : Diagram
    {
        public AxisX AxisX { get; } = new AxisX();
        public AxisY AxisY { get; } = new AxisY();
        public bool Rotated { get; set; }
        public PaneLayoutDirection PaneLayoutDirection { get => PaneLayout.Direction; set => PaneLayout.Direction = value; }
        public PaneLayout PaneLayout { get; } = new PaneLayout();
    }


    public class RadarDiagram : Diagram
    {
        public RadarAxisX AxisX { get; } = new RadarAxisX();
        public RadarAxisY AxisY { get; } = new RadarAxisY();
        public RadarDiagramRotationDirection RotationDirection { get; set; }
    }

    public class SimpleDiagram : Diagram { }
    public class SimpleDiagram3D : Diagram { }

    public class Diagram3D : Diagram
    {
        public bool RuntimeRotation { get; set; }
        public bool RuntimeZooming { get; set; }
        public bool RuntimeScrolling { get; set; }
    }

    public class XYDiagram3D : Diagram3D { }

    // Indicators
    public abstract class Indicator : ChartElement
    {
        public string Name { get; set; } = "";
        public bool Visible { get; set; } = true;
        public Color Color { get; set; }
        public LineStyle LineStyle { get; } = new LineStyle();
        public bool ShowInLegend { get; set; } = true;
        public string LegendText { get; set; } = "";
    }

    public abstract class MovingAverage : Indicator
    {
        public int PointsCount { get; set; } = 10;
        public ValueLevel ValueLevel { get; set; }
    }

    public class SimpleMovingAverage : MovingAverage
    {
        public SimpleMovingAverage() { }
        public SimpleMovingAverage(string name) { Name = name; }
        public SimpleMovingAverage(string name, ValueLevel valueLevel) { Name = name; ValueLevel = valueLevel; }
    }

    public class IndicatorCollection : Collection<Indicator>
    {
        public void AddRange(IEnumerable<Indicator> items) { foreach (var i in items) Add(i); }
    }

    // Annotations
    public abstract class Annotation : ChartElement
    {
        public string Name { get; set; } = "";
        public bool RuntimeMoving { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class ImageAnnotation : Annotation
    {
        public ImageAnnotation() { }
        public ImageAnnotation(string name) { Name = name; }
        public ImageAnnotation(string name, Image image) { Name = name; Image = image; }
        public Image Image { get; set; }
    }

    public class TextAnnotation : Annotation
    {
        public TextAnnotation() { }
        public TextAnnotation(string name, string text) { Name = name; Text = text; }
        public string Text { get; set; } = "";
    }

    public class AnnotationRepository : Collection<Annotation>
    {
        public Annotation GetElementByName(string name) => this.FirstOrDefault(a => a.Name == name);
        public void AddRange(IEnumerable<Annotation> items) { foreach (var a in items) Add(a); }
    }
}

namespace DevExpress.XtraCharts.Printing
{
    public enum PrintSizeMode { None, Zoom }
}
