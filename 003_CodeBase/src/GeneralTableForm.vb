Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Edits a table of one X column against one Y column, e.g. the ambient pressure by elevation
''' or the variable gravity of the system properties. Row 0 holds the column titles, row 1 their
''' units (editable), the rows below the values. Show... fills the grid from a data set and sets
''' the titles; after OK the caller writes the grid back with XferGridRawData.
''' </summary>
Friend Class GeneralTableForm

    Private Const RowUnits As Integer = 1
    Private Const FirstDataRow As Integer = 2
    Private Const NumDataRows As Integer = 50

    Friend Sub ShowPAmbientTable(ByVal DataSet As CRawDataSet)
        ShowTable("Ambient Pressure Table", "Elevation", "Ambient Pressure", "feet", "psia", DataSet)
    End Sub

    Friend Sub ShowVariableG(ByVal DataSet As CRawDataSet)
        ShowTable("Variable Gravitational Acceleration", "Elevation", "Gravitational Acceleration", "feet", "g", DataSet)
    End Sub

    Private Sub ShowTable(ByVal Title As String, ByVal XTitle As String, ByVal YTitle As String, ByVal XUnits As String, ByVal YUnits As String, ByVal DataSet As CRawDataSet)
        Text = Title
        With GRD_Data
            .Cols = 2
            .Rows = FirstDataRow + NumDataRows
            .FixedRows = 1
            .FixedCols = 0
            .set_TextMatrix(0, 0, XTitle)
            .set_TextMatrix(0, 1, YTitle)
            .set_TextMatrix(RowUnits, 0, XUnits)
            .set_TextMatrix(RowUnits, 1, YUnits)
            If DataSet Is Nothing Then Exit Sub
            ' A set that has no units yet keeps the titles' default units.
            If DataSet.XUnits <> "None" Then .set_TextMatrix(RowUnits, 0, DataSet.XUnits)
            If DataSet.NumYGroups >= 1 AndAlso DataSet.YUnits(1) <> "None" Then .set_TextMatrix(RowUnits, 1, DataSet.YUnits(1))
            If DataSet.NumDataPoints > NumDataRows Then .Rows = FirstDataRow + DataSet.NumDataPoints
            For Row As Integer = 1 To DataSet.NumDataPoints
                .set_TextMatrix(FirstDataRow + Row - 1, 0, ToGridText(DataSet.XValue(Row)))
                .set_TextMatrix(FirstDataRow + Row - 1, 1, ToGridText(DataSet.YValue(Row, 1)))
            Next
        End With
    End Sub

    Private Shared Function ToGridText(ByVal Value As Single) As String
        Return Value.ToString(Globalization.CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' Replaces the data set's units and values with the grid's: X from column 0 and Y groups
    ''' FirstGroup to LastGroup from the columns after it (-1 for all that the grid holds). Rows whose
    ''' X or Y is not a number are left out.
    ''' </summary>
    Friend Sub XferGridRawData(ByVal DataSet As CRawDataSet, ByVal FirstGroup As Integer, ByVal LastGroup As Integer)
        If LastGroup < 0 Then LastGroup = GRD_Data.Cols - 1
        With GRD_Data
            DataSet.ClearAllXYData()
            DataSet.ResetNumYGroups(LastGroup)
            DataSet.XUnits = .get_TextMatrix(RowUnits, 0)
            For Group As Integer = FirstGroup To LastGroup
                DataSet.YUnits(Group) = .get_TextMatrix(RowUnits, Group)
            Next
            For Row As Integer = FirstDataRow To .Rows - 1
                Dim X As Single
                If Not Single.TryParse(.get_TextMatrix(Row, 0), X) Then Continue For
                Dim AddedRow As Integer = 0
                For Group As Integer = FirstGroup To LastGroup
                    Dim Y As Single
                    If Not Single.TryParse(.get_TextMatrix(Row, Group), Y) Then Continue For
                    AddedRow = DataSet.AddXYData(X, Y, Group, If(AddedRow > 0, AddedRow, 0), False)
                Next
            Next
        End With
    End Sub

End Class
