// Stand-in for DevExpress.XtraEditors, DevExpress.XtraTab and DevExpress.XtraWaitForm (DevExpress
// WinForms editors library): the label, the tab control with its pages, and the wait panel that
// CodeBase's forms call. Written from their callers; each control draws itself with GDI+.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    /// <summary>A label that wraps its text to its width; with AllowHtmlString its text's tags are markup (<br> a line break).</summary>
    public class LabelControl : Label
    {
        public LabelControl() { AutoSize = false; }
        public bool AllowHtmlString { get; set; }
        protected override void OnPaint(PaintEventArgs e)
        {
            if (!AllowHtmlString) { base.OnPaint(e); return; }
            string text = System.Text.RegularExpressions.Regex.Replace(Text.Replace("<br>", "\n"), "<[^>]*>", "");
            TextRenderer.DrawText(e.Graphics, text, Font, ClientRectangle, ForeColor, TextFormatFlags.WordBreak);
        }
    }
}

namespace DevExpress.XtraTab
{
    public enum TabHeaderLocation { Top, Bottom }

    public class PageAppearance
    {
        public AppearanceObject PageClient { get; } = new AppearanceObject();
    }

    /// <summary>A page of an XtraTabControl; TabVisible hides its header as well as the page.</summary>
    public class XtraTabPage : Panel
    {
        bool tabVisible = true;
        Image image;
        int imageIndex = -1;
        public XtraTabPage()
        {
            Appearance.PageClient.Changed += (s, e) => { if (Appearance.PageClient.Options.UseBackColor) BackColor = Appearance.PageClient.BackColor; };
        }
        public PageAppearance Appearance { get; } = new PageAppearance();
        public bool TabVisible { get { return tabVisible; } set { tabVisible = value; TabControl?.PageChanged(this); } }
        public Image Image { get { return image; } set { image = value; TabControl?.Invalidate(); } }
        public int ImageIndex { get { return imageIndex; } set { imageIndex = value; TabControl?.Invalidate(); } }
        public XtraTabControl TabControl { get { return Parent as XtraTabControl; } }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); TabControl?.Invalidate(); }
        /// <summary>A page always fills its tab control's page area, below the headers, whatever bounds it is given.</summary>
        protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
        {
            var tc = TabControl;
            if (tc == null) { base.SetBoundsCore(x, y, width, height, specified); return; }
            var r = tc.DisplayRectangle;
            base.SetBoundsCore(r.X, r.Y, r.Width, r.Height, BoundsSpecified.All);
        }
    }

    public class XtraTabPageCollection : List<XtraTabPage>
    {
        readonly XtraTabControl owner;
        internal XtraTabPageCollection(XtraTabControl owner) { this.owner = owner; }
        public new void Add(XtraTabPage page) { if (!Contains(page)) { base.Add(page); owner.PageAdded(page); } }
        public void AddRange(XtraTabPage[] pages) { foreach (var p in pages) Add(p); }
    }

    /// <summary>
    /// Shows one page at a time under a row of headers, one for each page whose TabVisible is true;
    /// a click on a header selects its page and raises SelectedPageChanged.
    /// </summary>
    public class XtraTabControl : Control, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        XtraTabPage selected;
        DefaultBoolean showTabHeader = DefaultBoolean.True;
        TabHeaderLocation headerLocation = TabHeaderLocation.Top;
        ImageList images;
        int tabsSpacing;
        readonly List<KeyValuePair<XtraTabPage, Rectangle>> headers = new List<KeyValuePair<XtraTabPage, Rectangle>>();
        public event EventHandler SelectedPageChanged;

        public XtraTabControl()
        {
            TabPages = new XtraTabPageCollection(this);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
        }

        public XtraTabPageCollection TabPages { get; }
        public DefaultBoolean ShowTabHeader { get { return showTabHeader; } set { showTabHeader = value; PerformLayout(); Invalidate(); } }
        public TabHeaderLocation HeaderLocation { get { return headerLocation; } set { headerLocation = value; PerformLayout(); Invalidate(); } }
        public ImageList Images { get { return images; } set { images = value; Invalidate(); } }
        public int TabsSpacing { get { return tabsSpacing; } set { tabsSpacing = value; Invalidate(); } }

        public XtraTabPage SelectedTabPage
        {
            get { return selected; }
            set
            {
                if (value == selected || (value != null && !TabPages.Contains(value))) return;
                selected = value;
                foreach (var p in TabPages) p.Visible = p == selected;
                Invalidate();
                SelectedPageChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public int SelectedTabPageIndex
        {
            get { return selected == null ? -1 : TabPages.IndexOf(selected); }
            set { SelectedTabPage = value >= 0 && value < TabPages.Count ? TabPages[value] : null; }
        }

        int HeaderHeight { get { return ShowTabHeader == DefaultBoolean.True ? Font.Height + 10 : 0; } }

        public override Rectangle DisplayRectangle
        {
            get
            {
                int h = HeaderHeight;
                return headerLocation == TabHeaderLocation.Top
                    ? new Rectangle(1, h + 1, Math.Max(0, Width - 2), Math.Max(0, Height - h - 2))
                    : new Rectangle(1, 1, Math.Max(0, Width - 2), Math.Max(0, Height - h - 2));
            }
        }

        internal void PageAdded(XtraTabPage page)
        {
            if (page.Parent != this) Controls.Add(page);
            page.Visible = false;
            if (selected == null && page.TabVisible) SelectedTabPage = page;
            PerformLayout(); Invalidate();
        }

        /// <summary>A page whose header is hidden is no longer shown; the first visible page is.</summary>
        internal void PageChanged(XtraTabPage page)
        {
            if (page == selected && !page.TabVisible)
                SelectedTabPage = TabPages.Find(p => p.TabVisible);
            else if (selected == null && page.TabVisible)
                SelectedTabPage = page;
            Invalidate();
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is XtraTabPage page) TabPages.Add(page);
        }

        protected override void OnControlRemoved(ControlEventArgs e)
        {
            base.OnControlRemoved(e);
            if (e.Control is XtraTabPage page && TabPages.Remove(page) && page == selected)
                SelectedTabPage = TabPages.Find(p => p.TabVisible);
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            foreach (var p in TabPages) p.Bounds = DisplayRectangle;
            base.OnLayout(levent);
        }

        void LayoutHeaders(Graphics g)
        {
            headers.Clear();
            if (ShowTabHeader != DefaultBoolean.True) return;
            int x = 2, h = HeaderHeight, y = headerLocation == TabHeaderLocation.Top ? 0 : Height - h;
            foreach (var p in TabPages)
            {
                if (!p.TabVisible) continue;
                Image img = HeaderImage(p);
                int w = (int)g.MeasureString(p.Text, Font).Width + 12 + (img != null ? img.Width + 4 : 0);
                headers.Add(new KeyValuePair<XtraTabPage, Rectangle>(p, new Rectangle(x, y, w, h)));
                x += w + tabsSpacing;
            }
        }

        Image HeaderImage(XtraTabPage p)
        {
            if (p.Image != null) return p.Image;
            if (images != null && p.ImageIndex >= 0 && p.ImageIndex < images.Images.Count) return images.Images[p.ImageIndex];
            return null;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            g.Clear(BackColor);
            LayoutHeaders(g);
            var body = DisplayRectangle; body.Inflate(1, 1);
            g.DrawRectangle(SystemPens.ControlDark, body.X, body.Y, body.Width - 1, body.Height - 1);
            foreach (var kv in headers)
            {
                var r = kv.Value; bool sel = kv.Key == selected;
                using (var b = new SolidBrush(sel ? SystemColors.Window : SystemColors.Control)) g.FillRectangle(b, r);
                g.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1);
                int tx = r.X + 6;
                Image img = HeaderImage(kv.Key);
                if (img != null) { g.DrawImage(img, tx, r.Y + (r.Height - img.Height) / 2); tx += img.Width + 4; }
                TextRenderer.DrawText(g, kv.Key.Text, sel ? new Font(Font, FontStyle.Bold) : Font, new Point(tx, r.Y + 5), ForeColor);
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            foreach (var kv in headers)
                if (kv.Value.Contains(e.Location)) { SelectedTabPage = kv.Key; break; }
        }
    }
}

namespace DevExpress.XtraWaitForm
{
    /// <summary>A panel that shows a turning ring beside its caption and description while it is visible.</summary>
    public class ProgressPanel : Control
    {
        readonly Timer timer = new Timer { Interval = 100 };
        int angle;
        string caption = "", description = "";
        public ProgressPanel()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            Appearance.Changed += (s, e) => { if (Appearance.Options.UseBackColor) BackColor = Appearance.BackColor; };
            timer.Tick += (s, e) => { angle = (angle + 30) % 360; Invalidate(); };
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public string Caption { get { return caption; } set { caption = value ?? ""; Invalidate(); } }
        public string Description { get { return description; } set { description = value ?? ""; Invalidate(); } }
        public DevExpress.Utils.Animation.WaitingAnimatorType WaitAnimationType { get; set; }

        protected override void OnVisibleChanged(EventArgs e) { base.OnVisibleChanged(e); timer.Enabled = Visible; }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics; g.SmoothingMode = SmoothingMode.AntiAlias;
            int d = Math.Min(Height - 16, 32), y = (Height - d) / 2;
            using (var pen = new Pen(SystemColors.ControlDark, 4)) g.DrawEllipse(pen, 8, y, d, d);
            using (var pen = new Pen(SystemColors.Highlight, 4)) g.DrawArc(pen, 8, y, d, d, angle, 90);
            using (var bold = new Font(Font, FontStyle.Bold))
            {
                TextRenderer.DrawText(g, caption, bold, new Point(d + 18, Height / 2 - bold.Height), ForeColor);
                TextRenderer.DrawText(g, description, Font, new Point(d + 18, Height / 2 + 1), ForeColor);
            }
        }

        protected override void Dispose(bool disposing) { if (disposing) timer.Dispose(); base.Dispose(disposing); }
    }
}
