' Prints a DataGridView as a multi-page report. OnBeginPrint resets the per-job state, and each
' OnPrintPage call draws a boxed page header, then the input summary and the results grid, each
' only when its PrintFormats entry is in use. Row 0 and column 0 of the grid hold headers, so data
' runs from index 1, and every printed block repeats the corner cell, its column headers and its
' row headers. PrintGrid splits the grid into blocks that FindMaxColumn and FindMaxRow size
' against the workspace rectangle. It stacks blocks down the page and keeps the next block in the
' ColumnStart, ColumnEnd, RowStart and RowEnd fields for the following page. All drawing moves the
' shared CurrentPoint cursor, so the helpers depend on the order OnPrintPage calls them.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Class DataGridViewPrintDoc
    Inherits PrintDocument

    ''' <summary>
    ''' CellTextPadding (2) insets text from a cell's border. CellWidthPadding (8) is added to every
    ''' column's width both when PrintCell draws and when FindMaxColumn measures, so the two stay in
    ''' step.
    ''' </summary>
    Private CellTextPadding As Integer
    Private CellWidthPadding As Integer
    ''' <summary>
    ''' ColumnStart and ColumnEnd form an inclusive range of data columns within 1 to Columns.Count
    ''' - 1. A ColumnEnd of 0 means no block has been chosen yet in this job.
    ''' </summary>
    Private ColumnStart As Integer
    Private ColumnEnd As Integer
    Private CurrentDate As Date
    ''' <summary>
    ''' The drawing cursor shared by every helper: each one draws at it and moves it right or down,
    ''' and FindMaxColumn and FindMaxRow measure from where it stands.
    ''' </summary>
    Private CurrentPoint As Point
    Private Grid As DataGridView
    ''' <summary>
    ''' RowStart and RowEnd form an inclusive range of data rows. RowStart greater than RowEnd marks
    ''' a row block that still has to be measured on the next page.
    ''' </summary>
    Private RowStart As Integer
    Private RowEnd As Integer
    Private Origin As Point
    Private PageFont As Font
    Private PageMargin As Integer
    ''' <summary>
    ''' These flags keep the input section and the Results title from printing again, since
    ''' OnPrintPage runs once per page.
    ''' </summary>
    Private PrintedInputData As Boolean
    Private PrintedResults As Boolean
    Private PrintPreview As Boolean
    ''' <summary>
    ''' The margin box in e.Graphics coordinates, recomputed on every page.
    ''' </summary>
    Private RealMarginBounds As Rectangle
    ''' <summary>
    ''' FindMaxRow and FindMaxColumn set these by reference when a block stops before the last row
    ''' or column. PrintGrid keeps looping while either is True.
    ''' </summary>
    Private TooTall As Boolean
    Private TooWide As Boolean
    ''' <summary>
    ''' RealMarginBounds inset by WorkspaceMargin on each side. Its Right and Bottom are the limits
    ''' that grid blocks are fitted within.
    ''' </summary>
    Private WorkspaceBounds As Rectangle
    Private WorkspaceMargin As Integer
    ''' <summary>
    ''' Counts the pages produced in the current job and also supplies the number printed in the
    ''' header. It starts again at 0 for each job.
    ''' </summary>
    Public ReadOnly Property PageCount As Integer
        Get
            Return mPageCount
        End Get
    End Property
    Private mPageCount As Integer
    ''' <summary>
    ''' Becomes True once a page ends with HasMorePages False.
    ''' </summary>
    Public ReadOnly Property DonePrinting As Boolean
        Get
            Return mDonePrinting
        End Get
    End Property
    Private mDonePrinting As Boolean

    ''' <summary>
    ''' Builds the page font from the shared print font settings. Adding the flags works because
    ''' Bold and Italic are distinct bits and each is added at most once.
    ''' </summary>
    Friend Sub New(ByVal DataGrid As DataGridView)
        Dim FontStyles As FontStyle = New FontStyle
        If PrintFontBold Then
            FontStyles += FontStyle.Bold
        End If
        If PrintFontItalic Then
            FontStyles += FontStyle.Italic
        End If
        PageFont = New Font(PrintFontName, PrintFontSize, FontStyles)
        Grid = DataGrid
    End Sub
    ''' <summary>
    ''' Runs once per print or preview job before the first page, so all per-job fields are reset
    ''' here. Starts of 1 with ends of 0 make PrintGrid's first pass begin at data row 1 and column
    ''' 1.
    ''' </summary>
    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(e)
        OriginAtMargins = False
        PageMargin = 50
        WorkspaceMargin = 15
        Me.DefaultPageSettings.Margins = New Printing.Margins(PageMargin, PageMargin, PageMargin, PageMargin)
        ' Preview and real printing place the graphics origin differently, and OnPrintPage adjusts
        ' the margin box by this flag.
        If e.PrintAction = Printing.PrintAction.PrintToPreview Then PrintPreview = True Else PrintPreview = False
        CurrentDate = Date.Now
        mPageCount = 0
        mDonePrinting = False
        ColumnStart = 1
        ColumnEnd = 0
        TooWide = False
        RowStart = 1
        RowEnd = 0
        TooTall = False
        PrintedInputData = False
        PrintedResults = False
    End Sub
    ''' <summary>
    ''' Runs for each page until HasMorePages is False. It rebuilds the page rectangles, puts the
    ''' cursor at the workspace corner and draws the header before any content.
    ''' </summary>
    Protected Overrides Sub OnPrintPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        MyBase.OnPrintPage(e)

        mPageCount += 1

        ' With OriginAtMargins False, a printer's graphics origin is its hard-margin corner, so
        ' HardMarginX and HardMarginY are subtracted. For example, MarginBounds.X 50 with
        ' HardMarginX 18 draws at X 32. Preview draws from the page corner.
        If PrintPreview = True Then
            RealMarginBounds = New Rectangle(e.MarginBounds.X, e.MarginBounds.Y, e.MarginBounds.Width, e.MarginBounds.Height)
        Else
            RealMarginBounds = New Rectangle(e.MarginBounds.X - e.PageSettings.HardMarginX, e.MarginBounds.Y - e.PageSettings.HardMarginY, e.MarginBounds.Width, e.MarginBounds.Height)
        End If
        ' For example, margin bounds at 50,50 sized 750 by 1000 give a workspace at 65,65 sized
        ' 720 by 970.
        WorkspaceBounds = New Rectangle(RealMarginBounds.X + WorkspaceMargin, RealMarginBounds.Y + WorkspaceMargin, RealMarginBounds.Width - (WorkspaceMargin * 2), RealMarginBounds.Height - (WorkspaceMargin * 2))
        Origin = WorkspaceBounds.Location
        CurrentPoint = Origin
        CellTextPadding = 2
        CellWidthPadding = 2 * 4

        e.Graphics.DrawRectangle(Pens.Black, RealMarginBounds)

        PrintPageHeader(e)

        ' PrintFormats(0) selects the input-data section and PrintFormats(1) the results grid.
        If MainForm.PrintFormats(0).Use Then
            If Not PrintedInputData Then
                PrintInputData(e)
                PrintedInputData = True
                ' With each section on a new page, the results begin on the next page.
                If MainForm.PrintSectionsOnNewPages AndAlso MainForm.PrintFormats(1).Use Then
                    e.HasMorePages = True
                    Exit Sub
                End If
            End If
        End If

        ' Stays False when the results are turned off, which ends the job after this page.
        Dim MorePages As Boolean = False

        If MainForm.PrintFormats(1).Use Then
            If Not PrintedResults Then
                PrintResults(e)
                PrintedResults = True
            End If
            ' Runs on every page that reaches the results, carrying on from the block state left
            ' by the previous page.
            MorePages = PrintGrid(e)
        End If

        e.HasMorePages = MorePages
        mDonePrinting = Not e.HasMorePages

    End Sub
    ''' <summary>
    ''' Draws the title at left, the page number centred and the date at right on one line. It then
    ''' boxes that band across the full margin width and leaves the cursor one line below the box.
    ''' </summary>
    Private Sub PrintPageHeader(ByVal e As PrintPageEventArgs)
        Dim Text As String
        Dim stf As StringFormat

        Text = AFTAppNameVer & " Results"
        e.Graphics.DrawString(Text, PageFont, Brushes.Black, CurrentPoint)

        Text = "(" & mPageCount.ToString & ")"
        stf = New StringFormat
        stf.Alignment = StringAlignment.Center
        ' CurrentPoint.X equals RealMarginBounds.X + WorkspaceMargin, so subtracting
        ' WorkspaceMargin centres the number on the margin box. X 50 with width 750 gives 425.
        e.Graphics.DrawString(Text, PageFont, Brushes.Black, New Point(CurrentPoint.X + RealMarginBounds.Width / 2 - WorkspaceMargin, CurrentPoint.Y), stf)
        Text = CurrentDate.ToString
        stf = New StringFormat
        stf.Alignment = StringAlignment.Far
        e.Graphics.DrawString(Text, PageFont, Brushes.Black, New Point(RealMarginBounds.X + RealMarginBounds.Width - WorkspaceMargin, CurrentPoint.Y), stf)

        Dim H As Single = e.Graphics.MeasureString(Text, PageFont).Height
        ' The band is 5/3 of a text line tall, for example 25 for a 15-high line, and the Integer
        ' Y takes the rounded sum.
        CurrentPoint.Y += H * (5 / 3)

        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(RealMarginBounds.X, RealMarginBounds.Y, RealMarginBounds.Width, CurrentPoint.Y - RealMarginBounds.Y))

        CurrentPoint.Y += H

    End Sub
    Private Sub PrintInputData(ByVal e As PrintPageEventArgs)
        ' Copies the page font with underline added. It is disposed right after the title is
        ' drawn.
        Dim Title As Font = New Font(PageFont.Name, PageFont.Size, PageFont.Style Or FontStyle.Underline)
        Dim Text As String
        Dim rectf As SizeF

        Text = "Input Data"
        e.Graphics.DrawString(Text, Title, Brushes.Black, CurrentPoint)
        CurrentPoint.Y += e.Graphics.MeasureString(Text, Title).Height

        Title.Dispose()

        Text = "Calculation performed on " & CurrentDate.ToLongDateString & " at " & CurrentDate.ToLongTimeString & "."
        Text += vbNewLine & "Application Version: " & AFTAppName & " " & AppVersion(3) & "." & AppVersion(4) & "." & AppVersion.Substring(5) & " " & VersionDate
        ' The input-file line is added only when a project path is set.
        If Not ProjectPathName Is Nothing Then
            Text += vbNewLine & "Input File: "
            Text += ProjectPathName
        End If
        e.Graphics.DrawString(Text, PageFont, Brushes.Black, CurrentPoint)
        CurrentPoint.Y += e.Graphics.MeasureString(Text, PageFont).Height

        ' Measuring a sample word gives one line height, which is used as a blank gap before the
        ' values.
        rectf = e.Graphics.MeasureString("string", PageFont)
        CurrentPoint.Y += rectf.Height

        PrintInputValues(e)

    End Sub
    ''' <summary>
    ''' Builds the fluid and input-property summary from MainForm's current settings as one
    ''' multi-line string and draws it with a single DrawString. It then moves the cursor below the
    ''' text plus one more line.
    ''' </summary>
    Private Sub PrintInputValues(ByVal e As Printing.PrintPageEventArgs)
        Dim InputMode As inputmodeEnum = MainForm.InputMode

        Dim Prop1Name As String = MainForm.Property1Name
        Dim Prop1Type As propertyEnum = MainForm.Property1Type

        Dim prop1Val1 As String = MainForm.Property1Value1.ToString
        Dim prop1Val2 As String = MainForm.Property1Value2.ToString

        Dim prop1Units As String = MainForm.Property1Units

        Dim Prop2Name As String = MainForm.Property2Name
        Dim Prop2Type As propertyEnum = MainForm.Property2Type

        Dim prop2Val1 As String = MainForm.Property2Value1.ToString
        Dim prop2Val2 As String = MainForm.Property2Value2.ToString
        Dim prop2Incr As String = MainForm.Property2Increment.ToString

        Dim prop2Units As String = MainForm.Property2Units
        Dim prop1ISSAT As Boolean = False
        ' For saturated liquid or vapour property types, only the name is printed, with no value.
        If Prop1Type = propertyEnum.propertySaturatedLiquid OrElse Prop1Type = propertyEnum.propertySaturatedVapor Then prop1ISSAT = True
        Dim prop2ISSAT As Boolean = False
        If Prop2Type = propertyEnum.propertySaturatedLiquid OrElse Prop2Type = propertyEnum.propertySaturatedVapor Then prop2ISSAT = True

        Dim Text As String = "Fluid = " & MainForm.TVW_ProjectFluids.Nodes(0).Text
        ' For a mixture, each child node under the first fluid node becomes an indented bullet
        ' line.
        If MainForm.FluidType = Fluid.FluidTypes.Mixture Then
            For i As Integer = 0 To MainForm.TVW_ProjectFluids.Nodes(0).Nodes.Count - 1
                Text &= vbNewLine & Space(8) & ControlChars.Tab & ChrW(&H2022) & " " & MainForm.TVW_ProjectFluids.Nodes(0).Nodes(i).Text
            Next
        End If
        Text &= ControlChars.NewLine & ControlChars.NewLine

        Select Case InputMode
            Case inputmodeEnum.inputmodeSingle
                Text &= Prop1Name
                If prop1ISSAT = False Then
                    Text = Text & " = " + prop1Val1 & " " & prop1Units
                End If
                Text &= vbNewLine & Prop2Name
                If prop2ISSAT = False Then
                    Text = Text & " = " + prop2Val1 & " " & prop2Units
                End If
            Case inputmodeEnum.inputmodeTwoPoints
                Text &= Prop1Name
                If prop1ISSAT = False Then
                    Text = Text & " 1st Point = " + prop1Val1 & " " & prop1Units
                    Text = Text & vbNewLine & Prop1Name & " 2nd Point = " + prop1Val2 & " " & prop1Units
                End If

                Text &= vbNewLine & Prop2Name
                If prop2ISSAT = False Then
                    Text = Text & " 1st Point = " + prop2Val1 & " " & prop2Units
                    Text = Text & vbNewLine & Prop2Name & " 2nd Point = " + prop2Val2 & " " & prop2Units
                End If
            ' In range mode, the second property's start, end and increment are printed without
            ' checking prop2ISSAT.
            Case inputmodeEnum.inputmode2ndRange
                Text &= Prop1Name
                If prop1ISSAT = False Then
                    Text = Text & " = " + prop1Val1 & " " & prop1Units
                End If
                Text = Text & vbNewLine & Prop2Name & " Start = " + prop2Val1 & " " & prop2Units
                Text = Text & vbNewLine & Prop2Name & " End = " + prop2Val2 & " " & prop2Units
                Text = Text & vbNewLine & Prop2Name & " Increment = " + prop2Incr & " " & prop2Units
        End Select

        e.Graphics.DrawString(Text, PageFont, Brushes.Black, CurrentPoint)
        CurrentPoint.Y += e.Graphics.MeasureString(Text, PageFont).Height

        CurrentPoint.Y += e.Graphics.MeasureString("string", PageFont).Height
    End Sub
    ''' <summary>
    ''' Draws the underlined Results title and a quarter-line gap. It runs once per job, on the
    ''' first page that reaches the results.
    ''' </summary>
    Private Sub PrintResults(ByVal e As PrintPageEventArgs)
        Dim Title As Font = New Font(PageFont.Name, PageFont.Size, PageFont.Style Or FontStyle.Underline)
        Dim Text As String
        Text = "Results"
        e.Graphics.DrawString(Text, Title, Brushes.Black, CurrentPoint)
        CurrentPoint.Y += e.Graphics.MeasureString(Text, Title).Height

        Title.Dispose()

        CurrentPoint.Y += e.Graphics.MeasureString("string", PageFont).Height / 4
        PrintedResults = True

    End Sub
    ''' <summary>
    ''' Prints as many grid blocks as fit on the page and returns True when another page is needed.
    ''' Column blocks go across first. Once the columns are used up but rows remain, the next rows
    ''' start again from column 1. When it returns True, the fields already describe the next block.
    ''' </summary>
    Private Function PrintGrid(ByVal e As PrintPageEventArgs) As Boolean
        Dim FirstTime As Boolean = True
        ' The grid's first page starts from the reset state, with both ends at 0, so it advances to
        ' row 1 and column 1. Later pages first print the block the previous page left pending.
        If ColumnEnd = 0 Then FirstTime = False
        Do
            'print column headers
            If Not FirstTime Then
                ' The next column block for the same rows goes below the block just printed.
                ' FindMaxRow is called without TooTall here, so that field keeps its value.
                If TooWide Then
                    ColumnStart = ColumnEnd + 1
                    If ColumnStart > Grid.Columns.Count - 1 Then
                        ColumnStart = 1
                    End If
                    ColumnEnd = FindMaxColumn(e, ColumnStart, TooWide)
                    Dim maxRow As Integer = FindMaxRow(e, RowStart)
                    ' RowStart > maxRow means not even one row fits, and maxRow < RowEnd means
                    ' fewer rows fit than the block needs. Either way, the new column block prints
                    ' at the top of the next page.
                    If RowStart > maxRow OrElse maxRow < RowEnd Then Return True
                ElseIf TooTall Then
                    ColumnStart = ColumnEnd + 1
                    If ColumnStart > Grid.Columns.Count - 1 Then
                        ColumnStart = 1
                    End If
                    ColumnEnd = FindMaxColumn(e, ColumnStart, TooWide)

                    RowStart = RowEnd + 1
                    If RowStart > Grid.Rows.Count - 1 Then
                        RowStart = 1
                    End If
                    Dim mr As Integer = FindMaxRow(e, RowStart, TooTall)
                    ' When no row fits, RowEnd is left behind RowStart, and on the next page that
                    ' pending state makes the block be measured again.
                    If RowStart > mr Then Return True
                    RowEnd = mr
                Else
                    ColumnStart = ColumnEnd + 1
                    If ColumnStart > Grid.Columns.Count - 1 Then
                        ColumnStart = 1
                    End If
                    ColumnEnd = FindMaxColumn(e, ColumnStart, TooWide)

                    RowStart = RowEnd + 1
                    If RowStart > Grid.Rows.Count - 1 Then
                        RowStart = 1
                    End If
                    RowEnd = FindMaxRow(e, RowStart, TooTall)
                End If

            Else
                ' Re-measures a row block that did not fit on the previous page. Otherwise the
                ' saved block prints as it is.
                If RowStart > RowEnd Then
                    RowEnd = FindMaxRow(e, RowStart, TooTall)
                End If
            End If
            FirstTime = False


            PrintGridHeaders(e, ColumnStart, ColumnEnd, RowStart, RowEnd)
            PrintGridValues(e, ColumnStart, ColumnEnd, RowStart, RowEnd)

        Loop While TooWide OrElse TooTall

        ' Both flags False means the block ending at the last row and column has been printed.
        Return False
    End Function
    ''' <summary>
    ''' Draws the corner cell and column headers across, then the row headers down, and leaves the
    ''' cursor at the top-left of the data area. It returns True in every case.
    ''' </summary>
    Private Function PrintGridHeaders(ByVal e As PrintPageEventArgs, ByVal ColumnStart As Integer, ByVal ColumnEnd As Integer, ByVal RowStart As Integer, ByVal RowEnd As Integer) As Boolean
        Dim tY As Integer = CurrentPoint.Y
        ' The corner cell sets the width of the row-header column and the height of the
        ' column-header row used to place the data.
        Dim sizelastcell As Size = Grid(0, 0).Size

        PrintGridColumnHeaders(e, ColumnStart, ColumnEnd)

        CurrentPoint.X = Origin.X
        CurrentPoint.Y += Grid(0, 0).Size.Height
        PrintGridRowHeaders(e, RowStart, RowEnd)

        CurrentPoint.X = Origin.X + sizelastcell.Width + CellWidthPadding
        CurrentPoint.Y = tY + sizelastcell.Height

        Return True
    End Function
    Private Sub PrintGridColumnHeaders(ByVal e As PrintPageEventArgs, ByVal StartIndex As Integer, ByVal EndIndex As Integer)
        ' Prints nothing for an empty or out-of-range block, such as when FindMaxColumn returned 0.
        If StartIndex < 1 Then Exit Sub
        If StartIndex > EndIndex Then Exit Sub
        If EndIndex >= Grid.Columns.Count Then Exit Sub

        ' The corner cell is drawn first so that data columns line up with the values below them.
        Dim Cell As DataGridViewCell = Grid(0, 0)
        PrintCell(e, Cell, CurrentPoint)
        CurrentPoint.X += Cell.Size.Width + CellWidthPadding
        For i As Integer = StartIndex To EndIndex
            Cell = Grid(i, 0)
            PrintCell(e, Cell, CurrentPoint)
            CurrentPoint.X += Cell.Size.Width + CellWidthPadding
        Next
    End Sub
    ''' <summary>
    ''' Draws column 0 of each row in the block straight down from the cursor, with the same
    ''' empty-block guards as the column headers.
    ''' </summary>
    Private Sub PrintGridRowHeaders(ByVal e As PrintPageEventArgs, ByVal StartIndex As Integer, ByVal EndIndex As Integer)
        If StartIndex < 1 Then Exit Sub
        If StartIndex > EndIndex Then Exit Sub
        If EndIndex >= Grid.Rows.Count Then Exit Sub

        For i As Integer = StartIndex To EndIndex
            Dim Cell As DataGridViewCell = Grid(0, i)
            PrintCell(e, Cell, CurrentPoint)
            CurrentPoint.Y += Cell.Size.Height
        Next

    End Sub
    ''' <summary>
    ''' Draws the block row by row, left to right, from where PrintGridHeaders left the cursor,
    ''' taking each row's height from its last cell. Afterwards the cursor returns to the left edge
    ''' one header height lower, which leaves a gap before the next stacked block.
    ''' </summary>
    Private Sub PrintGridValues(ByVal e As PrintPageEventArgs, ByVal ColStartIndex As Integer, ByVal ColEndIndex As Integer, ByVal RowStartIndex As Integer, ByVal RowEndIndex As Integer)
        ' An empty or out-of-range block leaves the cursor where it is.
        If ColStartIndex < 1 OrElse ColStartIndex > ColEndIndex OrElse ColEndIndex >= Grid.Columns.Count Then Exit Sub
        If RowStartIndex < 1 OrElse RowStartIndex > RowEndIndex OrElse RowEndIndex >= Grid.Rows.Count Then Exit Sub

        Dim tX As Integer = CurrentPoint.X
        Dim sizelastcell As Size = Grid(0, 0).Size
        For i As Integer = RowStartIndex To RowEndIndex
            Dim tCell As DataGridViewCell = Nothing
            For j As Integer = ColStartIndex To ColEndIndex
                tCell = Grid(j, i)
                PrintCell(e, tCell, CurrentPoint)
                CurrentPoint.X += tCell.Size.Width + CellWidthPadding
            Next
            CurrentPoint.X = tX
            CurrentPoint.Y += tCell.Size.Height
        Next

        CurrentPoint.X = Origin.X
        CurrentPoint.Y += sizelastcell.Height
    End Sub
    ''' <summary>
    ''' Fills and borders a box CellWidthPadding wider than the cell, then draws the value
    ''' vertically centred in the cell's inherited font and colours.
    ''' </summary>
    Private Sub PrintCell(ByVal e As Printing.PrintPageEventArgs, ByVal Cell As DataGridViewCell, ByVal Location As Point)

        Dim FillBrush As SolidBrush = New SolidBrush(Cell.InheritedStyle.BackColor)
        Dim DrawRect As Rectangle = New Rectangle(Location.X, Location.Y, Cell.Size.Width + CellWidthPadding, Cell.Size.Height)
        e.Graphics.FillRectangle(FillBrush, DrawRect)
        e.Graphics.DrawRectangle(Pens.Black, DrawRect)
        FillBrush.Dispose()

        ' A Nothing or empty value leaves just the filled box.
        If Cell.Value IsNot Nothing AndAlso Cell.Value.ToString.Length > 0 Then
            Dim Font As Font = Cell.InheritedStyle.Font
            Dim Value As String = Cell.Value.ToString
            Dim ForeBrush As SolidBrush = New SolidBrush(Cell.InheritedStyle.ForeColor)
            Dim TextLocation As Point = New Point(Location.X, CInt(Location.Y + Cell.Size.Height / 2))
            Dim stf As StringFormat = New StringFormat
            stf.LineAlignment = StringAlignment.Center
            ' Only MiddleRight and MiddleCenter are placed specially, and every other alignment is
            ' drawn left-aligned. For a 100-wide cell the box is 108 wide: right-aligned text ends
            ' at X + 106, centred text centres on X + 55, and left text starts at X + 2.
            If Cell.InheritedStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                stf.Alignment = StringAlignment.Far
                TextLocation.X = TextLocation.X + (DrawRect.Width - CellTextPadding)
            ElseIf Cell.InheritedStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                stf.Alignment = StringAlignment.Center
                TextLocation.X = CInt(TextLocation.X + (CellTextPadding / 2 + (DrawRect.Width / 2)))
            Else
                stf.Alignment = StringAlignment.Near
                TextLocation.X = TextLocation.X + CellTextPadding
            End If
            e.Graphics.DrawString(Value, Font, ForeBrush, TextLocation, stf)
            ForeBrush.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Returns the last data column that fits, and at least StartIndex even when that column alone
    ''' is too wide. TooWide reports
    ''' whether columns remain. For example, if columns 1 to 3 fit and 4 does not, it returns 3 with
    ''' TooWide True.
    ''' </summary>
    Private Function FindMaxColumn(ByVal e As PrintPageEventArgs, ByVal StartIndex As Integer, Optional ByRef TooWide As Boolean = False) As Integer
        ' A start outside the data columns returns 0, which the print helpers treat as an empty
        ' block.
        If StartIndex < 1 OrElse StartIndex > Grid.Columns.Count - 1 Then Return 0

        Dim MaxColumn As Integer = StartIndex - 1
        Dim MaxWidth As Integer = WorkspaceBounds.Right
        ' Starts from the cursor plus the repeated row-header column. From X 65 with a 100-wide
        ' header the total starts at 173, and each 100-wide column adds 108. With Right at 785,
        ' five columns reach 713 and the sixth would reach 821, so StartIndex + 4 is returned.
        Dim TotalWidth As Integer = CurrentPoint.X + Grid(0, 0).Size.Width + CellWidthPadding
        For i As Integer = StartIndex To Grid.Columns.Count - 1
            TotalWidth += Grid(i, 0).Size.Width + CellWidthPadding
            If TotalWidth > MaxWidth AndAlso i > StartIndex Then
                TooWide = True
                Return MaxColumn
            Else
                MaxColumn = MaxColumn + 1
            End If
        Next
        TooWide = False
        Return MaxColumn
    End Function
    ''' <summary>
    ''' Unlike FindMaxColumn, the first row is not forced. If it alone passes
    ''' WorkspaceBounds.Bottom, the result is StartIndex - 1, which PrintGrid reads as no room on
    ''' this page.
    ''' </summary>
    Private Function FindMaxRow(ByVal e As PrintPageEventArgs, ByVal StartIndex As Integer, Optional ByRef TooTall As Boolean = False) As Integer
        If StartIndex < 1 OrElse StartIndex > Grid.Rows.Count - 1 Then Return 0

        Dim MaxRow As Integer = StartIndex - 1
        Dim MaxHeight As Integer = WorkspaceBounds.Bottom
        ' Includes the column-header row that each block repeats. From Y 900 with 22-high rows and
        ' Bottom 1000, the total starts at 922 and rows reach 944, 966 and 988, then 1010. That
        ' returns StartIndex + 2 with TooTall True.
        Dim TotalHeight As Integer = CurrentPoint.Y + Grid(0, 0).Size.Height
        For i As Integer = StartIndex To Grid.Rows.Count - 1
            TotalHeight += Grid(0, i).Size.Height
            If TotalHeight > MaxHeight Then
                TooTall = True
                Return MaxRow
            Else
                MaxRow = MaxRow + 1
            End If
        Next
        TooTall = False
        Return MaxRow
    End Function

End Class
