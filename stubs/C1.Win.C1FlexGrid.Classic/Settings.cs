// Stand-in for the ComponentOne C1.Win.C1FlexGrid.Classic library (not served by any registry):
// the setting enums that the code names, written from its callers.
namespace C1.Win.C1FlexGrid.Classic
{
    /// <summary>Which property of a cell C1FlexGridClassic.Cell reads or writes.</summary>
    public enum CellPropertySettings { flexcpText, flexcpAlignment, flexcpBackColor, flexcpChecked, flexcpData, flexcpPictureAlignment }
    /// <summary>Where a cell's text goes. A cell or column with none set shows numbers right and other text left.</summary>
    public enum AlignmentSettings { flexAlignLeftCenter = 1, flexAlignCenterCenter, flexAlignCenterBottom, flexAlignRightCenter, flexAlignRightBottom }
    /// <summary>A cell's check box; a cell with neither value has none.</summary>
    public enum CellCheckedSettings { flexChecked = 1, flexUnchecked }
    /// <summary>Where a cell's check box goes; by default it is at the left.</summary>
    public enum PictureAlignmentSettings { flexPicAlignCenterCenter = 1 }
    /// <summary>flexEDNone: the user can't edit; flexEDKbdMouse: a key or a mouse double click starts an edit.</summary>
    public enum EditableSettings { flexEDNone, flexEDKbdMouse }
    public enum AllowUserResizeSettings { flexResizeNone }
    public enum ClearWhatSettings { flexClearText }
    /// <summary>flexClearScrollable: the cells outside the fixed rows and columns.</summary>
    public enum ClearWhereSettings { flexClearScrollable }
    public enum ExplorerBarSettings { flexExSortShow }
}
