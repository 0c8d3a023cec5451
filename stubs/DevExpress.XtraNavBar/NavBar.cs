// Stand-in for DevExpress.XtraNavBar (DevExpress WinForms navigation bar): groups stacked one under
// another, each a caption button over a container of controls that shows while the group is
// expanded. Written from CodeBase's callers.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraNavBar.ViewInfo;

namespace DevExpress.XtraNavBar.ViewInfo
{
    public class CustomDrawObjectEventArgs : EventArgs
    {
        public CustomDrawObjectEventArgs(Graphics graphics, Rectangle bounds) { Graphics = graphics; Bounds = bounds; }
        public Graphics Graphics { get; }
        public Rectangle Bounds { get; }
        /// <summary>Set by a handler that drew the element itself.</summary>
        public bool Handled { get; set; }
    }
}

namespace DevExpress.XtraNavBar
{
    public class NavBarGroupEventArgs : EventArgs
    {
        public NavBarGroupEventArgs(NavBarGroup group) { Group = group; }
        public NavBarGroup Group { get; }
    }

    /// <summary>The panel of a group's controls; its Height is the group's open height.</summary>
    public class NavBarGroupControlContainer : Panel
    {
    }

    public class NavBarGroup
    {
        string caption = "";
        bool expanded;
        internal NavBarControl Owner;
        public NavBarGroup() { }
        public NavBarGroup(string caption) { this.caption = caption; }
        public string Caption { get { return caption; } set { caption = value ?? ""; Owner?.LayoutGroups(); } }
        public NavBarGroupControlContainer ControlContainer { get; set; }
        /// <summary>Opening a group raises its bar's GroupExpanded.</summary>
        public bool Expanded
        {
            get { return expanded; }
            set
            {
                if (value == expanded) return;
                expanded = value;
                Owner?.LayoutGroups();
                if (value) Owner?.OnGroupExpanded(this);
            }
        }
    }

    public class NavBarGroupCollection : List<NavBarGroup>
    {
        readonly NavBarControl owner;
        internal NavBarGroupCollection(NavBarControl owner) { this.owner = owner; }
        public new void Add(NavBarGroup group) { group.Owner = owner; base.Add(group); owner.LayoutGroups(); }
        public void AddRange(NavBarGroup[] groups) { foreach (var g in groups) Add(g); }
    }

    public class NavBarAppearances
    {
        public AppearanceObject GroupBackground { get; } = new AppearanceObject();
    }

    public class NavBarControl : Control
    {
        readonly Dictionary<NavBarGroup, Button> headers = new Dictionary<NavBarGroup, Button>();
        public event EventHandler<CustomDrawObjectEventArgs> CustomDrawBackground;
        public event EventHandler<CustomDrawObjectEventArgs> CustomDrawGroupClientBackground;
        public event EventHandler<NavBarGroupEventArgs> GroupExpanded;

        public NavBarControl()
        {
            Groups = new NavBarGroupCollection(this);
            Appearance.GroupBackground.Changed += (s, e) => LayoutGroups();
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
        }

        public NavBarGroupCollection Groups { get; }
        public NavBarAppearances Appearance { get; } = new NavBarAppearances();

        internal void OnGroupExpanded(NavBarGroup group) { GroupExpanded?.Invoke(this, new NavBarGroupEventArgs(group)); }

        /// <summary>Stacks each group's caption, then its container while it is expanded.</summary>
        internal void LayoutGroups()
        {
            int y = 0, h = Font.Height + 10;
            foreach (var g in Groups)
            {
                Button b;
                if (!headers.TryGetValue(g, out b))
                {
                    b = new Button { FlatStyle = FlatStyle.Flat, TextAlign = ContentAlignment.MiddleLeft };
                    var group = g;
                    b.Click += (s, e) => group.Expanded = !group.Expanded;
                    headers[g] = b; Controls.Add(b);
                }
                b.Text = (g.Expanded ? "\u25B2  " : "\u25BC  ") + g.Caption;
                b.SetBounds(0, y, Width, h); y += h;
                var c = g.ControlContainer;
                if (c == null) continue;
                if (c.Parent != this) { Controls.Add(c); c.Resize += (s, e) => LayoutGroups(); c.Paint += PaintGroupClient; }
                if (Appearance.GroupBackground.Options.UseBackColor) c.BackColor = Appearance.GroupBackground.BackColor;
                c.Visible = g.Expanded;
                if (g.Expanded) { c.SetBounds(0, y, Width, c.Height); y += c.Height; }
            }
        }

        void PaintGroupClient(object sender, PaintEventArgs e)
        {
            CustomDrawGroupClientBackground?.Invoke(this, new CustomDrawObjectEventArgs(e.Graphics, ((Control)sender).ClientRectangle));
        }

        protected override void OnResize(EventArgs e) { base.OnResize(e); LayoutGroups(); }

        protected override void OnPaintBackground(PaintEventArgs e)
        {
            var args = new CustomDrawObjectEventArgs(e.Graphics, ClientRectangle);
            CustomDrawBackground?.Invoke(this, args);
            if (!args.Handled) base.OnPaintBackground(e);
        }
    }
}
