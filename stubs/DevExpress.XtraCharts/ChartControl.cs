// Stand-in for DevExpress.XtraCharts.ChartControl (DevExpress WinForms charts): a control that draws
// its titles, XY diagram (axes, grid, tick labels), series as lines and markers, point annotations
// and legend with GDI+. Written from CodeBase's callers.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraCharts
{
    public class ChartControl : Control, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        static readonly Color[] Palette = { Color.RoyalBlue, Color.Firebrick, Color.ForestGreen, Color.DarkOrange, Color.Purple, Color.Teal, Color.SaddleBrown, Color.DeepPink };
        BorderStyle borderStyle = BorderStyle.None;
        Point? crosshair;

        public ChartControl()
        {
            Series = new SeriesCollection(this);
            Diagram = new XYDiagram(this);
            BackColor = Color.White;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
        }

        public SeriesCollection Series { get; }
        public ChartTitleCollection Titles { get; } = new ChartTitleCollection();
        public Legend Legend { get; } = new Legend();
        public XYDiagram Diagram { get; }
        /// <summary>Lets the chart drop its legend when it is too small to hold it.</summary>
        public bool AutoLayout { get; set; } = true;
        /// <summary>Shows, under the mouse, lines through the nearest point and its values.</summary>
        public DefaultBoolean CrosshairEnabled { get; set; } = DefaultBoolean.True;
        public BorderStyle BorderStyle { get { return borderStyle; } set { borderStyle = value; Invalidate(); } }

        /// <summary>The series as an array, the way a designer writes them.</summary>
        public Series[] SeriesSerializable
        {
            get { return Series.ToArray(); }
            set { Series.Clear(); if (value != null) foreach (var s in value) Series.Add(s); }
        }

        /// <summary>The colour a series is drawn in: its view's, or the palette's for its index.</summary>
        internal Color SeriesColor(int index)
        {
            var c = Series[index].View.Color;
            return c.IsEmpty ? Palette[index % Palette.Length] : c;
        }

        Rectangle PlotArea(Graphics g, out int titleBottom)
        {
            int top = 6;
            foreach (var t in Titles)
                if (t.Visible && !string.IsNullOrEmpty(t.Text))
                    top += (int)g.MeasureString(t.Text, t.Font).Height + 2;
            titleBottom = top;
            var y2 = Diagram.SecondaryAxisY;
            int left = 62 + (AxisTitleShown(Diagram.AxisY) ? Diagram.AxisY.Title.Font.Height + 4 : 0);
            int right = 14 + (SecondaryAxisUsed() ? 48 : 0) + (AxisTitleShown(y2) ? 14 + y2.Title.Font.Height : 0);
            int bottom = 24 + (AxisTitleShown(Diagram.AxisX) ? Diagram.AxisX.Title.Font.Height + 4 : 0);
            return new Rectangle(left, top + 8, Math.Max(10, Width - left - right), Math.Max(10, Height - top - 8 - bottom));
        }

        /// <summary>Whether a series has its values on the secondary value axis.</summary>
        bool SecondaryAxisUsed()
        {
            foreach (var s in Series) if (Diagram.SecondaryAxisY.OnThisAxis(s)) return true;
            return false;
        }

        static bool AxisTitleShown(Axis a) { return a.Title.Visibility == DefaultBoolean.True && !string.IsNullOrEmpty(a.Title.Text); }

        PointF ToPixel(Rectangle plot, double x, double y, Tuple<double, double> sx, Tuple<double, double> sy, Axis ay = null)
        {
            double fx = Diagram.AxisX.Fraction(x, sx), fy = (ay ?? Diagram.AxisY).Fraction(y, sy);
            return new PointF((float)(plot.Left + fx * plot.Width), (float)(plot.Bottom - fy * plot.Height));
        }

        /// <summary>Grid values for a span: decades on a log axis, a 1-2-5 step on a linear one.</summary>
        static List<double> GridValues(Axis a, Tuple<double, double> span, int pixels)
        {
            var list = new List<double>();
            if (a.Logarithmic)
            {
                for (double d = Math.Pow(10, Math.Floor(Math.Log10(span.Item1))); d <= span.Item2 * 1.0000001; d *= 10)
                    if (d >= span.Item1 * 0.9999999) list.Add(d);
                return list;
            }
            int spacing = Math.Max(10, a.NumericScaleOptions.MinGridSpacingLength);
            double range = span.Item2 - span.Item1, raw = range / Math.Max(1, pixels / spacing);
            double mag = Math.Pow(10, Math.Floor(Math.Log10(raw))), step = mag;
            foreach (var m in new[] { 1.0, 2.0, 5.0, 10.0 }) { step = m * mag; if (step >= raw) break; }
            for (double v = Math.Ceiling(span.Item1 / step) * step; v <= span.Item2 + step * 1e-9; v += step)
                list.Add(Math.Abs(v) < step * 1e-9 ? 0 : v);
            return list;
        }

        /// <summary>
        /// MinorCount values between each two grid values: even steps on a linear axis, and on a log
        /// axis even steps of the decade's first value (8 minor values give 2, 3 ... 9 times it).
        /// </summary>
        static List<double> MinorValues(Axis a, List<double> major)
        {
            var list = new List<double>();
            int n = Math.Max(0, a.MinorCount);
            for (int i = 0; i + 1 < major.Count; i++)
                for (int k = 1; k <= n; k++)
                    list.Add(a.Logarithmic ? major[i] * (1 + k * 9.0 / (n + 1)) : major[i] + k * (major[i + 1] - major[i]) / (n + 1));
            return list;
        }

        static string Label(double v) { return v.ToString("G6", CultureInfo.CurrentCulture); }

        /// <summary>Draws the whole chart into a graphics surface of the given size.</summary>
        public void DrawChart(Graphics g, Size size)
        {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            using (var back = new SolidBrush(BackColor)) g.FillRectangle(back, 0, 0, size.Width, size.Height);
            int titleBottom;
            var plot = PlotArea(g, out titleBottom);
            // Titles, stacked and centred at the top.
            int ty = 6;
            foreach (var t in Titles)
            {
                if (!t.Visible || string.IsNullOrEmpty(t.Text)) continue;
                var sz = g.MeasureString(t.Text, t.Font);
                using (var b = new SolidBrush(t.TextColor)) g.DrawString(t.Text, t.Font, b, (size.Width - sz.Width) / 2, ty);
                ty += (int)sz.Height + 2;
            }
            var ax = Diagram.AxisX; var ay = Diagram.AxisY;
            var sx = ax.WholeRange.Shown(); var sy = ay.WholeRange.Shown();
            // Grid, tick marks and their labels.
            using (var grid = new Pen(Color.Gainsboro))
            using (var axisPen = new Pen(Color.DimGray))
            using (var text = new SolidBrush(ForeColor))
            {
                var majorX = GridValues(ax, sx, plot.Width);
                foreach (var v in MinorValues(ax, majorX))
                {
                    float x = ToPixel(plot, v, sy.Item1, sx, sy).X;
                    g.DrawLine(axisPen, x, plot.Bottom - (ax.Tickmarks.CrossAxis ? ax.Tickmarks.Length / 2 : 0), x, plot.Bottom + ax.Tickmarks.Length / 2);
                }
                foreach (var v in majorX)
                {
                    float x = ToPixel(plot, v, sy.Item1, sx, sy).X;
                    g.DrawLine(grid, x, plot.Top, x, plot.Bottom);
                    int len = ax.Tickmarks.Length;
                    g.DrawLine(axisPen, x, plot.Bottom - (ax.Tickmarks.CrossAxis ? len : 0), x, plot.Bottom + len);
                    var s = Label(v); var w = g.MeasureString(s, Font).Width;
                    g.DrawString(s, Font, text, x - w / 2, plot.Bottom + len + 1);
                }
                var majorY = GridValues(ay, sy, plot.Height);
                foreach (var v in MinorValues(ay, majorY))
                {
                    float y = ToPixel(plot, sx.Item1, v, sx, sy).Y;
                    g.DrawLine(axisPen, plot.Left - ay.Tickmarks.Length / 2, y, plot.Left + (ay.Tickmarks.CrossAxis ? ay.Tickmarks.Length / 2 : 0), y);
                }
                foreach (var v in majorY)
                {
                    float y = ToPixel(plot, sx.Item1, v, sx, sy).Y;
                    g.DrawLine(grid, plot.Left, y, plot.Right, y);
                    int len = ay.Tickmarks.Length;
                    g.DrawLine(axisPen, plot.Left - len, y, plot.Left + (ay.Tickmarks.CrossAxis ? len : 0), y);
                    var s = Label(v); var sz = g.MeasureString(s, Font);
                    g.DrawString(s, Font, text, plot.Left - len - sz.Width - 1, y - sz.Height / 2);
                }
                // The secondary value axis: tick marks and labels on the right of the plot.
                var y2 = Diagram.SecondaryAxisY; var sy2 = y2.WholeRange.Shown();
                if (SecondaryAxisUsed())
                    foreach (var v in GridValues(y2, sy2, plot.Height))
                    {
                        float y = (float)(plot.Bottom - y2.Fraction(v, sy2) * plot.Height);
                        int len = y2.Tickmarks.Length;
                        g.DrawLine(axisPen, plot.Right - (y2.Tickmarks.CrossAxis ? len : 0), y, plot.Right + len, y);
                        var s = Label(v); var sz = g.MeasureString(s, Font);
                        g.DrawString(s, Font, text, plot.Right + len + 1, y - sz.Height / 2);
                    }
                g.DrawRectangle(axisPen, plot);
                if (AxisTitleShown(ax))
                {
                    var sz = g.MeasureString(ax.Title.Text, ax.Title.Font);
                    g.DrawString(ax.Title.Text, ax.Title.Font, text, plot.Left + (plot.Width - sz.Width) / 2, plot.Bottom + Font.Height + ax.Tickmarks.Length + 4);
                }
                DrawVerticalTitle(g, ay, 4, plot, text);
                if (AxisTitleShown(Diagram.SecondaryAxisY))
                    DrawVerticalTitle(g, Diagram.SecondaryAxisY, size.Width - Diagram.SecondaryAxisY.Title.Font.Height - 4, plot, text);
            }
            // Series: lines, markers and annotations, clipped to the plot area.
            var clip = g.Clip; g.SetClip(Rectangle.Inflate(plot, 6, 6));
            for (int i = 0; i < Series.Count; i++) DrawSeries(g, i, plot, sx, sy);
            g.Clip = clip;
            if (Legend.Visible && !(AutoLayout && plot.Width < 120)) DrawLegend(g, plot);
            if (crosshair.HasValue && CrosshairEnabled == DefaultBoolean.True) DrawCrosshair(g, plot, sx, sy);
            if (borderStyle != BorderStyle.None) g.DrawRectangle(SystemPens.ControlDark, 0, 0, size.Width - 1, size.Height - 1);
        }

        static void DrawVerticalTitle(Graphics g, Axis a, float x, Rectangle plot, Brush text)
        {
            if (!AxisTitleShown(a)) return;
            var sz = g.MeasureString(a.Title.Text, a.Title.Font);
            var state = g.Save();
            g.TranslateTransform(x, plot.Top + (plot.Height + sz.Width) / 2);
            g.RotateTransform(-90);
            g.DrawString(a.Title.Text, a.Title.Font, text, 0, 0);
            g.Restore(state);
        }

        void DrawSeries(Graphics g, int index, Rectangle plot, Tuple<double, double> sx, Tuple<double, double> sy)
        {
            var s = Series[index]; var view = (PointSeriesView)s.View; var color = SeriesColor(index);
            var ay = view.AxisY ?? Diagram.AxisY;
            sy = ay.WholeRange.Shown();
            var pts = new List<PointF>();
            foreach (var p in s.Points)
                pts.Add(p.Values.Length > 0 ? ToPixel(plot, p.Argument, p.Values[0], sx, sy, ay) : new PointF(float.NaN, float.NaN));
            if (view.ShowsLine && view is LineSeriesView line)
                using (var pen = new Pen(color, Math.Max(1, line.LineStyle.Thickness)))
                {
                    if (line.LineStyle.DashStyle == DashStyle.Dash) pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash;
                    for (int i = 1; i < pts.Count; i++)
                        if (Valid(pts[i - 1]) && Valid(pts[i])) g.DrawLine(pen, pts[i - 1], pts[i]);
                }
            if (view.ShowsMarkers)
                foreach (var p in pts) if (Valid(p)) DrawMarker(g, view.PointMarkerOptions, p, color);
            for (int i = 0; i < s.Points.Count; i++)
                foreach (var a in s.Points[i].Annotations) if (Valid(pts[i])) DrawAnnotation(g, a, pts[i]);
        }

        static bool Valid(PointF p) { return !float.IsNaN(p.X) && !float.IsNaN(p.Y) && !float.IsInfinity(p.X) && !float.IsInfinity(p.Y); }

        static void DrawMarker(Graphics g, MarkerOptions m, PointF p, Color seriesColor)
        {
            float r = Math.Max(1, m.Size) / 2f;
            var box = new RectangleF(p.X - r, p.Y - r, 2 * r, 2 * r);
            var fill = m.Color.IsEmpty ? seriesColor : m.Color;
            using (var b = new SolidBrush(fill))
            using (var pen = new Pen(m.BorderColor.IsEmpty ? seriesColor : m.BorderColor))
                switch (m.Kind)
                {
                    case MarkerKind.Circle: g.FillEllipse(b, box); g.DrawEllipse(pen, box.X, box.Y, box.Width, box.Height); break;
                    case MarkerKind.Cross:
                        using (var cross = new Pen(m.BorderColor.IsEmpty ? seriesColor : m.BorderColor, 2))
                        { g.DrawLine(cross, box.Left, box.Top, box.Right, box.Bottom); g.DrawLine(cross, box.Left, box.Bottom, box.Right, box.Top); }
                        break;
                    default: g.FillRectangle(b, box); g.DrawRectangle(pen, box.X, box.Y, box.Width, box.Height); break;
                }
        }

        void DrawAnnotation(Graphics g, TextAnnotation a, PointF anchor)
        {
            var pos = a.ShapePosition as RelativePosition ?? new RelativePosition();
            double rad = pos.Angle * Math.PI / 180;
            var end = new PointF(anchor.X + (float)(Math.Cos(rad) * pos.ConnectorLength), anchor.Y - (float)(Math.Sin(rad) * pos.ConnectorLength));
            var sz = g.MeasureString(a.Text, Font);
            int pad = a.Padding.All;
            var box = new RectangleF(end.X - sz.Width / 2 - pad, end.Y - sz.Height - 2 * pad, sz.Width + 2 * pad, sz.Height + 2 * pad);
            if (rad > Math.PI && rad < 2 * Math.PI) box.Y = end.Y;
            var mode = g.SmoothingMode;
            g.SmoothingMode = a.EnableAntialiasing == DefaultBoolean.True ? SmoothingMode.AntiAlias : SmoothingMode.None;
            using (var pen = new Pen(Color.DimGray, Math.Max(1, a.Border.Thickness)))
            {
                g.DrawLine(Pens.DimGray, anchor, end);
                g.FillRectangle(Brushes.White, box);
                if (a.Border.Visibility == DefaultBoolean.True) g.DrawRectangle(pen, box.X, box.Y, box.Width, box.Height);
            }
            using (var b = new SolidBrush(ForeColor)) g.DrawString(a.Text, Font, b, box.X + pad, box.Y + pad);
            g.SmoothingMode = mode;
        }

        void DrawLegend(Graphics g, Rectangle plot)
        {
            var named = new List<int>();
            float w = 0;
            for (int i = 0; i < Series.Count; i++)
                if (!string.IsNullOrEmpty(Series[i].Name)) { named.Add(i); w = Math.Max(w, g.MeasureString(Series[i].Name, Font).Width); }
            if (named.Count == 0) return;
            int rowH = Font.Height + 4;
            var box = new RectangleF(plot.Right - w - 34, plot.Top + 6, w + 28, named.Count * rowH + 6);
            g.FillRectangle(Brushes.White, box);
            g.DrawRectangle(Pens.DarkGray, box.X, box.Y, box.Width, box.Height);
            using (var text = new SolidBrush(ForeColor))
                for (int k = 0; k < named.Count; k++)
                {
                    float y = box.Y + 4 + k * rowH;
                    using (var pen = new Pen(SeriesColor(named[k]), 3)) g.DrawLine(pen, box.X + 4, y + rowH / 2f, box.X + 18, y + rowH / 2f);
                    g.DrawString(Series[named[k]].Name, Font, text, box.X + 22, y);
                }
        }

        void DrawCrosshair(Graphics g, Rectangle plot, Tuple<double, double> sx, Tuple<double, double> sy)
        {
            // The nearest point of any series to the mouse.
            PointF best = PointF.Empty; SeriesPoint bestPoint = null; double bestD = 30 * 30;
            foreach (var s in Series)
                foreach (var p in s.Points)
                {
                    if (p.Values.Length == 0) continue;
                    var px = ToPixel(plot, p.Argument, p.Values[0], sx, sy);
                    double d = Math.Pow(px.X - crosshair.Value.X, 2) + Math.Pow(px.Y - crosshair.Value.Y, 2);
                    if (Valid(px) && d < bestD) { bestD = d; best = px; bestPoint = p; }
                }
            if (bestPoint == null) return;
            using (var pen = new Pen(Color.Gray) { DashStyle = System.Drawing.Drawing2D.DashStyle.Dot })
            {
                g.DrawLine(pen, best.X, plot.Top, best.X, plot.Bottom);
                g.DrawLine(pen, plot.Left, best.Y, plot.Right, best.Y);
            }
            var label = Label(bestPoint.Argument) + ", " + Label(bestPoint.Values[0]);
            using (var b = new SolidBrush(ForeColor)) g.DrawString(label, Font, b, best.X + 4, best.Y - Font.Height - 2);
        }

        protected override void OnPaint(PaintEventArgs e) { DrawChart(e.Graphics, ClientSize); }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (CrosshairEnabled == DefaultBoolean.True) { crosshair = e.Location; Invalidate(); }
        }

        protected override void OnMouseLeave(EventArgs e) { base.OnMouseLeave(e); crosshair = null; Invalidate(); }
    }
}

namespace DevExpress.XtraCharts.Designer
{
    /// <summary>Lets the user change a chart's settings in a property grid; the chart redraws on each change.</summary>
    public class ChartDesigner
    {
        readonly ChartControl chart;
        public ChartDesigner(ChartControl chart) { this.chart = chart; }
        public DialogResult ShowDialog()
        {
            using (var form = new Form { Text = "Chart Designer", Size = new Size(420, 520), StartPosition = FormStartPosition.CenterParent })
            {
                var grid = new PropertyGrid { Dock = DockStyle.Fill, SelectedObject = chart };
                grid.PropertyValueChanged += (s, e) => chart.Invalidate();
                form.Controls.Add(grid);
                return form.ShowDialog();
            }
        }
    }
}
