Partial Module CommonControls

    ''' <summary>Gives the cells from (Row1, Col1) to (Row2, Col2) the back colour Color.</summary>
    Friend Sub SetGridCellColor(ByVal Grid As Global.C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Color As Color, ByVal Row1 As Integer, ByVal Col1 As Integer, ByVal Row2 As Integer, ByVal Col2 As Integer)
        Grid.Cell(Global.C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, Row1, Col1, Row2, Col2) = Color
    End Sub

End Module
