// Stand-in for DevExpress.Spreadsheet and DevExpress.Office (DevExpress spreadsheet document
// model): a workbook of one worksheet whose cells keep their values, fonts, alignment, borders,
// merges and protection, with row heights, column widths and page setup, as CodeBase's NFPA report
// calls them. Written from its callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Text.RegularExpressions;

namespace DevExpress.Office
{
    public enum DocumentUnit { Document, Point }
}

namespace DevExpress.Spreadsheet
{
    public enum BorderLineStyle { None, Thin, Medium, Thick }
    public enum SpreadsheetHorizontalAlignment { General, Left, Center, Right }
    public enum PageOrientation { Portrait, Landscape }
    [Flags] public enum WorksheetProtectionPermissions { Default = 0, FormatColumns = 1 }

    public interface ISpreadsheetComponent
    {
        DevExpress.Office.DocumentUnit Unit { get; set; }
    }

    /// <summary>A workbook, as the spreadsheet control hands out its document.</summary>
    public interface IWorkbook
    {
    }

    public class Workbook : IWorkbook, ISpreadsheetComponent
    {
        public Workbook() { Worksheets = new List<Worksheet> { new Worksheet(this, 0) }; }
        public IList<Worksheet> Worksheets { get; }
        /// <summary>The unit of row heights: points, or documents (1/300 inch).</summary>
        public DevExpress.Office.DocumentUnit Unit { get; set; } = DevExpress.Office.DocumentUnit.Document;
    }

    public class SpreadsheetFont
    {
        public bool Bold { get; set; }
        public Color Color { get; set; } = Color.Black;
        public double Size { get; set; } = 11;
    }

    public class Alignment
    {
        public SpreadsheetHorizontalAlignment Horizontal { get; set; }
        public bool WrapText { get; set; }
    }

    public class Cell
    {
        readonly Worksheet sheet;
        internal Cell(Worksheet sheet, int row, int column) { this.sheet = sheet; RowIndex = row; ColumnIndex = column; }
        public int RowIndex { get; }
        public int ColumnIndex { get; }
        /// <summary>The cell's value; an empty cell reads "".</summary>
        public object Value { get; set; } = "";
        public SpreadsheetFont Font { get; } = new SpreadsheetFont();
        public Alignment Alignment { get; } = new Alignment();
        public bool Locked { get; set; }
        internal BorderLineStyle Top, Bottom, Left, Right;
        /// <summary>The width of this cell's column, in characters of the default font.</summary>
        public double ColumnWidthInCharacters
        {
            get { double w; return sheet.ColumnWidths.TryGetValue(ColumnIndex, out w) ? w : Worksheet.DefaultColumnWidth; }
            set { sheet.ColumnWidths[ColumnIndex] = value; }
        }
        public bool IsMerged { get { return GetMergedRanges().Count > 0; } }
        /// <summary>The merged ranges this cell belongs to.</summary>
        public IList<CellRange> GetMergedRanges() { return sheet.MergedRanges.FindAll(r => r.Contains(RowIndex, ColumnIndex)); }
    }

    /// <summary>A rectangle of cells; enumerating it goes row by row, left to right.</summary>
    public class CellRange : IEnumerable<Cell>
    {
        internal readonly Worksheet Sheet;
        internal CellRange(Worksheet sheet, int top, int left, int bottom, int right)
        {
            Sheet = sheet; TopRowIndex = Math.Min(top, bottom); BottomRowIndex = Math.Max(top, bottom);
            LeftColumnIndex = Math.Min(left, right); RightColumnIndex = Math.Max(left, right);
        }
        public int TopRowIndex { get; }
        public int BottomRowIndex { get; }
        public int LeftColumnIndex { get; }
        public int RightColumnIndex { get; }
        internal bool Contains(int row, int col) { return row >= TopRowIndex && row <= BottomRowIndex && col >= LeftColumnIndex && col <= RightColumnIndex; }
        public Formatting BeginUpdateFormatting() { return new Formatting(this); }
        public IEnumerator<Cell> GetEnumerator()
        {
            for (int r = TopRowIndex; r <= BottomRowIndex; r++)
                for (int c = LeftColumnIndex; c <= RightColumnIndex; c++)
                    yield return Sheet.Cells[r, c];
        }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    internal enum BorderIndex { Top, Bottom, Left, Right, InsideHorizontal, InsideVertical }

    /// <summary>One border of a range; setting its line style sets it on the cells it runs along.</summary>
    public class Border
    {
        readonly CellRange range; readonly BorderIndex index; BorderLineStyle style;
        internal Border(CellRange range, BorderIndex index) { this.range = range; this.index = index; }
        public BorderLineStyle LineStyle
        {
            get { return style; }
            set
            {
                style = value;
                foreach (var c in range)
                    switch (index)
                    {
                        case BorderIndex.Top: if (c.RowIndex == range.TopRowIndex) c.Top = value; break;
                        case BorderIndex.Bottom: if (c.RowIndex == range.BottomRowIndex) c.Bottom = value; break;
                        case BorderIndex.Left: if (c.ColumnIndex == range.LeftColumnIndex) c.Left = value; break;
                        case BorderIndex.Right: if (c.ColumnIndex == range.RightColumnIndex) c.Right = value; break;
                        case BorderIndex.InsideHorizontal: if (c.RowIndex < range.BottomRowIndex) c.Bottom = value; break;
                        case BorderIndex.InsideVertical: if (c.ColumnIndex < range.RightColumnIndex) c.Right = value; break;
                    }
            }
        }
    }

    public class Borders
    {
        internal Borders(CellRange r)
        {
            TopBorder = new Border(r, BorderIndex.Top); BottomBorder = new Border(r, BorderIndex.Bottom);
            LeftBorder = new Border(r, BorderIndex.Left); RightBorder = new Border(r, BorderIndex.Right);
            InsideHorizontalBorders = new Border(r, BorderIndex.InsideHorizontal); InsideVerticalBorders = new Border(r, BorderIndex.InsideVertical);
        }
        public Border TopBorder { get; }
        public Border BottomBorder { get; }
        public Border LeftBorder { get; }
        public Border RightBorder { get; }
        public Border InsideHorizontalBorders { get; }
        public Border InsideVerticalBorders { get; }
    }

    public class RangeProtection
    {
        readonly CellRange range;
        internal RangeProtection(CellRange range) { this.range = range; }
        public bool Locked { set { foreach (var c in range) c.Locked = value; } get { foreach (var c in range) if (!c.Locked) return false; return true; } }
    }

    /// <summary>The formatting of a range. Each setting applies to its cells at once; EndUpdate redraws the sheet.</summary>
    public class Formatting
    {
        readonly CellRange range;
        internal Formatting(CellRange range) { this.range = range; Borders = new Borders(range); Protection = new RangeProtection(range); }
        public Borders Borders { get; }
        public RangeProtection Protection { get; }
        public void EndUpdate() { range.Sheet.OnChanged(); }
    }

    public class CellCollection
    {
        readonly Worksheet sheet;
        internal CellCollection(Worksheet sheet) { this.sheet = sheet; }
        /// <summary>The cell at a zero-based row and column, made on first use.</summary>
        public Cell this[int row, int column]
        {
            get
            {
                Cell c; var key = Tuple.Create(row, column);
                if (!sheet.CellMap.TryGetValue(key, out c)) { c = new Cell(sheet, row, column); sheet.CellMap[key] = c; }
                return c;
            }
        }
    }

    /// <summary>Ranges by reference: "B3" or "A1:L20".</summary>
    public class RangeProvider
    {
        readonly Worksheet sheet;
        internal RangeProvider(Worksheet sheet) { this.sheet = sheet; }
        public CellRange this[string reference]
        {
            get
            {
                var parts = reference.Split(':');
                var a = Parse(parts[0]); var b = parts.Length > 1 ? Parse(parts[1]) : a;
                return new CellRange(sheet, a.Item1, a.Item2, b.Item1, b.Item2);
            }
        }
        /// <summary>"C12" as zero-based (row 11, column 2).</summary>
        static Tuple<int, int> Parse(string cell)
        {
            var m = Regex.Match(cell.Trim().ToUpperInvariant(), "^([A-Z]+)([0-9]+)$");
            if (!m.Success) throw new ArgumentException("Not a cell reference: " + cell);
            int col = 0;
            foreach (char ch in m.Groups[1].Value) col = col * 26 + (ch - 'A' + 1);
            return Tuple.Create(int.Parse(m.Groups[2].Value) - 1, col - 1);
        }
    }

    public class Row
    {
        readonly Worksheet sheet; readonly int index;
        internal Row(Worksheet sheet, int index) { this.sheet = sheet; this.index = index; }
        public double Height { get { double h; return sheet.RowHeights.TryGetValue(index, out h) ? h : sheet.DefaultRowHeight; } set { sheet.RowHeights[index] = value; } }
    }

    public class RowCollection
    {
        readonly Worksheet sheet;
        internal RowCollection(Worksheet sheet) { this.sheet = sheet; }
        public Row this[int index] { get { return new Row(sheet, index); } }
    }

    public class PrintOptions
    {
        public bool CenterHorizontally { get; set; }
        public bool CenterVertically { get; set; }
    }

    public class WorksheetView
    {
        public PageOrientation Orientation { get; set; }
        public bool ShowGridlines { get; set; } = true;
    }

    public class Worksheet
    {
        internal const double DefaultColumnWidth = 8.43;
        internal readonly Dictionary<Tuple<int, int>, Cell> CellMap = new Dictionary<Tuple<int, int>, Cell>();
        internal readonly Dictionary<int, double> ColumnWidths = new Dictionary<int, double>();
        internal readonly Dictionary<int, double> RowHeights = new Dictionary<int, double>();
        internal readonly List<CellRange> MergedRanges = new List<CellRange>();
        internal event EventHandler Changed;
        internal Worksheet(Workbook book, int index)
        {
            Workbook = book; Index = index;
            Cells = new CellCollection(this); Range = new RangeProvider(this); Rows = new RowCollection(this);
        }
        public Workbook Workbook { get; }
        public int Index { get; }
        public CellCollection Cells { get; }
        public RangeProvider Range { get; }
        public RowCollection Rows { get; }
        public double DefaultRowHeight { get; set; } = 15;
        /// <summary>The rows (zero-based) before which a new printed page starts.</summary>
        public List<int> HorizontalPageBreaks { get; } = new List<int>();
        public PrintOptions PrintOptions { get; } = new PrintOptions();
        public WorksheetView ActiveView { get; } = new WorksheetView();
        public bool IsProtected { get; private set; }
        public WorksheetProtectionPermissions ProtectionPermissions { get; private set; }
        public void MergeCells(CellRange range) { MergedRanges.Add(range); OnChanged(); }
        /// <summary>Locked cells can no longer be changed by the user; only the permitted changes stay open.</summary>
        public void Protect(string password, WorksheetProtectionPermissions permissions)
        {
            IsProtected = true; ProtectionPermissions = permissions; OnChanged();
        }
        internal void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }
    }
}
