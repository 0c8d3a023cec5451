// Stand-in for the ComponentOne C1.Win.C1FlexGrid.Classic grid control C1FlexGridClassic (not served
// by any registry), written from its callers: it keeps its cells (text, alignment, back colour,
// check box, data), row data, widths and heights, draws them with plain WinForms painting, and lets
// the user edit a cell in a text box or a drop-down list, raising the edit events the forms handle.
// Sorting, user resizing and outline trees are not done: their settings are only kept.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using C1.Win.C1FlexGrid;

namespace C1.Win.C1FlexGrid.Classic
{
    /// <summary>An indexed property of the grid, e.g. grid.ColWidth(2) = 100.</summary>
    public sealed class GridIndexer<T>
    {
        readonly Func<int, T> get; readonly Action<int, T> set;
        internal GridIndexer(Func<int, T> get, Action<int, T> set) { this.get = get; this.set = set; }
        public T this[int index] { get { return get(index); } set { set(index, value); } }
    }

    /// <summary>grid.TextMatrix(row, col): the text of a cell.</summary>
    public sealed class TextMatrixIndexer
    {
        readonly C1FlexGridClassic grid;
        internal TextMatrixIndexer(C1FlexGridClassic grid) { this.grid = grid; }
        public string this[int row, int col] { get { return grid.get_TextMatrix(row, col); } set { grid.set_TextMatrix(row, col, value); } }
    }

    /// <summary>grid.Cell(setting, row1, col1 [, row2, col2]): reads the first cell, writes the whole range.</summary>
    public sealed class CellIndexer
    {
        readonly C1FlexGridClassic grid;
        internal CellIndexer(C1FlexGridClassic grid) { this.grid = grid; }
        public object this[CellPropertySettings setting, int row1, int col1, int row2 = -1, int col2 = -1]
        {
            get { return grid.GetCell(setting, row1, col1); }
            set { grid.SetCell(setting, row1, col1, row2 < 0 ? row1 : row2, col2 < 0 ? col1 : col2, value); }
        }
    }

    public class C1FlexGridClassic : Control, ISupportInitialize
    {
        sealed class CellData
        {
            public string Text = "";
            public AlignmentSettings? Alignment;
            public Color BackColor = Color.Empty;
            public CellCheckedSettings Checked;
            public object Data;
            public PictureAlignmentSettings PictureAlignment;
        }
        sealed class RowInfo { public List<CellData> Cells = new List<CellData>(); public object Data; public int Height = -1; }
        sealed class ColInfo { public int Width = -1; public AlignmentSettings? Alignment, FixedAlignment; public string ComboList = ""; }

        const int DefaultColWidth = 64, ButtonWidth = 18, CheckSize = 13;
        readonly List<RowInfo> rows = new List<RowInfo>();
        readonly List<ColInfo> cols = new List<ColInfo>();
        int fixedRows = 1, fixedCols = 1, row = -1, col = -1, rowSel = -1, colSel = -1, topRow, leftCol;
        Control editor; int editRow = -1, editCol = -1; bool editing;
        readonly VScrollBar vbar = new VScrollBar { Dock = DockStyle.Right, Visible = false, LargeChange = 1 };

        public C1FlexGridClassic()
        {
            SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            TabStop = true;
            vbar.Scroll += (s, e) => TopRow = vbar.Value;
            Controls.Add(vbar);
            TextMatrix = new TextMatrixIndexer(this);
            Cell = new CellIndexer(this);
            RowData = new GridIndexer<object>(get_RowData, set_RowData);
            RowHeight = new GridIndexer<int>(r => rows[r].Height < 0 ? DefaultRowHeight : rows[r].Height, (r, v) => { rows[r].Height = v; Invalidate(); });
            ColWidth = new GridIndexer<int>(c => cols[c].Width < 0 ? DefaultColWidth : cols[c].Width, set_ColWidth);
            ColAlignment = new GridIndexer<AlignmentSettings>(c => cols[c].Alignment ?? 0, set_ColAlignment);
            FixedAlignment = new GridIndexer<AlignmentSettings>(c => cols[c].FixedAlignment ?? 0, set_FixedAlignment);
            ColComboList = new GridIndexer<string>(c => cols[c].ComboList, set_ColComboList);
            Cols = 10;
            Rows = 50;
        }

        #region Events
        public event RowColEventHandler BeforeEdit, SetupEditor, AfterEdit, ComboCloseUp, CellButtonClick;
        public event ValidateEditEventHandler ValidateEdit;
        public event BeforeMouseDownEventHandler BeforeMouseDown;
        public event EventHandler RowColChange;
        #endregion

        #region Layout: rows, columns, current cell
        public int Rows
        {
            get { return rows.Count; }
            set
            {
                while (rows.Count > Math.Max(value, 0)) rows.RemoveAt(rows.Count - 1);
                while (rows.Count < value) rows.Add(NewRow());
                if (row >= rows.Count) Row = rows.Count - 1;
                Invalidate();
            }
        }
        public int Cols
        {
            get { return cols.Count; }
            set
            {
                while (cols.Count > Math.Max(value, 0)) cols.RemoveAt(cols.Count - 1);
                while (cols.Count < value) cols.Add(new ColInfo());
                foreach (var r in rows) Fit(r);
                if (col >= cols.Count) Col = cols.Count - 1;
                Invalidate();
            }
        }
        public int FixedRows { get { return fixedRows; } set { fixedRows = value; Invalidate(); } }
        public int FixedCols { get { return fixedCols; } set { fixedCols = value; Invalidate(); } }
        /// <summary>Rows below the fixed rows that stay in view when the grid scrolls.</summary>
        public int FrozenRows { get; set; }
        /// <summary>"cols,fixedCols,...": the designer's column layout; the first two numbers are taken.</summary>
        public string ColumnInfo
        {
            get { return columnInfo; }
            set
            {
                columnInfo = value ?? "";
                var parts = columnInfo.Split(',');
                int n;
                if (parts.Length > 0 && int.TryParse(parts[0], out n)) Cols = n;
                if (parts.Length > 1 && int.TryParse(parts[1], out n)) FixedCols = n;
            }
        }
        string columnInfo = "";

        public int Row { get { return row; } set { SetCurrent(value, col, value, col); } }
        public int Col { get { return col; } set { SetCurrent(row, value, row, value); } }
        /// <summary>The first scrollable row and column in view.</summary>
        public int TopRow { get { return Math.Max(topRow, fixedRows + FrozenRows); } set { topRow = value; Invalidate(); } }
        public int LeftCol { get { return Math.Max(leftCol, fixedCols); } set { leftCol = value; Invalidate(); } }

        public void Select(int row, int col) { SetCurrent(row, col, row, col); }
        public void Select(int row1, int col1, int row2, int col2) { SetCurrent(row1, col1, row2, col2); }

        void SetCurrent(int r, int c, int r2, int c2)
        {
            bool changed = r != row || c != col;
            row = r; col = c; rowSel = r2; colSel = c2;
            Invalidate();
            if (changed) RowColChange?.Invoke(this, EventArgs.Empty);
        }

        public void AddItem(string item)
        {
            var r = NewRow();
            var parts = (item ?? "").Split('\t');
            for (int c = 0; c < parts.Length && c < cols.Count; c++) r.Cells[c].Text = parts[c];
            rows.Add(r);
            Invalidate();
        }
        public void RemoveItem(int row) { rows.RemoveAt(row); if (this.row >= rows.Count) Row = rows.Count - 1; Invalidate(); }

        RowInfo NewRow() { var r = new RowInfo(); Fit(r); return r; }
        void Fit(RowInfo r)
        {
            while (r.Cells.Count > cols.Count) r.Cells.RemoveAt(r.Cells.Count - 1);
            while (r.Cells.Count < cols.Count) r.Cells.Add(new CellData());
        }
        int DefaultRowHeight { get { return Font.Height + 4; } }
        #endregion

        #region Cells
        public TextMatrixIndexer TextMatrix { get; }
        public CellIndexer Cell { get; }
        public GridIndexer<object> RowData { get; }
        public GridIndexer<int> RowHeight { get; }
        public GridIndexer<int> ColWidth { get; }
        public GridIndexer<AlignmentSettings> ColAlignment { get; }
        /// <summary>The alignment of a column's fixed (header) cells.</summary>
        public GridIndexer<AlignmentSettings> FixedAlignment { get; }
        /// <summary>"a|b|c" edits a column's cells with a drop-down list; "..." gives them a button that raises CellButtonClick.</summary>
        public GridIndexer<string> ColComboList { get; }

        public string get_TextMatrix(int row, int col) { return rows[row].Cells[col].Text; }
        public void set_TextMatrix(int row, int col, string value) { rows[row].Cells[col].Text = value ?? ""; Invalidate(); }
        public object get_RowData(int row) { return rows[row].Data; }
        public void set_RowData(int row, object value) { rows[row].Data = value; }
        public void set_ColWidth(int col, int value) { cols[col].Width = value; Invalidate(); }
        public void set_ColAlignment(int col, AlignmentSettings value) { cols[col].Alignment = value; Invalidate(); }
        public void set_FixedAlignment(int col, AlignmentSettings value) { cols[col].FixedAlignment = value; Invalidate(); }
        public void set_ColComboList(int col, string value) { cols[col].ComboList = value ?? ""; Invalidate(); }

        internal object GetCell(CellPropertySettings setting, int r, int c)
        {
            var d = rows[r].Cells[c];
            switch (setting)
            {
                case CellPropertySettings.flexcpText: return d.Text;
                case CellPropertySettings.flexcpAlignment: return d.Alignment ?? 0;
                case CellPropertySettings.flexcpBackColor: return d.BackColor;
                case CellPropertySettings.flexcpChecked: return d.Checked;
                case CellPropertySettings.flexcpPictureAlignment: return d.PictureAlignment;
                default: return d.Data;
            }
        }
        internal void SetCell(CellPropertySettings setting, int r1, int c1, int r2, int c2, object value)
        {
            for (int r = Math.Min(r1, r2); r <= Math.Max(r1, r2); r++)
                for (int c = Math.Min(c1, c2); c <= Math.Max(c1, c2); c++)
                {
                    var d = rows[r].Cells[c];
                    switch (setting)
                    {
                        case CellPropertySettings.flexcpText: d.Text = Convert.ToString(value, CultureInfo.CurrentCulture) ?? ""; break;
                        case CellPropertySettings.flexcpAlignment: d.Alignment = (AlignmentSettings)Convert.ToInt32(value); break;
                        case CellPropertySettings.flexcpBackColor: d.BackColor = value is Color ? (Color)value : Color.Empty; break;
                        case CellPropertySettings.flexcpChecked: d.Checked = (CellCheckedSettings)Convert.ToInt32(value); break;
                        case CellPropertySettings.flexcpPictureAlignment: d.PictureAlignment = (PictureAlignmentSettings)Convert.ToInt32(value); break;
                        default: d.Data = value; break;
                    }
                }
            Invalidate();
        }

        /// <summary>Clears text, settings and check boxes of every cell.</summary>
        public void Clear() { foreach (var r in rows) for (int c = 0; c < r.Cells.Count; c++) r.Cells[c] = new CellData(); Invalidate(); }
        public void Clear(ClearWhereSettings where, ClearWhatSettings what)
        {
            for (int r = fixedRows; r < rows.Count; r++)
                for (int c = fixedCols; c < cols.Count; c++) rows[r].Cells[c].Text = "";
            Invalidate();
        }
        public void Clear(ClearFlags flags) { Clear(flags, 0, 0, rows.Count - 1, cols.Count - 1); }
        public void Clear(ClearFlags flags, int row1, int col1, int row2, int col2)
        {
            for (int r = row1; r <= row2; r++)
                for (int c = col1; c <= col2; c++) { rows[r].Cells[c].Text = ""; rows[r].Cells[c].Data = null; }
            Invalidate();
        }

        /// <summary>The selected range as text: columns split by tabs, rows by CR LF. Set, it fills the selection from its top left cell.</summary>
        public string Clip
        {
            get
            {
                var sb = new StringBuilder();
                for (int r = Math.Min(row, rowSel); r <= Math.Max(row, rowSel); r++)
                {
                    if (r > Math.Min(row, rowSel)) sb.Append("\r\n");
                    var cells = new List<string>();
                    for (int c = Math.Min(col, colSel); c <= Math.Max(col, colSel); c++) cells.Add(rows[r].Cells[c].Text);
                    sb.Append(string.Join("\t", cells));
                }
                return sb.ToString();
            }
            set
            {
                var lines = (value ?? "").Replace("\r\n", "\n").Replace('\r', '\n').Split('\n');
                int r0 = Math.Min(row, rowSel), c0 = Math.Min(col, colSel);
                for (int i = 0; i < lines.Length && r0 + i <= Math.Max(row, rowSel); i++)
                {
                    if (i == lines.Length - 1 && lines[i].Length == 0) break;
                    var parts = lines[i].Split('\t');
                    for (int j = 0; j < parts.Length && c0 + j <= Math.Max(col, colSel); j++) rows[r0 + i].Cells[c0 + j].Text = parts[j];
                }
                Invalidate();
            }
        }

        public new void AutoSize(int col) { AutoSizeCols(0, col, rows.Count - 1, col, 0, AutoSizeFlags.None); }
        /// <summary>Widens each column to its widest text in the rows given, plus extraSpace.</summary>
        public void AutoSizeCols(int row1, int col1, int row2, int col2, int extraSpace, AutoSizeFlags flags)
        {
            for (int c = col1; c <= col2; c++)
            {
                int w = 0;
                for (int r = row1; r <= row2; r++)
                {
                    var d = rows[r].Cells[c];
                    w = Math.Max(w, TextRenderer.MeasureText(d.Text, Font).Width + 6 + (d.Checked != 0 ? CheckSize + 4 : 0));
                }
                cols[c].Width = w + extraSpace;
            }
            Invalidate();
        }
        /// <summary>Makes a row as high as its tallest (multi-line) text.</summary>
        public void AutoSizeRow(int row)
        {
            int h = DefaultRowHeight;
            for (int c = 0; c < cols.Count; c++)
                h = Math.Max(h, TextRenderer.MeasureText(rows[row].Cells[c].Text, Font, new Size(ColWidth[c], 0), TextFormatFlags.WordBreak).Height + 4);
            rows[row].Height = h;
            Invalidate();
        }
        #endregion

        #region Kept settings
        public EditableSettings Editable { get; set; }
        /// <summary>The list used by the next edit; when empty, the column's ColComboList is used.</summary>
        public string ComboList { get; set; } = "";
        public bool ExtendLastCol { get; set; }
        public Color GridColorFixed { get; set; } = SystemColors.ControlDark;
        public HighLightEnum HighLight { get; set; }
        public ShowButtonsEnum ShowButtons { get; set; }
        public AllowSortingEnum AllowSorting { get; set; }
        public AllowUserResizeSettings AllowUserResizing { get; set; }
        public ExplorerBarSettings ExplorerBar { get; set; }
        public ShowSortPositionEnum ShowSortPosition { get; set; }
        public bool AutoResize { get; set; }
        public Image NodeClosedPicture { get; set; }
        public Image NodeOpenPicture { get; set; }
        public int OutlineCol { get; set; }
        public Color TreeColor { get; set; }
        public void BeginInit() { }
        public void EndInit() { Invalidate(); }
        #endregion

        #region Editing
        /// <summary>The control editing the current cell (a text box or a drop-down list), or null.</summary>
        public Control Editor { get { return editing ? editor : null; } }
        /// <summary>The text in the editor while a cell is edited, else the current cell's text.</summary>
        public string EditText
        {
            get
            {
                if (editing) return EditorText();
                return row >= 0 && col >= 0 && row < rows.Count && col < cols.Count ? rows[row].Cells[col].Text : "";
            }
        }

        // A drop-down list closed with no item picked leaves the cell's text as it was.
        string EditorText()
        {
            var combo = editor as ComboBox;
            return combo != null && combo.SelectedIndex < 0 ? rows[editRow].Cells[editCol].Text : editor.Text;
        }

        string ListFor(int c) { return ComboList.Length > 0 ? ComboList : cols[c].ComboList; }

        /// <summary>Starts editing a cell as a user's key or double click does: BeforeEdit may cancel it.</summary>
        bool StartEditing(int r, int c, string typed = null)
        {
            if (!FinishEditing() || Editable == EditableSettings.flexEDNone || r < fixedRows || c < fixedCols || r >= rows.Count || c >= cols.Count) return false;
            var before = new RowColEventArgs(r, c);
            BeforeEdit?.Invoke(this, before);
            if (before.Cancel) return false;
            var d = rows[r].Cells[c];
            if (d.Checked != 0)
            {
                d.Checked = d.Checked == CellCheckedSettings.flexChecked ? CellCheckedSettings.flexUnchecked : CellCheckedSettings.flexChecked;
                Invalidate();
                AfterEdit?.Invoke(this, new RowColEventArgs(r, c));
                return true;
            }
            string list = ListFor(c);
            if (list == "...") { CellButtonClick?.Invoke(this, new RowColEventArgs(r, c)); return true; }
            if (list.Contains("|"))
            {
                var combo = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Font = Font };
                combo.Items.AddRange(list.Split('|').Where(s => s.Length > 0).Cast<object>().ToArray());
                combo.SelectedItem = d.Text;
                combo.DropDownClosed += (s, e) => { if (editing && editor == combo) { ComboCloseUp?.Invoke(this, new RowColEventArgs(editRow, editCol)); FinishEditing(); } };
                editor = combo;
            }
            else
            {
                var box = new TextBox { BorderStyle = BorderStyle.None, Font = Font, Text = typed ?? d.Text };
                box.KeyDown += EditorKeyDown;
                // Enter and Escape end the edit in the grid, not through the form's OK or Cancel button.
                box.PreviewKeyDown += (s, e) => { if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape) e.IsInputKey = true; };
                editor = box;
            }
            editRow = r; editCol = c; editing = true;
            if (r != row || c != col) Select(r, c);
            editor.Bounds = CellBounds(r, c);
            editor.Leave += (s, e) => FinishEditing();
            Controls.Add(editor);
            SetupEditor?.Invoke(this, new RowColEventArgs(r, c));
            editor.Focus();
            var tb = editor as TextBox;
            if (tb != null) tb.SelectionStart = tb.Text.Length; else ((ComboBox)editor).DroppedDown = true;
            return true;
        }

        void EditorKeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter) { e.Handled = true; if (FinishEditing()) Focus(); }
            else if (e.KeyCode == Keys.Escape) { e.Handled = true; CloseEditor(); Focus(); }
        }

        /// <summary>Ends the edit under way: ValidateEdit may cancel it, which keeps the old text and the editor open; else the text is stored and AfterEdit raised.</summary>
        bool FinishEditing()
        {
            if (!editing) return true;
            var v = new ValidateEditEventArgs(editRow, editCol);
            ValidateEdit?.Invoke(this, v);
            if (v.Cancel) return false;
            int r = editRow, c = editCol;
            rows[r].Cells[c].Text = EditorText();
            CloseEditor();
            AfterEdit?.Invoke(this, new RowColEventArgs(r, c));
            return true;
        }

        void CloseEditor()
        {
            if (!editing) return;
            editing = false;
            var old = editor;
            Controls.Remove(old);
            old.Dispose();
            Invalidate();
        }
        #endregion

        #region Mouse and keys
        protected override void OnMouseDown(MouseEventArgs e)
        {
            var args = new BeforeMouseDownEventArgs(e.Button, e.X, e.Y);
            BeforeMouseDown?.Invoke(this, args);
            if (args.Cancel) return;
            base.OnMouseDown(e);
            if (!FinishEditing()) return;
            Focus();
            int r, c;
            if (!HitTest(e.Location, out r, out c) || r < fixedRows || c < fixedCols) return;
            Select(r, c);
            if (e.Button != MouseButtons.Left) return;
            var bounds = CellBounds(r, c);
            bool onButton = ListFor(c).Length > 0 && ShowButtons == ShowButtonsEnum.Always && e.X >= bounds.Right - ButtonWidth;
            if (rows[r].Cells[c].Checked != 0 || onButton) StartEditing(r, c);
        }
        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            if (row >= 0 && col >= 0) StartEditing(row, col);
        }
        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: case Keys.Enter: return true;
            }
            return base.IsInputKey(keyData);
        }
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (row < 0 || col < 0) { if (rows.Count > fixedRows && cols.Count > fixedCols) Select(fixedRows, fixedCols); return; }
            switch (e.KeyCode)
            {
                case Keys.Up: if (row > fixedRows) Select(row - 1, col); break;
                case Keys.Down: if (row < rows.Count - 1) Select(row + 1, col); break;
                case Keys.Left: if (col > fixedCols) Select(row, col - 1); break;
                case Keys.Right: if (col < cols.Count - 1) Select(row, col + 1); break;
                case Keys.F2: case Keys.Enter: StartEditing(row, col); break;
                case Keys.Space: if (rows[row].Cells[col].Checked != 0) StartEditing(row, col); break;
            }
            if (row >= fixedRows + FrozenRows && row < TopRow) TopRow = row;
            while (row > TopRow && !RowInView(row)) TopRow = TopRow + 1;
        }
        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (!char.IsControl(e.KeyChar) && row >= 0 && col >= 0 && rows[row].Cells[col].Checked == 0 && ListFor(col).Length == 0)
                StartEditing(row, col, e.KeyChar.ToString());
        }
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            TopRow = Math.Max(fixedRows + FrozenRows, Math.Min(rows.Count - 1, TopRow - Math.Sign(e.Delta) * 3));
        }
        #endregion

        #region Drawing
        /// <summary>The rows (or columns) in view, from the left or top: fixed, frozen, then from the first scrolled one.</summary>
        IEnumerable<int> ViewOrder(int count, int fixedCount, int first)
        {
            for (int i = 0; i < Math.Min(fixedCount, count); i++) yield return i;
            for (int i = first; i < count; i++) yield return i;
        }
        IEnumerable<KeyValuePair<int, Rectangle>> CellLayout()
        {
            int y = 0;
            foreach (int r in ViewOrder(rows.Count, fixedRows + FrozenRows, TopRow))
            {
                if (y > Height) yield break;
                int h = RowHeight[r], x = 0;
                var order = ViewOrder(cols.Count, fixedCols, LeftCol).ToList();
                foreach (int c in order)
                {
                    if (x > CellsWidth) break;
                    int w = ColWidth[c];
                    if (ExtendLastCol && c == order[order.Count - 1]) w = Math.Max(w, CellsWidth - x);
                    yield return new KeyValuePair<int, Rectangle>(r * cols.Count + c, new Rectangle(x, y, w, h));
                    x += w;
                }
                y += h;
            }
        }
        Rectangle CellBounds(int r, int c)
        {
            foreach (var p in CellLayout()) if (p.Key == r * cols.Count + c) return new Rectangle(p.Value.X + 1, p.Value.Y + 1, p.Value.Width - 1, p.Value.Height - 1);
            return Rectangle.Empty;
        }
        int CellsWidth { get { return Width - (vbar.Visible ? vbar.Width : 0); } }
        // The scroll bar shows when the rows are higher than the grid; it moves TopRow.
        void UpdateScrollBar()
        {
            int first = fixedRows + FrozenRows, height = 0;
            for (int r = 0; r < rows.Count; r++) height += RowHeight[r];
            vbar.Visible = height > Height && rows.Count > first;
            if (!vbar.Visible) return;
            vbar.Minimum = first;
            vbar.Maximum = rows.Count - 1;
            vbar.Value = Math.Min(Math.Max(TopRow, first), rows.Count - 1);
        }
        bool RowInView(int r) { var b = CellBounds(r, Math.Max(col, 0)); return !b.IsEmpty && b.Bottom <= Height; }
        bool HitTest(Point p, out int r, out int c)
        {
            foreach (var q in CellLayout())
                if (q.Value.Contains(p)) { r = q.Key / cols.Count; c = q.Key % cols.Count; return true; }
            r = c = -1;
            return false;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            UpdateScrollBar();
            g.Clear(BackColor);
            using (var fixedPen = new Pen(GridColorFixed))
            using (var linePen = new Pen(SystemColors.ControlLight))
                foreach (var p in CellLayout())
                {
                    int r = p.Key / cols.Count, c = p.Key % cols.Count;
                    var rc = p.Value;
                    var d = rows[r].Cells[c];
                    bool isFixed = r < fixedRows || c < fixedCols;
                    bool selected = !isFixed && HighLight != HighLightEnum.Never && r >= Math.Min(row, rowSel) && r <= Math.Max(row, rowSel) && c >= Math.Min(col, colSel) && c <= Math.Max(col, colSel) && !(r == row && c == col);
                    Color back = selected ? SystemColors.Highlight : !d.BackColor.IsEmpty ? d.BackColor : isFixed ? SystemColors.Control : BackColor;
                    using (var b = new SolidBrush(back)) g.FillRectangle(b, rc);
                    var textRect = new Rectangle(rc.X + 2, rc.Y + 1, rc.Width - 4, rc.Height - 2);
                    if (d.Checked != 0)
                    {
                        int cx = d.PictureAlignment == PictureAlignmentSettings.flexPicAlignCenterCenter ? rc.X + (rc.Width - CheckSize) / 2 : rc.X + 3;
                        ControlPaint.DrawCheckBox(g, new Rectangle(cx, rc.Y + (rc.Height - CheckSize) / 2, CheckSize, CheckSize), d.Checked == CellCheckedSettings.flexChecked ? ButtonState.Checked | ButtonState.Flat : ButtonState.Flat);
                        textRect = new Rectangle(rc.X + CheckSize + 6, textRect.Y, Math.Max(0, rc.Width - CheckSize - 8), textRect.Height);
                    }
                    string list = isFixed ? "" : ListFor(c);
                    if (list.Length > 0 && (ShowButtons == ShowButtonsEnum.Always || (r == row && c == col)))
                    {
                        var br = new Rectangle(rc.Right - ButtonWidth, rc.Y + 1, ButtonWidth - 1, rc.Height - 2);
                        if (list == "...") { ControlPaint.DrawButton(g, br, ButtonState.Normal); TextRenderer.DrawText(g, "...", Font, br, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter); }
                        else ControlPaint.DrawComboButton(g, br, ButtonState.Normal);
                        textRect.Width -= ButtonWidth;
                    }
                    var align = d.Alignment ?? (isFixed && r < fixedRows ? cols[c].FixedAlignment : cols[c].Alignment);
                    TextRenderer.DrawText(g, d.Text, Font, textRect, selected ? SystemColors.HighlightText : ForeColor, Flags(align, d.Text));
                    var pen = isFixed ? fixedPen : linePen;
                    g.DrawLine(pen, rc.Right - 1, rc.Y, rc.Right - 1, rc.Bottom - 1);
                    g.DrawLine(pen, rc.X, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1);
                    if (r == row && c == col && !isFixed && Focused) ControlPaint.DrawFocusRectangle(g, new Rectangle(rc.X, rc.Y, rc.Width - 1, rc.Height - 1));
                }
            ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
        }

        static TextFormatFlags Flags(AlignmentSettings? align, string text)
        {
            var f = TextFormatFlags.WordBreak | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix;
            switch (align)
            {
                case AlignmentSettings.flexAlignLeftCenter: return f | TextFormatFlags.Left | TextFormatFlags.VerticalCenter;
                case AlignmentSettings.flexAlignCenterCenter: return f | TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter;
                case AlignmentSettings.flexAlignCenterBottom: return f | TextFormatFlags.HorizontalCenter | TextFormatFlags.Bottom;
                case AlignmentSettings.flexAlignRightCenter: return f | TextFormatFlags.Right | TextFormatFlags.VerticalCenter;
                case AlignmentSettings.flexAlignRightBottom: return f | TextFormatFlags.Right | TextFormatFlags.Bottom;
            }
            double n;
            bool number = double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, out n);
            return f | TextFormatFlags.VerticalCenter | (number ? TextFormatFlags.Right : TextFormatFlags.Left);
        }
        #endregion
    }
}
