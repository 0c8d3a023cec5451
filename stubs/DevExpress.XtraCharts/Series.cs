// Stand-in for DevExpress.XtraCharts (DevExpress WinForms charts): series, points, views, markers,
// titles and text annotations as CodeBase's graph forms call them. Written from its callers.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace DevExpress.XtraCharts
{
    public enum ViewType { Line, Point }
    public enum MarkerKind { Square, Circle, Cross }
    public enum DashStyle { Solid, Dash }
    public enum FillMode { Solid }
    public enum AnnotationConnectorStyle { Tail }
    public enum ShapeKind { Rectangle }

    /// <summary>An argument (X) with its values (Y); only the first value is drawn.</summary>
    public class SeriesPoint
    {
        public SeriesPoint(double argument, params double[] values)
        {
            Argument = argument;
            Values = values ?? new double[0];
        }
        public double Argument { get; }
        public double[] Values { get; }
        public AnnotationCollection Annotations { get; } = new AnnotationCollection();
    }

    public class SeriesPointCollection : List<SeriesPoint>
    {
    }

    public class Series
    {
        public Series(string name, ViewType viewType)
        {
            Name = name;
            View = viewType == ViewType.Line ? new LineSeriesView() : new PointSeriesView();
        }
        public string Name { get; set; }
        public SeriesPointCollection Points { get; } = new SeriesPointCollection();
        public SeriesViewBase View { get; }
    }

    /// <summary>The chart's series; adding or clearing redraws the chart.</summary>
    public class SeriesCollection : List<Series>
    {
        readonly System.Windows.Forms.Control owner;
        internal SeriesCollection(System.Windows.Forms.Control owner) { this.owner = owner; }
        /// <summary>Adds a series and returns its index.</summary>
        public new int Add(Series series) { base.Add(series); owner.Invalidate(); return Count - 1; }
        public new void Clear() { base.Clear(); owner.Invalidate(); }
    }

    public class FillStyle
    {
        public FillMode FillMode { get; set; }
    }

    public class MarkerOptions
    {
        public MarkerKind Kind { get; set; }
        public int Size { get; set; } = 8;
        /// <summary>The fill; Empty takes the series colour.</summary>
        public Color Color { get; set; } = Color.Empty;
        /// <summary>The outline; Empty takes the series colour.</summary>
        public Color BorderColor { get; set; } = Color.Empty;
        public FillStyle FillStyle { get; } = new FillStyle();
    }

    public class LineStyle
    {
        public DashStyle DashStyle { get; set; }
        public int Thickness { get; set; } = 2;
    }

    /// <summary>How a series is drawn; an Empty colour takes the chart palette's colour for its index.</summary>
    public abstract class SeriesViewBase
    {
        public Color Color { get; set; } = Color.Empty;
    }

    public class PointSeriesView : SeriesViewBase
    {
        public MarkerOptions PointMarkerOptions { get; } = new MarkerOptions();
        /// <summary>The value axis of the series: the diagram's AxisY when not set, or its SecondaryAxisY.</summary>
        public Axis AxisY { get; set; }
        internal virtual bool ShowsMarkers { get { return true; } }
        internal virtual bool ShowsLine { get { return false; } }
    }

    /// <summary>Lines between the points; markers only when MarkerVisibility is True.</summary>
    public class LineSeriesView : PointSeriesView
    {
        public MarkerOptions LineMarkerOptions { get { return PointMarkerOptions; } }
        public LineStyle LineStyle { get; } = new LineStyle();
        public DevExpress.Utils.DefaultBoolean MarkerVisibility { get; set; } = DevExpress.Utils.DefaultBoolean.False;
        internal override bool ShowsMarkers { get { return MarkerVisibility == DevExpress.Utils.DefaultBoolean.True; } }
        internal override bool ShowsLine { get { return true; } }
    }

    public class ChartTitle
    {
        public string Text { get; set; } = "";
        public Font Font { get; set; } = new Font("Arial", 14f, FontStyle.Bold);
        public Color TextColor { get; set; } = Color.Black;
        public DevExpress.Utils.DefaultBoolean Visibility { get; set; } = DevExpress.Utils.DefaultBoolean.True;
        public bool Visible
        {
            get { return Visibility == DevExpress.Utils.DefaultBoolean.True; }
            set { Visibility = value ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False; }
        }
    }

    public class ChartTitleCollection : List<ChartTitle>
    {
    }

    public class Legend
    {
        public string Name { get; set; }
        public DevExpress.Utils.DefaultBoolean Visibility { get; set; } = DevExpress.Utils.DefaultBoolean.False;
        public bool Visible
        {
            get { return Visibility == DevExpress.Utils.DefaultBoolean.True; }
            set { Visibility = value ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False; }
        }
    }

    public class AnnotationPadding
    {
        public int All { get; set; } = 2;
    }

    public class AnnotationBorder
    {
        public DevExpress.Utils.DefaultBoolean Visibility { get; set; } = DevExpress.Utils.DefaultBoolean.True;
        public int Thickness { get; set; } = 1;
    }

    /// <summary>Where an annotation's box stands from the point it is anchored to.</summary>
    public abstract class AnnotationShapePosition
    {
    }

    /// <summary>The box stands ConnectorLength pixels from the point, at Angle degrees (90 is straight up).</summary>
    public class RelativePosition : AnnotationShapePosition
    {
        public double Angle { get; set; } = 45;
        public double ConnectorLength { get; set; } = 20;
    }

    /// <summary>A text in a box, drawn beside the series point it belongs to.</summary>
    public class TextAnnotation
    {
        public TextAnnotation(string name, string text) { Name = name; Text = text; }
        public string Name { get; set; }
        public string Text { get; set; }
        public AnnotationConnectorStyle ConnectorStyle { get; set; }
        public AnnotationPadding Padding { get; } = new AnnotationPadding();
        public ShapeKind ShapeKind { get; set; }
        public AnnotationBorder Border { get; } = new AnnotationBorder();
        public DevExpress.Utils.DefaultBoolean EnableAntialiasing { get; set; } = DevExpress.Utils.DefaultBoolean.True;
        public AnnotationShapePosition ShapePosition { get; set; } = new RelativePosition();
    }

    public class AnnotationCollection : List<TextAnnotation>
    {
        public TextAnnotation AddTextAnnotation(string name, string text)
        {
            var a = new TextAnnotation(name, text);
            Add(a);
            return a;
        }
    }
}
