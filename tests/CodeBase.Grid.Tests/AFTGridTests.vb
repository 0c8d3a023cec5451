Imports C1.Win.C1FlexGrid.Classic

Public Class AFTGridTests

    ' The program's grid with the user's keys and clicks: a key typed into the current cell, and
    ' a left click in the middle of a cell.
    Private Class UserGrid
        Inherits CodeBase.AFTGrid
        Sub Press(key As Char)
            OnKeyPress(New KeyPressEventArgs(key))
        End Sub
        Sub DoubleClickCurrentCell()
            OnDoubleClick(EventArgs.Empty)
        End Sub
        Sub ClickCell(row As Integer, col As Integer)
            Dim x = ColWidth(col) \ 2, y = RowHeight(row) \ 2
            For c As Integer = 0 To col - 1 : x += ColWidth(c) : Next
            For r As Integer = 0 To row - 1 : y += RowHeight(r) : Next
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        End Sub
    End Class

    ' Shows the grid on a form as the heat exchanger link grid is set up: InitAFTGrid, then a
    ' header row, a row-number column and two data columns.
    Private Shared Function ShowGrid(form As Form) As UserGrid
        Dim grid As New UserGrid With {.Size = New Drawing.Size(300, 120)}
        form.Controls.Add(grid)
        form.Show()
        grid.InitAFTGrid(form.Name, False)
        grid.Rows = 3
        grid.Cols = 3
        Application.DoEvents()
        Return grid
    End Function

    <Fact>
    Public Sub ValidateEditRefusesAnEditAndKeepsTheOldText()
        Using form As New Form
            Dim grid = ShowGrid(form)
            grid.TextMatrix(1, 1) = "5"
            Dim validated, edited As Integer
            AddHandler grid.ValidateEdit, Sub(s, e)
                                             validated += 1
                                             e.Cancel = Not IsNumeric(grid.EditText)
                                         End Sub
            AddHandler grid.AfterEdit, Sub(s, e) edited += 1
            grid.Select(1, 1)
            grid.Press("x"c)
            grid.ClickCell(2, 2)
            Assert.Equal(1, validated)
            Assert.Equal("5", grid.TextMatrix(1, 1))
            Assert.Equal(0, edited)
            Assert.Equal(1, grid.Row)

            grid.Editor.Text = "7"
            grid.ClickCell(2, 2)
            Assert.Equal("7", grid.TextMatrix(1, 1))
            Assert.Equal(1, edited)
            Assert.Equal(2, grid.Row)
        End Using
    End Sub

    <Fact>
    Public Sub AClickTogglesACheckBoxAndBeforeEditCanKeepACellFromEditing()
        Using form As New Form
            Dim grid = ShowGrid(form)
            grid.Cell(CellPropertySettings.flexcpChecked, 1, 1) = CellCheckedSettings.flexUnchecked
            AddHandler grid.BeforeEdit, Sub(s, e) e.Cancel = (e.Col = 2)
            grid.ClickCell(1, 1)
            Assert.Equal(CellCheckedSettings.flexChecked, grid.Cell(CellPropertySettings.flexcpChecked, 1, 1))
            grid.ClickCell(1, 2)
            grid.Press("x"c)
            Assert.Null(grid.Editor)
            Assert.Equal("", grid.TextMatrix(1, 2))
        End Using
    End Sub

    <Fact>
    Public Sub ARefillDropsTheEarlierCellDataAndAutoSizeColAddsItsSpace()
        Using form As New Form
            Dim grid = ShowGrid(form)
            grid.Cell(CellPropertySettings.flexcpData, 1, 1) = 99
            grid.InitCellDataStructForGrid()
            Assert.Null(grid.Cell(CellPropertySettings.flexcpData, 1, 1))

            grid.TextMatrix(2, 2) = "A heat exchanger with a long name"
            grid.AutoSizeCol(2, 0)
            Dim fitted = grid.ColWidth(2)
            grid.AutoSizeCol(2, 20)
            Assert.Equal(fitted + 20, grid.ColWidth(2))
            Assert.True(fitted > 100)
        End Using
    End Sub

    <Fact>
    Public Sub PickingFromACellsListRaisesComboCloseUpWithThePickedText()
        Using form As New Form
            Dim grid = ShowGrid(form)
            grid.TextMatrix(2, 1) = "Laminar"
            grid.set_ColComboList(1, "Laminar|Turbulent")
            Dim picked As String = Nothing
            AddHandler grid.ComboCloseUp, Sub(s, e) picked = grid.EditText & " over " & grid.TextMatrix(e.Row, e.Col)
            grid.Select(2, 1)
            grid.DoubleClickCurrentCell()
            Dim list = CType(grid.Editor, ComboBox)
            list.SelectedIndex = 1
            list.DroppedDown = False
            Application.DoEvents()
            Assert.Equal("Turbulent over Laminar", picked)
            Assert.Equal("Turbulent", grid.TextMatrix(2, 1))
            Assert.Null(grid.Editor)
        End Using
    End Sub
End Class
