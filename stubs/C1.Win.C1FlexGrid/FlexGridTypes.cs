// Stand-in for the ComponentOne C1.Win.C1FlexGrid library (not served by any registry): the enums
// and event arguments that the code names, written from its callers. The grid itself is in the
// C1.Win.C1FlexGrid.Classic stand-in.
using System;
using System.Windows.Forms;

namespace C1.Win.C1FlexGrid
{
    public enum TextAlignEnum { CenterTop, CenterBottom, LeftBottom, RightBottom }
    /// <summary>Never: the selected cells are not drawn highlighted.</summary>
    public enum HighLightEnum { Never = 1 }
    /// <summary>Always: combo and ellipsis buttons are drawn in every cell that has a list.</summary>
    public enum ShowButtonsEnum { WhenEditing, Always }
    public enum ShowSortPositionEnum { None }
    public enum AllowSortingEnum { None }
    /// <summary>Content: the text and data of the cells.</summary>
    public enum ClearFlags { Content }
    public enum AutoSizeFlags { None }

    /// <summary>The cell an edit or button event is about; Cancel stops what the event announces.</summary>
    public class RowColEventArgs : EventArgs
    {
        public RowColEventArgs(int row, int col) { Row = row; Col = col; }
        public int Row { get; }
        public int Col { get; }
        public bool Cancel { get; set; }
    }

    /// <summary>Raised before an edited text is stored; Cancel keeps the old text and the editor open.</summary>
    public class ValidateEditEventArgs : RowColEventArgs
    {
        public ValidateEditEventArgs(int row, int col) : base(row, col) { }
    }

    /// <summary>Raised before the grid handles a mouse press; Cancel stops the grid handling it.</summary>
    public class BeforeMouseDownEventArgs : EventArgs
    {
        public BeforeMouseDownEventArgs(MouseButtons button, int x, int y) { Button = button; X = x; Y = y; }
        public MouseButtons Button { get; }
        public int X { get; }
        public int Y { get; }
        public bool Cancel { get; set; }
    }

    public delegate void RowColEventHandler(object sender, RowColEventArgs e);
    public delegate void ValidateEditEventHandler(object sender, ValidateEditEventArgs e);
    public delegate void BeforeMouseDownEventHandler(object sender, BeforeMouseDownEventArgs e);
}
