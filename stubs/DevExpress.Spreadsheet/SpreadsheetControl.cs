// Stand-in for DevExpress.XtraSpreadsheet.SpreadsheetControl (DevExpress WinForms spreadsheet): a
// control that shows its workbook's worksheet: cells with their text, fonts, alignment, borders and
// merges, row heights and column widths, within the display area it is given. Written from
// CodeBase's callers.
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Spreadsheet;

namespace DevExpress.XtraSpreadsheet
{
    public enum SpreadsheetElementVisibility { Visible, Hidden }

    public class TabSelectorOptions
    {
        public SpreadsheetElementVisibility Visibility { get; set; }
    }

    public class SpreadsheetControlOptions
    {
        public TabSelectorOptions TabSelector { get; } = new TabSelectorOptions();
    }

    /// <summary>The number of columns and rows the control shows of each sheet.</summary>
    public class WorksheetDisplayArea
    {
        readonly SpreadsheetControl owner;
        internal int Columns = 26, Rows = 100;
        internal WorksheetDisplayArea(SpreadsheetControl owner) { this.owner = owner; }
        public void SetSize(int sheetIndex, int columnCount, int rowCount)
        {
            Columns = columnCount; Rows = rowCount; owner.SizeChanged();
        }
    }

    public class SpreadsheetControl : ScrollableControl
    {
        Workbook document;
        public SpreadsheetControl()
        {
            WorksheetDisplayArea = new WorksheetDisplayArea(this);
            BackColor = Color.White; AutoScroll = true;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            CreateNewDocument();
        }
        public SpreadsheetControlOptions Options { get; } = new SpreadsheetControlOptions();
        public WorksheetDisplayArea WorksheetDisplayArea { get; }
        public IWorkbook Document { get { return document; } }
        public Worksheet ActiveWorksheet { get { return document.Worksheets[0]; } }

        /// <summary>Replaces the document with an empty workbook.</summary>
        public void CreateNewDocument()
        {
            document = new Workbook();
            ActiveWorksheet.Changed += (s, e) => SizeChanged();
            SizeChanged();
        }

        double PixelsPerUnit { get { return document.Unit == DevExpress.Office.DocumentUnit.Point ? 96.0 / 72 : 96.0 / 300; } }
        int RowPixels(int r) { return Math.Max(1, (int)Math.Round(ActiveWorksheet.Rows[r].Height * PixelsPerUnit)); }
        int ColumnPixels(int c) { return (int)Math.Round(ActiveWorksheet.Cells[0, c].ColumnWidthInCharacters * 7 + 5); }

        internal void SizeChanged()
        {
            int w = 0, h = 0;
            for (int c = 0; c < WorksheetDisplayArea.Columns; c++) w += ColumnPixels(c);
            for (int r = 0; r < WorksheetDisplayArea.Rows; r++) h += RowPixels(r);
            AutoScrollMinSize = new Size(w, h);
            Invalidate();
        }

        Rectangle CellRect(int row, int col, int[] xs, int[] ys)
        {
            return new Rectangle(xs[col], ys[row], xs[col + 1] - xs[col], ys[row + 1] - ys[row]);
        }

        static Pen BorderPen(BorderLineStyle s) { return new Pen(Color.Black, s == BorderLineStyle.Thick ? 3 : s == BorderLineStyle.Medium ? 2 : 1); }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics; var sheet = ActiveWorksheet;
            g.Clear(BackColor);
            g.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y);
            int cols = WorksheetDisplayArea.Columns, rows = WorksheetDisplayArea.Rows;
            var xs = new int[cols + 1]; var ys = new int[rows + 1];
            for (int c = 0; c < cols; c++) xs[c + 1] = xs[c] + ColumnPixels(c);
            for (int r = 0; r < rows; r++) ys[r + 1] = ys[r] + RowPixels(r);
            if (sheet.ActiveView.ShowGridlines)
            {
                for (int c = 0; c <= cols; c++) g.DrawLine(Pens.Gainsboro, xs[c], 0, xs[c], ys[rows]);
                for (int r = 0; r <= rows; r++) g.DrawLine(Pens.Gainsboro, 0, ys[r], xs[cols], ys[r]);
            }
            foreach (var cell in sheet.CellMap.Values)
            {
                if (cell.RowIndex >= rows || cell.ColumnIndex >= cols) continue;
                var rect = CellRect(cell.RowIndex, cell.ColumnIndex, xs, ys);
                // A merged range shows the text of its top-left cell across its whole area.
                var merged = cell.GetMergedRanges();
                bool drawText = true;
                if (merged.Count > 0)
                {
                    var m = merged[0];
                    drawText = cell.RowIndex == m.TopRowIndex && cell.ColumnIndex == m.LeftColumnIndex;
                    if (drawText) rect = Rectangle.Union(rect, CellRect(Math.Min(m.BottomRowIndex, rows - 1), Math.Min(m.RightColumnIndex, cols - 1), xs, ys));
                }
                var text = Convert.ToString(cell.Value);
                if (drawText && !string.IsNullOrEmpty(text))
                {
                    var flags = TextFormatFlags.VerticalCenter | (cell.Alignment.WrapText ? TextFormatFlags.WordBreak : TextFormatFlags.SingleLine);
                    if (cell.Alignment.Horizontal == SpreadsheetHorizontalAlignment.Center) flags |= TextFormatFlags.HorizontalCenter;
                    else if (cell.Alignment.Horizontal == SpreadsheetHorizontalAlignment.Right) flags |= TextFormatFlags.Right;
                    using (var f = new Font("Arial", (float)cell.Font.Size, cell.Font.Bold ? FontStyle.Bold : FontStyle.Regular, GraphicsUnit.Point))
                        TextRenderer.DrawText(g, text, f, Rectangle.Inflate(rect, -2, 0), cell.Font.Color, flags);
                }
                // Inside a merged range only the borders along its edges are drawn.
                var own = CellRect(cell.RowIndex, cell.ColumnIndex, xs, ys);
                var edge = merged.Count > 0 ? merged[0] : null;
                bool top = edge == null || cell.RowIndex == edge.TopRowIndex, bottom = edge == null || cell.RowIndex == edge.BottomRowIndex;
                bool left = edge == null || cell.ColumnIndex == edge.LeftColumnIndex, right = edge == null || cell.ColumnIndex == edge.RightColumnIndex;
                if (top && cell.Top != BorderLineStyle.None) using (var p = BorderPen(cell.Top)) g.DrawLine(p, own.Left, own.Top, own.Right, own.Top);
                if (bottom && cell.Bottom != BorderLineStyle.None) using (var p = BorderPen(cell.Bottom)) g.DrawLine(p, own.Left, own.Bottom, own.Right, own.Bottom);
                if (left && cell.Left != BorderLineStyle.None) using (var p = BorderPen(cell.Left)) g.DrawLine(p, own.Left, own.Top, own.Left, own.Bottom);
                if (right && cell.Right != BorderLineStyle.None) using (var p = BorderPen(cell.Right)) g.DrawLine(p, own.Right, own.Top, own.Right, own.Bottom);
            }
        }
    }
}
