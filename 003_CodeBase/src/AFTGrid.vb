Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' The program's own grid: the Classic grid set up the one way every form shows its tables.
''' </summary>
''' <remarks></remarks>
Friend Class AFTGrid
    Inherits C1FlexGridClassic

    ''' <summary>
    ''' Gives the grid the common look: one fixed header row and row-number column, editing by key
    ''' and mouse, and no highlight. The last column is stretched to the edge only when
    ''' ExtendLastColumn is set; otherwise the caller sizes the columns. FormName names the form
    ''' that shows the grid and is kept in Tag. Callers that want a read-only grid set Editable to
    ''' flexEDNone afterwards.
    ''' </summary>
    Friend Sub InitAFTGrid(ByVal FormName As String, ByVal ExtendLastColumn As Boolean)
        Tag = FormName
        FixedRows = 1
        FixedCols = 1
        Editable = EditableSettings.flexEDKbdMouse
        ExtendLastCol = ExtendLastColumn
        GridColorFixed = SystemColors.ControlDark
        HighLight = HighLightEnum.Never
    End Sub
    ''' <summary>
    ''' Empties the data kept with each cell over the current Rows and Cols, so data from an earlier
    ''' fill does not stay with the new rows. Call it after Rows and Cols are set.
    ''' </summary>
    Friend Sub InitCellDataStructForGrid()
        If Rows > 0 And Cols > 0 Then
            Cell(CellPropertySettings.flexcpData, 0, 0, Rows - 1, Cols - 1) = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Widens one column to its widest text over all rows, plus ExtraSpace pixels.
    ''' </summary>
    Friend Sub AutoSizeCol(ByVal ColIndex As Integer, ByVal ExtraSpace As Integer)
        AutoSizeCols(0, ColIndex, Rows - 1, ColIndex, ExtraSpace, AutoSizeFlags.None)
    End Sub
End Class
