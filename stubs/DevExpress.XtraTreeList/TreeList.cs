// Stand-in for DevExpress.XtraTreeList (DevExpress WinForms tree list): a tree whose nodes have a
// value in each column, drawn as indented rows with one cell per column, styled cell by cell by the
// NodeCellStyle handler. Written from CodeBase's callers.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList.Columns
{
    public class OptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool AllowFocus { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool AllowMoveToCustomizationForm { get; set; } = true;
        public bool AllowSort { get; set; } = true;
    }

    public class OptionsColumnFilter
    {
        public bool AllowFilter { get; set; } = true;
    }

    /// <summary>A column; FieldName names the value it shows, as GetValue reads it.</summary>
    public class TreeListColumn
    {
        internal TreeListColumn(string fieldName, int index) { FieldName = fieldName; Caption = fieldName; AbsoluteIndex = index; }
        public string FieldName { get; }
        public string Caption { get; set; }
        public int Width { get; set; } = 120;
        public int AbsoluteIndex { get; }
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
    }

    public class TreeListColumnCollection : List<TreeListColumn>
    {
        readonly TreeList owner;
        internal TreeListColumnCollection(TreeList owner) { this.owner = owner; }
        /// <summary>Adds a shown column whose field name and caption are the given text.</summary>
        public TreeListColumn AddVisible(string fieldName)
        {
            var c = new TreeListColumn(fieldName, Count);
            Add(c); owner.Invalidate();
            return c;
        }
        public TreeListColumn this[string fieldName] { get { return Find(c => c.FieldName == fieldName); } }
    }
}

namespace DevExpress.XtraTreeList.Nodes
{
    public class TreeListNode
    {
        readonly object[] data;
        internal TreeListNode(TreeList tree, TreeListNode parent, object[] data) { TreeList = tree; ParentNode = parent; this.data = data ?? new object[0]; }
        public TreeList TreeList { get; }
        public TreeListNode ParentNode { get; }
        public List<TreeListNode> Nodes { get; } = new List<TreeListNode>();
        public bool Expanded { get; set; }
        public int Level { get { return ParentNode == null ? 0 : ParentNode.Level + 1; } }
        public void Expand() { Expanded = true; TreeList.Invalidate(); }
        /// <summary>The value in the named column, or Nothing.</summary>
        public object GetValue(string fieldName)
        {
            var c = TreeList.Columns[fieldName];
            return c == null ? null : GetValue(c);
        }
        public object GetValue(TreeListColumn column) { return column.AbsoluteIndex < data.Length ? data[column.AbsoluteIndex] : null; }
    }
}

namespace DevExpress.XtraTreeList
{
    public enum HitInfoType { None, Cell }

    public class TreeListHitInfo
    {
        internal TreeListHitInfo(HitInfoType type, TreeListNode node, TreeListColumn column) { HitInfoType = type; Node = node; Column = column; }
        public HitInfoType HitInfoType { get; }
        public TreeListNode Node { get; }
        public TreeListColumn Column { get; }
    }

    /// <summary>Names the cell a tool tip belongs to; two for the same cell are equal.</summary>
    public class TreeListCellToolTipInfo
    {
        public TreeListCellToolTipInfo(TreeListNode node, TreeListColumn column, object obj) { Node = node; Column = column; }
        public TreeListNode Node { get; }
        public TreeListColumn Column { get; }
        public override bool Equals(object obj) { return obj is TreeListCellToolTipInfo o && o.Node == Node && o.Column == Column; }
        public override int GetHashCode() { return (Node?.GetHashCode() ?? 0) ^ (Column?.GetHashCode() ?? 0); }
    }

    public class GetCustomNodeCellStyleEventArgs : EventArgs
    {
        internal GetCustomNodeCellStyleEventArgs(TreeListNode node, TreeListColumn column) { Node = node; Column = column; }
        public TreeListNode Node { get; }
        public TreeListColumn Column { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class TreeListOptionsSelection
    {
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool UseIndicatorForSelection { get; set; } = true;
    }

    public class TreeListOptionsView
    {
        /// <summary>Columns share the control's width; otherwise each keeps its own.</summary>
        public bool AutoWidth { get; set; } = true;
        /// <summary>A narrow indicator column at the left marks the focused row.</summary>
        public bool ShowIndicator { get; set; } = true;
    }

    public class TreeList : Control, ISupportInitialize
    {
        const int Indent = 16, IndicatorWidth = 14;
        readonly List<TreeListNode> roots = new List<TreeListNode>();
        readonly VScrollBar scroll = new VScrollBar { Dock = DockStyle.Right };
        ToolTipController toolTipController;
        TreeListNode focused;
        int initLevel;

        public event EventHandler<GetCustomNodeCellStyleEventArgs> NodeCellStyle;

        public TreeList()
        {
            Columns = new TreeListColumnCollection(this);
            BackColor = SystemColors.Window;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint | ControlStyles.Selectable, true);
            Controls.Add(scroll);
            scroll.ValueChanged += (s, e) => Invalidate();
        }

        public TreeListColumnCollection Columns { get; }
        public TreeListOptionsSelection OptionsSelection { get; } = new TreeListOptionsSelection();
        public TreeListOptionsView OptionsView { get; } = new TreeListOptionsView();
        public ToolTipController ToolTipController { get { return toolTipController; } set { toolTipController = value; } }

        public void BeginInit() { initLevel++; }
        public void EndInit() { if (initLevel > 0) initLevel--; Invalidate(); }

        int RowHeight { get { return Font.Height + 6; } }

        /// <summary>Adds a node with one value per column under the parent (Nothing for the top level).</summary>
        public TreeListNode AppendNode(object[] nodeData, TreeListNode parentNode)
        {
            var n = new TreeListNode(this, parentNode, nodeData);
            (parentNode == null ? roots : parentNode.Nodes).Add(n);
            if (initLevel == 0) Invalidate();
            return n;
        }

        /// <summary>The text a cell shows: its value as a string, "" for none.</summary>
        public string GetRowCellDisplayText(TreeListNode node, TreeListColumn column)
        {
            var v = node?.GetValue(column);
            return v == null ? "" : Convert.ToString(v);
        }

        /// <summary>Widens each column to its caption and every shown cell.</summary>
        public void BestFitColumns()
        {
            using (var g = CreateGraphics())
                foreach (var c in Columns)
                {
                    float w = g.MeasureString(c.Caption, Font).Width;
                    foreach (var n in ShownRows())
                        w = Math.Max(w, g.MeasureString(GetRowCellDisplayText(n, c), Font).Width + (c.AbsoluteIndex == 0 ? n.Level * Indent + Indent : 0));
                    c.Width = (int)w + 12;
                }
            Invalidate();
        }

        /// <summary>The rows shown, top to bottom: each node, then its children while it is expanded.</summary>
        List<TreeListNode> ShownRows()
        {
            var list = new List<TreeListNode>();
            Action<List<TreeListNode>> walk = null;
            walk = ns => { foreach (var n in ns) { list.Add(n); if (n.Expanded) walk(n.Nodes); } };
            walk(roots);
            return list;
        }

        int ColumnsLeft { get { return OptionsView.ShowIndicator ? IndicatorWidth : 0; } }

        int[] ColumnWidths()
        {
            var w = new int[Columns.Count];
            int total = 0;
            for (int i = 0; i < w.Length; i++) { w[i] = Columns[i].Width; total += w[i]; }
            int room = ClientSize.Width - scroll.Width - ColumnsLeft;
            if (OptionsView.AutoWidth && total > 0)
                for (int i = 0; i < w.Length; i++) w[i] = w[i] * room / total;
            return w;
        }

        public TreeListHitInfo CalcHitInfo(Point pt)
        {
            int row = (pt.Y - RowHeight) / RowHeight + scroll.Value;
            var rows = ShownRows();
            if (pt.Y < RowHeight || row < 0 || row >= rows.Count) return new TreeListHitInfo(HitInfoType.None, null, null);
            int x = ColumnsLeft; var w = ColumnWidths();
            for (int i = 0; i < w.Length; i++)
            {
                if (pt.X >= x && pt.X < x + w[i]) return new TreeListHitInfo(HitInfoType.Cell, rows[row], Columns[i]);
                x += w[i];
            }
            return new TreeListHitInfo(HitInfoType.None, rows[row], null);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics; g.Clear(BackColor);
            var rows = ShownRows(); var w = ColumnWidths(); int rh = RowHeight;
            int visible = Math.Max(1, (ClientSize.Height - rh) / rh);
            scroll.Maximum = Math.Max(0, rows.Count - 1); scroll.LargeChange = visible;
            // Column headers.
            int x = ColumnsLeft;
            for (int i = 0; i < w.Length; i++)
            {
                var r = new Rectangle(x, 0, w[i], rh);
                g.FillRectangle(SystemBrushes.Control, r);
                g.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1);
                TextRenderer.DrawText(g, Columns[i].Caption, Font, r, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                x += w[i];
            }
            for (int k = scroll.Value; k < rows.Count && k < scroll.Value + visible; k++)
            {
                var n = rows[k]; int y = rh + (k - scroll.Value) * rh;
                if (OptionsView.ShowIndicator && n == focused) g.FillRectangle(SystemBrushes.Highlight, 2, y + rh / 2 - 3, 6, 6);
                x = ColumnsLeft;
                for (int i = 0; i < w.Length; i++)
                {
                    var args = new GetCustomNodeCellStyleEventArgs(n, Columns[i]);
                    NodeCellStyle?.Invoke(this, args);
                    var a = args.Appearance; var r = new Rectangle(x, y, w[i], rh);
                    bool focusedRow = n == focused && OptionsSelection.EnableAppearanceFocusedRow;
                    Color back = focusedRow ? SystemColors.Highlight : (a.Options.UseBackColor && !a.BackColor.IsEmpty ? a.BackColor : BackColor);
                    using (var b = new SolidBrush(back)) g.FillRectangle(b, r);
                    g.DrawLine(SystemPens.ControlLight, r.X, r.Bottom - 1, r.Right, r.Bottom - 1);
                    var tr = r;
                    if (i == 0)
                    {
                        int ind = n.Level * Indent;
                        if (n.Nodes.Count > 0) TextRenderer.DrawText(g, n.Expanded ? "-" : "+", Font, new Rectangle(r.X + ind, r.Y, Indent, rh), ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.HorizontalCenter);
                        tr = new Rectangle(r.X + ind + Indent, r.Y, Math.Max(0, r.Width - ind - Indent), rh);
                    }
                    Color fore = focusedRow ? SystemColors.HighlightText : (a.ForeColor.IsEmpty ? ForeColor : a.ForeColor);
                    using (var f = new Font(Font, a.FontStyleDelta))
                        TextRenderer.DrawText(g, GetRowCellDisplayText(n, Columns[i]), f, tr, fore, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                    x += w[i];
                }
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e); Focus();
            var hit = CalcHitInfo(e.Location);
            if (hit.Node == null) return;
            focused = hit.Node;
            // A click on the +/- beside a node, or a double click, opens or folds it.
            int ind = ColumnsLeft + hit.Node.Level * Indent;
            if (hit.Node.Nodes.Count > 0 && ((e.X >= ind && e.X < ind + Indent) || e.Clicks > 1)) hit.Node.Expanded = !hit.Node.Expanded;
            Invalidate();
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            toolTipController?.ProcessMouseMove(this, e.Location);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            scroll.Value = Math.Max(0, Math.Min(scroll.Maximum, scroll.Value - Math.Sign(e.Delta) * 3));
        }
    }
}
