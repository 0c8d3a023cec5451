// Stand-in for the chart elements of System.Windows.Forms.DataVisualization.Charting (the .NET Framework
// chart control): chart areas with their axes, series with their points, titles, and the collections the
// chart keeps them in. Only what CodeBase calls; a change to an element the chart holds repaints it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public enum MarkerStyle { None, Circle, Cross, Diamond, Square, Star4, Star5, Star6, Star10, Triangle }
    public enum ChartDashStyle { NotSet, Solid }
    public enum SeriesChartType { Line }
    public enum AxisType { Primary, Secondary }
    /// <summary>Auto shows an axis when a series is drawn against it.</summary>
    public enum AxisEnabled { Auto, True, False }

    /// <summary>An element that repaints the chart holding it when it changes.</summary>
    public abstract class ChartElement
    {
        internal virtual Chart Owner { get; set; }
        internal void Changed() { Owner?.Invalidate(); }
    }

    public class Title : ChartElement
    {
        string text = "";
        Font font = new Font("Microsoft Sans Serif", 8f);
        public Title() { }
        public Title(string text) { this.text = text; }
        public string Text { get { return text; } set { text = value ?? ""; Changed(); } }
        public Font Font { get { return font; } set { font = value; Changed(); } }
    }

    public class LabelStyle
    {
        readonly Axis axis;
        bool enabled = true, endLabels = true;
        string format = "";
        internal LabelStyle(Axis axis) { this.axis = axis; }
        public bool Enabled { get { return enabled; } set { enabled = value; axis.Changed(); } }
        /// <summary>Whether the labels at the two ends of the axis are shown.</summary>
        public bool IsEndLabelVisible { get { return endLabels; } set { endLabels = value; axis.Changed(); } }
        /// <summary>A numeric format string for the values, e.g. "#0.0".</summary>
        public string Format { get { return format; } set { format = value ?? ""; axis.Changed(); } }
    }

    /// <summary>An axis of a chart area. Minimum and Maximum are NaN, and Interval 0, until set: then they follow the data.</summary>
    public class Axis : ChartElement
    {
        string title = "";
        Font titleFont = new Font("Microsoft Sans Serif", 8f);
        Color titleForeColor = Color.Black;
        double minimum = double.NaN, maximum = double.NaN, interval;
        bool startedFromZero = true;
        AxisEnabled enabled = AxisEnabled.Auto;
        internal ChartArea Area;

        public Axis() { LabelStyle = new LabelStyle(this); }
        internal override Chart Owner { get { return Area?.Owner; } set { } }

        public string Title { get { return title; } set { title = value ?? ""; Changed(); } }
        public Font TitleFont { get { return titleFont; } set { titleFont = value; Changed(); } }
        public Color TitleForeColor { get { return titleForeColor; } set { titleForeColor = value; Changed(); } }
        public double Minimum { get { return minimum; } set { minimum = value; Changed(); } }
        public double Maximum { get { return maximum; } set { maximum = value; Changed(); } }
        public double Interval { get { return interval; } set { interval = value; Changed(); } }
        /// <summary>Whether a scale taken from the data reaches down (or up) to zero.</summary>
        public bool IsStartedFromZero { get { return startedFromZero; } set { startedFromZero = value; Changed(); } }
        public AxisEnabled Enabled { get { return enabled; } set { enabled = value; Changed(); } }
        public LabelStyle LabelStyle { get; }
    }

    public class ChartArea : ChartElement
    {
        Chart owner;
        string align = "";

        public ChartArea(string name)
        {
            Name = name;
            AxisX = new Axis { Area = this };
            AxisY = new Axis { Area = this };
            AxisY2 = new Axis { Area = this };
        }

        internal override Chart Owner { get { return owner; } set { owner = value; } }
        public string Name { get; }
        public Axis AxisX { get; }
        public Axis AxisY { get; }
        public Axis AxisY2 { get; }
        /// <summary>The area whose plot this one lines up with (the chart lines all its areas' plots up).</summary>
        public string AlignWithChartArea { get { return align; } set { align = value ?? ""; Changed(); } }
    }

    public class DataPointCollection
    {
        readonly Series series;
        internal readonly List<double> X = new List<double>(), Y = new List<double>();
        internal DataPointCollection(Series series) { this.series = series; }
        public int Count { get { return X.Count; } }

        /// <summary>Adds a point and returns its index.</summary>
        public int AddXY(double xValue, double yValue)
        {
            X.Add(xValue);
            Y.Add(yValue);
            series.Changed();
            return X.Count - 1;
        }
    }

    public class Series : ChartElement
    {
        Chart owner;
        string area = "";
        Color color = Color.Empty, markerColor = Color.Empty;
        int markerSize = 5;
        MarkerStyle markerStyle = MarkerStyle.None;
        SeriesChartType chartType = SeriesChartType.Line;
        AxisType yAxisType = AxisType.Primary;

        public Series() : this("") { }
        public Series(string name) { Name = name; Points = new DataPointCollection(this); }

        internal override Chart Owner { get { return owner; } set { owner = value; } }
        public string Name { get; }
        public DataPointCollection Points { get; }
        /// <summary>The name of the chart area the series is drawn in (the first area when empty).</summary>
        public string ChartArea { get { return area; } set { area = value ?? ""; Changed(); } }
        public SeriesChartType ChartType { get { return chartType; } set { chartType = value; Changed(); } }
        public AxisType YAxisType { get { return yAxisType; } set { yAxisType = value; Changed(); } }
        public Color Color { get { return color; } set { color = value; Changed(); } }
        public Color MarkerColor { get { return markerColor; } set { markerColor = value; Changed(); } }
        public int MarkerSize { get { return markerSize; } set { markerSize = value; Changed(); } }
        public MarkerStyle MarkerStyle { get { return markerStyle; } set { markerStyle = value; Changed(); } }
    }

    /// <summary>The chart's list of one kind of element, by position or by name.</summary>
    public abstract class ChartElementCollection<T> : IEnumerable<T> where T : ChartElement
    {
        readonly Chart chart;
        readonly List<T> items = new List<T>();
        internal ChartElementCollection(Chart chart) { this.chart = chart; }

        protected abstract string NameOf(T item);
        public int Count { get { return items.Count; } }
        public T this[int index] { get { return items[index]; } }
        internal int IndexOf(T item) { return items.IndexOf(item); }
        public int IndexOf(string name) { return items.FindIndex(item => NameOf(item) == name); }

        public T this[string name]
        {
            get
            {
                foreach (var item in items) if (NameOf(item) == name) return item;
                throw new ArgumentException("The chart element '" + name + "' does not exist.");
            }
        }

        protected T AddItem(T item)
        {
            string name = NameOf(item);
            if (!string.IsNullOrEmpty(name))
                foreach (var other in items)
                    if (NameOf(other) == name) throw new ArgumentException("A chart element named '" + name + "' already exists.");
            item.Owner = chart;
            items.Add(item);
            chart.Invalidate();
            return item;
        }

        public void Clear()
        {
            foreach (var item in items) item.Owner = null;
            items.Clear();
            chart.Invalidate();
        }

        public IEnumerator<T> GetEnumerator() { return items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return items.GetEnumerator(); }
    }

    public class ChartAreaCollection : ChartElementCollection<ChartArea>
    {
        internal ChartAreaCollection(Chart chart) : base(chart) { }
        protected override string NameOf(ChartArea item) { return item.Name; }
        public ChartArea Add(string name) { return AddItem(new ChartArea(name)); }
    }

    public class SeriesCollection : ChartElementCollection<Series>
    {
        internal SeriesCollection(Chart chart) : base(chart) { }
        protected override string NameOf(Series item) { return item.Name; }
        public Series Add(string name) { return AddItem(new Series(name)); }
    }

    public class TitleCollection : ChartElementCollection<Title>
    {
        internal TitleCollection(Chart chart) : base(chart) { }
        protected override string NameOf(Title item) { return null; }
        /// <summary>Adds a title showing the text.</summary>
        public Title Add(string text) { return AddItem(new Title(text)); }
    }
}
