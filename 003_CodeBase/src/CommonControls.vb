' The check box grid of the global junction edit: one row a junction property, its check box in
' column 1, its name in column 3, its value in column 4 and its property ID in the row data.
Partial Module CommonControls

    Private Const GRID_CHECK_COL As Integer = 1
    Private Const GRID_NAME_COL As Integer = 3
    Private Const GRID_VALUE_COL As Integer = 4

    ''' <summary>Adds a section title row; returns whether it is checked.</summary>
    Friend Function AddCheckBoxGridHeaderSection(ByVal Grid As Global.C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Title As String, ByVal Indent As Integer, ByVal ItemID As Integer, ByVal Checked As Boolean) As Boolean
        Dim Row As Integer = AddGridRow(Grid, Title, "", ItemID, Checked)
        Return Checked
    End Function

    ''' <summary>Adds a property row with its value and units; returns whether it is checked.</summary>
    Friend Function AddCheckBoxGridRow(ByVal Grid As Global.C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Label As String, ByVal ValueText As String, ByVal Indent As Integer, ByVal ItemID As Integer, ByVal Units As String, ByVal Checked As Boolean, ByVal ToolTip As String) As Boolean
        AddGridRow(Grid, Label, (ValueText & " " & Units).Trim, ItemID, Checked)
        Return Checked
    End Function

    Private Function AddGridRow(ByVal Grid As Global.C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Label As String, ByVal ValueText As String, ByVal ItemID As Integer, ByVal Checked As Boolean) As Integer
        If Grid.Cols <= GRID_VALUE_COL Then Grid.Cols = GRID_VALUE_COL + 1
        Grid.Rows += 1
        Dim Row As Integer = Grid.Rows - 1
        Grid.Cell(Global.C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Row, GRID_CHECK_COL) = If(Checked, Global.C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, Global.C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked)
        Grid.set_TextMatrix(Row, GRID_NAME_COL, Label)
        Grid.set_TextMatrix(Row, GRID_VALUE_COL, ValueText)
        Grid.set_RowData(Row, ItemID)
        Return Row
    End Function

    ''' <summary>Aligns column Col's cells (Align) and its fixed header rows (FixedAlign).</summary>
    Friend Sub SetGridColAlignment(ByVal Grid As Global.C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Align As Global.C1.Win.C1FlexGrid.TextAlignEnum, ByVal Col As Integer, ByVal FixedRows As Integer, ByVal FixedAlign As Global.C1.Win.C1FlexGrid.TextAlignEnum)
        Grid.set_ColAlignment(Col, ToAlignment(Align))
        Grid.set_FixedAlignment(Col, ToAlignment(FixedAlign))
    End Sub

    Private Function ToAlignment(ByVal Align As Global.C1.Win.C1FlexGrid.TextAlignEnum) As Global.C1.Win.C1FlexGrid.Classic.AlignmentSettings
        Select Case Align
            Case Global.C1.Win.C1FlexGrid.TextAlignEnum.RightBottom
                Return Global.C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom
            Case Global.C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom
                Return Global.C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            Case Global.C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom
                Return Global.C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            Case Else
                Return Global.C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
        End Select
    End Function

End Module
