// Stand-in for DevExpress.XtraCharts (DevExpress WinForms charts): the XY diagram's axes, their
// titles, ranges, grid and tick marks, as CodeBase's graph forms call them. Written from its callers.
using System;
using System.Drawing;

namespace DevExpress.XtraCharts
{
    public class AxisTitle
    {
        public string Text { get; set; } = "";
        public Font Font { get; set; } = new Font("Arial", 10f);
        public DevExpress.Utils.DefaultBoolean Visibility { get; set; } = DevExpress.Utils.DefaultBoolean.True;
    }

    public class NumericScaleOptions
    {
        public bool AutoGrid { get; set; } = true;
        /// <summary>The least distance in pixels between two grid lines.</summary>
        public int MinGridSpacingLength { get; set; } = 40;
    }

    public class Tickmarks
    {
        public int Length { get; set; } = 5;
        /// <summary>Tick marks cross the axis line instead of standing outside it.</summary>
        public bool CrossAxis { get; set; }
    }

    /// <summary>
    /// The span an axis shows. While Auto is true it follows the data of the series on its axis, and
    /// MinValue/MaxValue read the data's extent; setting them fixes the span. SideMarginsValue is
    /// added on both sides of an automatic span.
    /// </summary>
    public class Range
    {
        readonly Axis axis;
        double min, max;
        internal Range(Axis axis) { this.axis = axis; }
        public bool Auto { get; set; } = true;
        public double SideMarginsValue { get; set; }
        public double MinValue { get { return Auto ? axis.DataExtent().Item1 : min; } set { min = value; if (Auto) max = axis.DataExtent().Item2; Auto = false; } }
        public double MaxValue { get { return Auto ? axis.DataExtent().Item2 : max; } set { max = value; if (Auto) min = axis.DataExtent().Item1; Auto = false; } }
        public void SetMinMaxValues(double minValue, double maxValue) { min = minValue; max = maxValue; Auto = false; }

        /// <summary>The span drawn: the fixed one, or the data's with the side margins.</summary>
        internal Tuple<double, double> Shown()
        {
            double lo = MinValue, hi = MaxValue;
            if (Auto && !axis.Logarithmic) { lo -= SideMarginsValue; hi += SideMarginsValue; }
            if (axis.Logarithmic)
            {
                if (lo <= 0) lo = hi > 0 ? hi / 1000 : 1;
                if (hi <= lo) hi = lo * 10;
            }
            else if (hi <= lo) { lo -= 1; hi += 1; }
            return Tuple.Create(lo, hi);
        }
    }

    public class Axis
    {
        readonly ChartControl chart;
        readonly int kind; // 0 the argument (X) axis, 1 the value (Y) axis, 2 the secondary value axis
        internal Axis(ChartControl chart, int kind) { this.chart = chart; this.kind = kind; WholeRange = new Range(this); }
        public AxisTitle Title { get; } = new AxisTitle();
        public bool Logarithmic { get; set; }
        public int MinorCount { get; set; } = 2;
        public NumericScaleOptions NumericScaleOptions { get; } = new NumericScaleOptions();
        public Tickmarks Tickmarks { get; } = new Tickmarks();
        public Range WholeRange { get; }

        /// <summary>The least and greatest data value on this axis (1 and 10 when there is none).</summary>
        internal Tuple<double, double> DataExtent()
        {
            double lo = double.MaxValue, hi = double.MinValue;
            foreach (var s in chart.Series)
                if (kind == 0 || OnThisAxis(s))
                    foreach (var p in s.Points)
                    {
                        double v = kind == 0 ? p.Argument : (p.Values.Length > 0 ? p.Values[0] : double.NaN);
                        if (double.IsNaN(v) || double.IsInfinity(v) || (Logarithmic && v <= 0)) continue;
                        lo = Math.Min(lo, v); hi = Math.Max(hi, v);
                    }
            return lo > hi ? Tuple.Create(1.0, 10.0) : Tuple.Create(lo, hi);
        }

        /// <summary>Whether the series' values are on this value axis (a series without an axis of its own is on the primary one).</summary>
        internal bool OnThisAxis(Series s)
        {
            var own = (s.View as PointSeriesView)?.AxisY;
            return own == this || (own == null && kind == 1);
        }

        /// <summary>Maps a data value to a fraction 0..1 of the axis length.</summary>
        internal double Fraction(double v, Tuple<double, double> span)
        {
            if (Logarithmic)
                return v <= 0 ? double.NaN : (Math.Log10(v) - Math.Log10(span.Item1)) / (Math.Log10(span.Item2) - Math.Log10(span.Item1));
            return (v - span.Item1) / (span.Item2 - span.Item1);
        }
    }

    /// <summary>The XY diagram: an argument axis, a value axis and a secondary value axis.</summary>
    public class XYDiagram
    {
        internal XYDiagram(ChartControl chart)
        {
            AxisX = new Axis(chart, 0); AxisY = new Axis(chart, 1); SecondaryAxisY = new Axis(chart, 2);
        }
        public Axis AxisX { get; }
        public Axis AxisY { get; }
        public Axis SecondaryAxisY { get; }
    }
}
