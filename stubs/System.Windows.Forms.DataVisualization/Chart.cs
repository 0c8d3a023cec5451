// Stand-in for System.Windows.Forms.DataVisualization.Charting.Chart (the .NET Framework chart control):
// a control that keeps its titles, chart areas and series and draws them with GDI+: the titles at the top,
// the areas stacked one under another with their plots lined up, each with its X, Y and secondary Y axes
// (grid lines, ticks, number labels, axis titles) and its series as lines with markers. SaveImage renders
// the same drawing into a bitmap of the control's size. Written from CodeBase's callers.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public class Chart : Control, System.ComponentModel.ISupportInitialize
    {
        static readonly Color[] Palette = { Color.RoyalBlue, Color.Firebrick, Color.ForestGreen, Color.DarkOrange, Color.Purple };
        Color borderlineColor = Color.Black;
        ChartDashStyle borderlineDashStyle = ChartDashStyle.NotSet;

        public Chart()
        {
            ChartAreas = new ChartAreaCollection(this);
            Series = new SeriesCollection(this);
            Titles = new TitleCollection(this);
            BackColor = Color.White;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
        }

        public void BeginInit() { }
        public void EndInit() { Invalidate(); }

        public ChartAreaCollection ChartAreas { get; }
        public SeriesCollection Series { get; }
        public TitleCollection Titles { get; }
        public Color BorderlineColor { get { return borderlineColor; } set { borderlineColor = value; Invalidate(); } }
        public ChartDashStyle BorderlineDashStyle { get { return borderlineDashStyle; } set { borderlineDashStyle = value; Invalidate(); } }

        /// <summary>Writes the chart, drawn at the control's size, as an image in the given format.</summary>
        public void SaveImage(string imageFileName, ImageFormat format)
        {
            using (var image = Render()) image.Save(imageFileName, format);
        }

        public void SaveImage(Stream imageStream, ImageFormat format)
        {
            using (var image = Render()) image.Save(imageStream, format);
        }

        Bitmap Render()
        {
            var image = new Bitmap(Math.Max(1, Width), Math.Max(1, Height));
            using (var g = Graphics.FromImage(image)) Draw(g, image.Size);
            return image;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Draw(e.Graphics, ClientSize);
        }

        /// <summary>The ends and step of an axis, and the values its ticks and labels stand at.</summary>
        class Scale
        {
            public double Min, Max, Step;
            public readonly List<double> Ticks = new List<double>();
            public float Fraction(double v) { return (float)((v - Min) / (Max - Min)); }
        }

        List<Series> SeriesIn(ChartArea area)
        {
            var list = new List<Series>();
            foreach (var s in Series)
                if (s.ChartArea == area.Name || (s.ChartArea == "" && ChartAreas.Count > 0 && ChartAreas[0] == area)) list.Add(s);
            return list;
        }

        /// <summary>The axis's set ends and step, or ones taken from the values of its series where they are not set.</summary>
        static Scale ScaleOf(Axis axis, List<double> values)
        {
            var sc = new Scale { Min = axis.Minimum, Max = axis.Maximum, Step = axis.Interval };
            bool autoMin = double.IsNaN(sc.Min), autoMax = double.IsNaN(sc.Max);
            if (autoMin || autoMax)
            {
                double lo = double.PositiveInfinity, hi = double.NegativeInfinity;
                foreach (var v in values) { lo = Math.Min(lo, v); hi = Math.Max(hi, v); }
                if (values.Count == 0) { lo = 0; hi = 1; }
                if (axis.IsStartedFromZero) { lo = Math.Min(lo, 0); hi = Math.Max(hi, 0); }
                if (lo == hi) { lo -= 1; hi += 1; }
                if (autoMin) sc.Min = lo;
                if (autoMax) sc.Max = hi;
            }
            if (!(sc.Max > sc.Min)) sc.Max = sc.Min + 1;
            if (!(sc.Step > 0) || double.IsInfinity(sc.Step))
            {
                double raw = (sc.Max - sc.Min) / 5, mag = Math.Pow(10, Math.Floor(Math.Log10(raw)));
                sc.Step = mag;
                foreach (var m in new[] { 1.0, 2.0, 5.0, 10.0 }) { sc.Step = m * mag; if (sc.Step >= raw) break; }
                if (autoMin) sc.Min = Math.Floor(sc.Min / sc.Step) * sc.Step;
                if (autoMax) sc.Max = Math.Ceiling(sc.Max / sc.Step) * sc.Step;
            }
            if ((sc.Max - sc.Min) / sc.Step <= 500)
                for (int k = 0; sc.Min + k * sc.Step <= sc.Max + sc.Step * 1e-9; k++)
                {
                    double v = sc.Min + k * sc.Step;
                    sc.Ticks.Add(Math.Abs(v) < sc.Step * 1e-9 ? 0 : v);
                }
            return sc;
        }

        /// <summary>The labels shown on an axis, at its ticks (without the end ones unless IsEndLabelVisible).</summary>
        static List<KeyValuePair<double, string>> Labels(Axis axis, Scale sc)
        {
            var list = new List<KeyValuePair<double, string>>();
            if (!axis.LabelStyle.Enabled) return list;
            for (int i = 0; i < sc.Ticks.Count; i++)
            {
                double v = sc.Ticks[i];
                bool end = Math.Abs(v - sc.Min) < sc.Step * 1e-6 || Math.Abs(v - sc.Max) < sc.Step * 1e-6;
                if (end && !axis.LabelStyle.IsEndLabelVisible) continue;
                string format = axis.LabelStyle.Format == "" ? "G6" : axis.LabelStyle.Format;
                list.Add(new KeyValuePair<double, string>(v, v.ToString(format, CultureInfo.CurrentCulture)));
            }
            return list;
        }

        /// <summary>One area's axes, with their scales and whether each is shown.</summary>
        class AreaLayout
        {
            public ChartArea Area;
            public List<Series> Series;
            public Scale X, Y, Y2;
            public bool ShowX, ShowY, ShowY2;
        }

        static bool Shown(Axis axis, bool used)
        {
            return axis.Enabled == AxisEnabled.True || (axis.Enabled == AxisEnabled.Auto && used);
        }

        /// <summary>The room beside the plot for a vertical axis's labels and title.</summary>
        int SideRoom(Graphics g, Axis axis, Scale sc, bool shown)
        {
            if (!shown) return 0;
            float w = 0;
            foreach (var l in Labels(axis, sc)) w = Math.Max(w, g.MeasureString(l.Value, Font).Width);
            return (int)w + 8 + (axis.Title == "" ? 0 : axis.TitleFont.Height + 6);
        }

        /// <summary>Draws the whole chart into a surface of the given size.</summary>
        void Draw(Graphics g, Size size)
        {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            g.Clear(BackColor);
            float top = 6;
            foreach (var t in Titles)
            {
                if (t.Text == "") continue;
                var ts = g.MeasureString(t.Text, t.Font, size.Width);
                using (var sf = new StringFormat { Alignment = StringAlignment.Center })
                    g.DrawString(t.Text, t.Font, Brushes.Black, new RectangleF(0, top, size.Width, ts.Height), sf);
                top += ts.Height + 4;
            }

            var layouts = new List<AreaLayout>();
            int left = 10, right = 20;
            foreach (var area in ChartAreas)
            {
                var l = new AreaLayout { Area = area, Series = SeriesIn(area) };
                List<double> xs = new List<double>(), ys = new List<double>(), y2s = new List<double>();
                bool onY = false, onY2 = false;
                foreach (var s in l.Series)
                {
                    xs.AddRange(s.Points.X);
                    if (s.YAxisType == AxisType.Secondary) { y2s.AddRange(s.Points.Y); onY2 = true; }
                    else { ys.AddRange(s.Points.Y); onY = true; }
                }
                l.X = ScaleOf(area.AxisX, xs);
                l.Y = ScaleOf(area.AxisY, ys);
                l.Y2 = ScaleOf(area.AxisY2, y2s);
                l.ShowX = Shown(area.AxisX, l.Series.Count > 0);
                l.ShowY = Shown(area.AxisY, onY);
                l.ShowY2 = Shown(area.AxisY2, onY2);
                // Every area's plot starts and ends at the same place, so stacked areas line up.
                left = Math.Max(left, SideRoom(g, area.AxisY, l.Y, l.ShowY));
                right = Math.Max(right, SideRoom(g, area.AxisY2, l.Y2, l.ShowY2));
                layouts.Add(l);
            }

            float height = layouts.Count == 0 ? 0 : (size.Height - top - 4) / layouts.Count;
            for (int i = 0; i < layouts.Count; i++)
            {
                var l = layouts[i];
                var ax = l.Area.AxisX;
                int bottom = 8;
                if (l.ShowX && ax.LabelStyle.Enabled) bottom += Font.Height + 4;
                if (l.ShowX && ax.Title != "") bottom += ax.TitleFont.Height + 4;
                float areaTop = top + i * height;
                var plot = new Rectangle(left + 4, (int)areaTop + 10, Math.Max(10, size.Width - left - right - 8), Math.Max(10, (int)(height - 10 - bottom)));
                DrawArea(g, l, plot);
            }

            if (BorderlineDashStyle == ChartDashStyle.Solid)
                using (var pen = new Pen(BorderlineColor)) g.DrawRectangle(pen, 0, 0, size.Width - 1, size.Height - 1);
        }

        void DrawArea(Graphics g, AreaLayout l, Rectangle plot)
        {
            var area = l.Area;
            using (var grid = new Pen(Color.LightGray))
            {
                foreach (var v in l.X.Ticks) { float x = plot.Left + l.X.Fraction(v) * plot.Width; g.DrawLine(grid, x, plot.Top, x, plot.Bottom); }
                foreach (var v in l.Y.Ticks) { float y = plot.Bottom - l.Y.Fraction(v) * plot.Height; g.DrawLine(grid, plot.Left, y, plot.Right, y); }
            }

            // Series, their lines clipped to the plot.
            var clip = g.Clip;
            for (int i = 0; i < l.Series.Count; i++)
            {
                var s = l.Series[i];
                var sy = s.YAxisType == AxisType.Secondary ? l.Y2 : l.Y;
                var pts = new PointF[s.Points.Count];
                for (int k = 0; k < pts.Length; k++)
                    pts[k] = new PointF(plot.Left + l.X.Fraction(s.Points.X[k]) * plot.Width, plot.Bottom - sy.Fraction(s.Points.Y[k]) * plot.Height);
                var color = s.Color.IsEmpty ? Palette[Series.IndexOf(s) % Palette.Length] : s.Color;
                g.SetClip(plot);
                if (pts.Length > 1) using (var pen = new Pen(color, 1)) g.DrawLines(pen, pts);
                // A marker at the plot's edge is drawn whole.
                float r = Math.Max(1, s.MarkerSize) / 2f;
                g.SetClip(Rectangle.Inflate(plot, (int)r + 1, (int)r + 1));
                if (s.MarkerStyle != MarkerStyle.None)
                    using (var brush = new SolidBrush(s.MarkerColor.IsEmpty ? color : s.MarkerColor))
                        foreach (var p in pts) DrawMarker(g, brush, s.MarkerStyle, p, r);
            }
            g.Clip = clip;

            var font = Font;
            if (l.ShowX)
            {
                g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom);
                float y = plot.Bottom + 4;
                using (var sf = new StringFormat { Alignment = StringAlignment.Center })
                {
                    foreach (var v in l.X.Ticks) { float x = plot.Left + l.X.Fraction(v) * plot.Width; g.DrawLine(Pens.Black, x, plot.Bottom, x, plot.Bottom + 4); }
                    foreach (var lab in Labels(area.AxisX, l.X)) g.DrawString(lab.Value, font, Brushes.Black, plot.Left + l.X.Fraction(lab.Key) * plot.Width, y, sf);
                    if (area.AxisX.LabelStyle.Enabled) y += font.Height + 4;
                    if (area.AxisX.Title != "")
                        using (var brush = new SolidBrush(area.AxisX.TitleForeColor))
                            g.DrawString(area.AxisX.Title, area.AxisX.TitleFont, brush, plot.Left + plot.Width / 2f, y, sf);
                }
            }
            if (l.ShowY) DrawVerticalAxis(g, area.AxisY, l.Y, plot, false);
            if (l.ShowY2) DrawVerticalAxis(g, area.AxisY2, l.Y2, plot, true);
        }

        /// <summary>Draws a Y axis at the plot's left side, or its right side for the secondary one.</summary>
        void DrawVerticalAxis(Graphics g, Axis axis, Scale sc, Rectangle plot, bool right)
        {
            float x = right ? plot.Right : plot.Left, dir = right ? 1 : -1;
            g.DrawLine(Pens.Black, x, plot.Top, x, plot.Bottom);
            float width = 0;
            using (var sf = new StringFormat { Alignment = right ? StringAlignment.Near : StringAlignment.Far, LineAlignment = StringAlignment.Center })
            {
                foreach (var v in sc.Ticks) { float y = plot.Bottom - sc.Fraction(v) * plot.Height; g.DrawLine(Pens.Black, x, y, x + 4 * dir, y); }
                foreach (var lab in Labels(axis, sc))
                {
                    g.DrawString(lab.Value, Font, Brushes.Black, x + 6 * dir, plot.Bottom - sc.Fraction(lab.Key) * plot.Height, sf);
                    width = Math.Max(width, g.MeasureString(lab.Value, Font).Width);
                }
            }
            if (axis.Title == "") return;
            var state = g.Save();
            g.TranslateTransform(x + dir * (width + 8 + axis.TitleFont.Height / 2f), plot.Top + plot.Height / 2f);
            g.RotateTransform(right ? 90 : -90);
            using (var brush = new SolidBrush(axis.TitleForeColor))
            using (var sf = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
                g.DrawString(axis.Title, axis.TitleFont, brush, 0, 0, sf);
            g.Restore(state);
        }

        static void DrawMarker(Graphics g, Brush brush, MarkerStyle style, PointF c, float r)
        {
            switch (style)
            {
                case MarkerStyle.Circle: g.FillEllipse(brush, c.X - r, c.Y - r, 2 * r, 2 * r); break;
                case MarkerStyle.Square: g.FillRectangle(brush, c.X - r, c.Y - r, 2 * r, 2 * r); break;
                case MarkerStyle.Diamond: g.FillPolygon(brush, Star(c, r, 2, 1f)); break;
                case MarkerStyle.Triangle: g.FillPolygon(brush, Star(c, r, 3, 0.5f)); break;
                case MarkerStyle.Star4: g.FillPolygon(brush, Star(c, r, 4, 0.4f)); break;
                case MarkerStyle.Star5: g.FillPolygon(brush, Star(c, r, 5, 0.45f)); break;
                case MarkerStyle.Star6: g.FillPolygon(brush, Star(c, r, 6, 0.5f)); break;
                case MarkerStyle.Star10: g.FillPolygon(brush, Star(c, r, 10, 0.6f)); break;
                case MarkerStyle.Cross:
                    float a = r / 3;
                    g.FillRectangle(brush, c.X - r, c.Y - a, 2 * r, 2 * a);
                    g.FillRectangle(brush, c.X - a, c.Y - r, 2 * a, 2 * r);
                    break;
            }
        }

        /// <summary>A star of n points of radius r, pointing up, whose inner corners lie at inner times r.</summary>
        static PointF[] Star(PointF c, float r, int n, float inner)
        {
            var pts = new PointF[2 * n];
            for (int i = 0; i < pts.Length; i++)
            {
                double angle = -Math.PI / 2 + i * Math.PI / n, radius = i % 2 == 0 ? r : r * inner;
                pts[i] = new PointF(c.X + (float)(radius * Math.Cos(angle)), c.Y + (float)(radius * Math.Sin(angle)));
            }
            return pts;
        }
    }
}
