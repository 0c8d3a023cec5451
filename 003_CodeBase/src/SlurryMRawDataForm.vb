' Lets the user enter, paste or import pairs of velocity and a head term for a slurry, choose
' which rows take part, and fit a straight line to the chosen rows on log-log axes to get the
' value SolidM shown in the chart title. A caller sets IsWaterSlurry and then calls
' ShowSlurryForm. ShowSlurryForm copies stored data into a fresh RawDataObj, builds the grid and
' runs the fit once. Any grid edit, paste, import or change of the Use checks clears the chart
' through ClearGraph, so a fit stays on screen only until the data behind it changes. OK writes
' the grid back into RawDataObj and stores each row's Use state as the sign of its head value;
' ShowSlurryForm reads that sign back into the checks.
Imports System.Text
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class SlurryMRawDataForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Grid columns: 0 holds row numbers, 1 the Use check box, 2 velocity and 3 the head term.
    ''' Every cell read and write goes through these names, so reordering them moves all of them.
    ''' </summary>
    Private Enum SlurryMColumns
        colFixed = 0
        colApplied = 1
        colVelocity = 2
        colHeadTerm = 3
    End Enum
    ''' <summary>
    ''' Row 0 holds the column headers and row 1 the units. Data start at row 2, which is why the
    ''' loops run from 2, or rowParameterUnits + 1, to Rows - 1.
    ''' </summary>
    Private Enum SlurryMRows
        rowFixed = 0
        rowParameterUnits = 1
    End Enum
    ''' <summary>
    ''' Set to False on load and to True by BTN_CustomGraph; nothing else in this class reads it.
    ''' </summary>
    Private GraphHasBeenCustomizedHere As Boolean
    ' === Public Module Variables ===
    ' Private Variables
    Friend RawDataObj As CRawDataSet
    ' for importing data
    Friend SolidM As Single
    ''' <summary>
    ''' Chooses the header and axis-title text for the head column. ShowSlurryForm and the fit both
    ''' read it, so the caller sets it before ShowSlurryForm.
    ''' </summary>
    Friend IsWaterSlurry As Boolean
    ''' <summary>
    ''' True only while ShowSlurryForm is running.
    ''' </summary>
    Private LoadFlag As Boolean
    Friend HelpContextID As Integer
    ' Focus variables
    Private RowOnFocus, ColOnFocus As Integer
    ' === End Of Public Module Variables ===

    Private Sub DisplayKVsXiLogLogPlot()
        ' Draws a fixed reference chart of velocity-ratio curves on log-log axes from hard-coded
        ' tables. Rows 0 to 3 of ParOneData each become one line series of seven points, with
        ' AspectRatio giving the X values. Series names are assigned afterwards by position, so
        ' they rely on exactly four series having been added in that order.
        Dim LogSeries As DevExpress.XtraCharts.Series
        Dim SeriesIndex, RunIndex, Index As Integer
        Dim ParOneData(,) As Single
        Dim AspectRatio() As Single
        Dim ParOneInterval() As Single

        ReDim ParOneData(5, 7)
        ReDim AspectRatio(7)
        ReDim ParOneInterval(5)
        ' In EXE_Mode a runtime error in this routine is skipped and execution continues at the
        ' next statement. The same guard appears in several other routines here.
        If EXE_Mode Then On Error Resume Next
        ParOneInterval(0) = 0.1 ' k = 10
        ParOneInterval(1) = 0.2
        ParOneInterval(2) = 0.3
        ParOneInterval(3) = 0.4
        ParOneInterval(4) = 1
        AspectRatio(0) = 1
        AspectRatio(1) = 3
        AspectRatio(2) = 5
        AspectRatio(3) = 10
        AspectRatio(4) = 20
        AspectRatio(5) = 40
        AspectRatio(6) = 100
        ParOneData(0, 0) = 0.26 ' k = 10
        ParOneData(0, 1) = 0.28
        ParOneData(0, 2) = 0.31
        ParOneData(0, 3) = 0.36
        ParOneData(0, 4) = 0.35
        ParOneData(0, 5) = 0.3
        ParOneData(0, 6) = 0.25
        ParOneData(1, 0) = 0.41 ' k = 5
        ParOneData(1, 1) = 0.43
        ParOneData(1, 2) = 0.45
        ParOneData(1, 3) = 0.5
        ParOneData(1, 4) = 0.48
        ParOneData(1, 5) = 0.44
        ParOneData(1, 6) = 0.4
        ParOneData(2, 0) = 0.57 ' k = 3.33
        ParOneData(2, 1) = 0.58
        ParOneData(2, 2) = 0.6
        ParOneData(2, 3) = 0.64
        ParOneData(2, 4) = 0.62
        ParOneData(2, 5) = 0.58
        ParOneData(2, 6) = 0.56
        ParOneData(3, 0) = 0.72 ' k = 2.5
        ParOneData(3, 1) = 0.72
        ParOneData(3, 2) = 0.73
        ParOneData(3, 3) = 0.77
        ParOneData(3, 4) = 0.75
        ParOneData(3, 5) = 0.71
        ParOneData(3, 6) = 0.68
        ParOneData(4, 0) = 1 ' k = 1
        ParOneData(4, 1) = 1
        ParOneData(4, 2) = 1
        ParOneData(4, 3) = 1
        ParOneData(4, 4) = 1
        ParOneData(4, 5) = 1
        ParOneData(4, 6) = 1

        ' Existing series are removed first so repeated calls do not stack curves.
        GRA_Curve.Series.Clear()
        With GRA_Curve
            .AxisX.Logarithmic = True
            .AxisY.Logarithmic = True
            .Titles(0).Visibility = DevExpress.Utils.DefaultBoolean.True
            .Titles(0).Text = "Terminal Velocity Ratio of Non-Spherical Particle to Spherical"
            .AxisX.Title.Text = "d*"
            .AxisY.Title.Text = "Velocity Ratio Parameter (Xi)"
            For RunIndex = 0 To 3
                LogSeries = New DevExpress.XtraCharts.Series("New", DevExpress.XtraCharts.ViewType.Line)
                ' Index covers the seven AspectRatio entries 0 to 6, which pair with columns 0 to
                ' 6 of each ParOneData row.
                For Index = 0 To 6 - 0
                    LogSeries.Points.Add(New DevExpress.XtraCharts.SeriesPoint(AspectRatio(Index), New Double() {ParOneData(RunIndex, Index)}))
                Next Index
                SeriesIndex = GRA_Curve.Series.Add(LogSeries)
                GRA_Curve(SeriesIndex).Color = Color.DarkBlue
                GRA_Curve(SeriesIndex).LineMarkerOptions.Color = Color.DarkBlue
                GRA_Curve(SeriesIndex).LineMarkerOptions.BorderColor = Color.DarkBlue
                GRA_Curve(SeriesIndex).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
                GRA_Curve(SeriesIndex).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Square
            Next RunIndex
            .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
            .Series(0).Name = "K = 0.1"
            .Series(1).Name = "K = 0.2"
            .Series(2).Name = "K = 0.3"
            .Series(3).Name = "K = 0.4"
        End With
    End Sub

    ''' <summary>
    ''' A committed cell edit resets the focus fields and clears the chart, because the fit on
    ''' display no longer matches the grid.
    ''' </summary>
    Private Sub GRD_Data_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As RowColEventArgs) Handles GRD_Data.AfterEdit
        ColOnFocus = 0
        RowOnFocus = 0
        ClearGraph() ' All grid changes lead to a new graph solution
    End Sub
    ''' <summary>
    ''' Opens the grid edit menu just below the button by offsetting it by the button's height.
    ''' </summary>
    Private Sub BTN_EditGrid_Click(ByVal Sender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditGrid.Click
        mEditGrid.Show(DirectCast(Sender, System.Windows.Forms.Control), 0, DirectCast(Sender, System.Windows.Forms.Button).Height)
    End Sub
    ''' <summary>
    ''' Writes the chosen combo text into the cell itself. Only the units row triggers more work:
    ''' when BTN_PrintGraph is enabled, the X-axis title is rebuilt with the new unit and the grid
    ''' is resized to fit it. Values in the data rows are not converted when the unit changes.
    ''' </summary>
    Private Sub GRD_Data_ComboCloseUp(ByVal eventSender As Object, ByVal eventArgs As RowColEventArgs) Handles GRD_Data.ComboCloseUp
        If EXE_Mode Then On Error Resume Next
        Dim NewString As String
        With GRD_Data
            If .EditText = .TextMatrix(eventArgs.Row, eventArgs.Col) Then
                ' If we didn't change it anything then don't worry about changing units.
                Exit Sub
            End If
            NewString = .EditText
            .TextMatrix(eventArgs.Row, eventArgs.Col) = .EditText
            Select Case eventArgs.Row
                Case SlurryMRows.rowParameterUnits
                    If BTN_PrintGraph.Enabled = True Then
                        Call UpdateXAxis()
                        Call SizeGrid()
                    End If
            End Select
            .Refresh()
        End With
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub
    ''' <summary>
    ''' Decides which cells may be edited and loads the combo list for the one cell that uses one.
    ''' Column 0 is always refused. Data rows of the Use column return at once, so the check box
    ''' toggles with no combo. In the units row the Use and head-term cells are refused and the
    ''' velocity cell gets the list of velocity units. Data cells in columns 2 and 3 fall through
    ''' with an empty combo list, so they edit as plain text.
    ''' </summary>
    Private Sub GRD_Data_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As RowColEventArgs) Handles GRD_Data.BeforeEdit
        If EXE_Mode Then On Error Resume Next
        With GRD_Data
            ' The focus fields are only ever zero in this class, so the combo list is cleared
            ' before every edit. A list loaded for the units cell therefore never carries over to
            ' a data cell.
            If ColOnFocus = 0 And RowOnFocus = 0 Then
                .ComboList = ""
            End If
            eventArgs.Cancel = False
            If eventArgs.Col < 1 Then
                ColOnFocus = 0
                RowOnFocus = 0
                eventArgs.Cancel = True
                Exit Sub
            End If
            ' The Use column returns here for data rows. Its units-row cell goes on to the checks below.
            If eventArgs.Col = SlurryMColumns.colApplied And eventArgs.Row <> SlurryMRows.rowParameterUnits Then Exit Sub
            Select Case eventArgs.Row
                Case SlurryMRows.rowParameterUnits
                    If eventArgs.Col = SlurryMColumns.colApplied Or eventArgs.Col = SlurryMColumns.colHeadTerm Then
                        ' Not allowed
                        eventArgs.Cancel = True
                    ElseIf eventArgs.Col = SlurryMColumns.colVelocity Then
                        ' *** Units
                        .ComboList = UNITS.GetAllUnitString(UNIT_TYPE_VELOCITY) ' Velocity

                    End If
                    ' A refused units-row edit also resets the focus fields.
                    If eventArgs.Cancel = True Then
                        ColOnFocus = 0
                        RowOnFocus = 0
                        Exit Sub
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Builds the X-axis title from JUNCTION.FlowParameterText(2, 0) and appends the unit from the
    ''' velocity units cell in parentheses. With "m/s" in that cell the title ends in " (m/s)"; with
    ''' an empty cell no parentheses are added.
    ''' </summary>
    Private Sub UpdateXAxis()
        Dim STR As String
        STR = GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity, SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity)
        With GRA_Curve
            .AxisX.Title.Text = JUNCTION.FlowParameterText(2, 0)
            If STR <> "" Then .AxisX.Title.Text = .AxisX.Title.Text & " (" & STR & ")"
        End With
    End Sub
    ''' <summary>
    ''' Copies the velocity unit from the grid into RawDataObj.XUnits and marks the first Y set as
    ''' "None". Does nothing when RawDataObj is Nothing.
    ''' </summary>
    Private Sub TransferUnits()
        If EXE_Mode Then On Error Resume Next
        If RawDataObj Is Nothing = False Then
            With RawDataObj
                .XUnits = GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity, SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity)
                .YUnits(1) = "None"
            End With
        End If
    End Sub
    ''' <summary>
    ''' Copies columns 2 and 3 of every data row, from row 2 to the last row, to the clipboard as
    ''' the grid's Clip text. Row numbers and Use checks are left out.
    ''' </summary>
    Private Sub BTN_CopyGridData_Click()
        Err.Clear()
        With GRD_Data
            .Select(2, 2, .Rows - 1, 3)
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(.Clip)
        End With
    End Sub
    ''' <summary>
    ''' Asks for a file, then asks for its format through DataFormatForm, and reads the file into
    ''' the grid. The grid is cleared after the file is chosen but before the format dialog, so
    ''' cancelling the format dialog still leaves the data rows empty. Afterwards, non-numeric text
    ''' is removed from both value columns.
    ''' </summary>
    Private Sub BTN_ImportFile_Click()
        Dim Answer As System.Windows.Forms.DialogResult
        Dim UnitsSTR As String
        Dim SourceCol As Integer

        Answer = COMMON.DisplayOpenFileDialog("Import File", "All (*.*)|*.*|" & "Text (*.txt)|*.txt|" & "Data (*.dat)|*.dat|" & "CSV (*.csv)|*.csv", "*.*", "*.*", Me, Nothing)
        If Answer = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' A failure of the open dialog is reported with the message text from CMDialogErrorCheck,
        ' and the import stops there.
        If Err.Number <> 0 Then
            Dim sb As New StringBuilder
            sb.AppendLine("The following error occurred while opening file:")
            sb.AppendLine()
            sb.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
            Call COMMON.ShowMessage(sb.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Error, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If
        If EXE_Mode Then On Error Resume Next
        ClearGrid()
        Dim FileName As String = GlobalMod.FORMMDI.CMDialogOpen.FileName
        Dim TopRow = 0
        ' Unit description passed to the format preview: the Use column, the velocity unit text
        ' and a unitless head term.
        UnitsSTR = "Use, " & JUNCTION.FlowParameterText(2, 1) & ", None"
        Dim Input As New DataFormatForm
        Input.ShowResistanceFormat(FileName, UnitsSTR)
        Answer = Input.ShowDialog()
        If Answer <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Dim SepChoice = Input.Separator
        Dim CheckHFirstLine = Input.IgnoreFirstLine
        ' NOTE: This import statement is background sensitive and assumes a constant grid setup
        SourceCol = -1
        JUNCTION.ImportRawDataFromFile(GRD_Data, FileName, TopRow, SepChoice, CheckHFirstLine, SourceCol, SlurryMColumns.colVelocity, -1, 2, 2)
        If FileName = "" Or SourceCol = -1 Then GlobalMod.FORMMDI.CMDialogOpen.FileName = ""
        ' Both value columns are cleaned so the fit later sees only numbers or blanks.
        Call CommonControls.RemoveNonNumericInGrid(GRD_Data, SlurryMColumns.colVelocity, -1)
        Call CommonControls.RemoveNonNumericInGrid(GRD_Data, SlurryMColumns.colHeadTerm, -1)
    End Sub
    ''' <summary>
    ''' Pastes clipboard text into the data rows, choosing columns from the number of tab-separated
    ''' fields on the first clipboard line. Three or more fields (at least Cols - 1) go into columns
    ''' 2 and 3. Fewer fields go into consecutive columns from the current column when they fit, and
    ''' otherwise start at column 2. For example, two fields with the cursor in column 3 would end
    ''' at column 4, past the last column, so they are placed in columns 2 and 3 instead.
    ''' </summary>
    Private Sub BTN_PasteFromClipboard_Click()
        Err.Clear()
        With GRD_Data
            Dim strTemp As String = My.Computer.Clipboard.GetText
            ' An empty clipboard leaves the grid untouched.
            If String.IsNullOrEmpty(strTemp) Then GoTo locExitRoutine
            ' The first line ends at the first CRLF. If there is none it ends at the end of the
            ' text, so single-line text is counted whole.
            Dim e As Integer = strTemp.IndexOf(vbCrLf)
            If e = -1 Then e = strTemp.Length
            Dim firstRowString As String = strTemp.Substring(0, e)
            Dim firstRowCount As Integer = CommonStrings.CountCharacterOccurence(firstRowString, vbTab) + 1
            Dim iMinCol, iMaxCol As Integer
            If firstRowCount >= .Cols - 1 Then
                iMinCol = SlurryMColumns.colVelocity
                iMaxCol = .Cols - 1
            ElseIf firstRowCount > 0 And .Col + firstRowCount - 1 <= .Cols - 1 Then
                iMinCol = .Col
                iMaxCol = .Col + firstRowCount - 1
            ElseIf firstRowCount > 0 Then
                iMinCol = SlurryMColumns.colVelocity
                iMaxCol = SlurryMColumns.colVelocity + firstRowCount - 1
            Else
                ' Moves off the row-number column so pasted text never lands in column 0.
                If .Col = SlurryMColumns.colFixed Then .Col = SlurryMColumns.colApplied
                iMinCol = .Col
                iMaxCol = .Cols - 1
            End If
            ' Pasting starts at row 2 at the earliest, so the header and units rows are never
            ' overwritten. It then runs to the last row.
            If .Row < SlurryMRows.rowParameterUnits + 1 Then .Row = SlurryMRows.rowParameterUnits + 1
            .Select(.Row, iMinCol, .Rows - 1, iMaxCol)
            .Clip = My.Computer.Clipboard.GetText
            ' Any pasted header text or words in the value columns become blank here.
            Call CommonControls.RemoveNonNumericInGrid(GRD_Data, SlurryMColumns.colVelocity, -1)
            Call CommonControls.RemoveNonNumericInGrid(GRD_Data, SlurryMColumns.colHeadTerm, -1)
            ' Collapses the selection back to the top-left pasted cell.
            .Select(.Row, iMinCol)

        End With
locExitRoutine:
        Exit Sub
    End Sub
    Private Sub BTN_Cancel_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Call Dialog.Get_Help(HelpContextID)
    End Sub

    ''' <summary>
    ''' Folds each row's Use check into its head value before saving. An unchecked row holding 0.5
    ''' becomes "-0.5", while checked rows keep their text as is. The grid is then transferred into
    ''' RawDataObj and the velocity unit stored, so that ShowSlurryForm can later restore each check
    ''' from the sign.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        Dim Row As Integer

        With GRD_Data
            For Row = 2 To .Rows - 1
                If .Cell(CellPropertySettings.flexcpChecked, Row, SlurryMColumns.colApplied, Row, SlurryMColumns.colApplied) = CellCheckedSettings.flexUnchecked Then
                    .TextMatrix(Row, SlurryMColumns.colHeadTerm) = "-" & .TextMatrix(Row, SlurryMColumns.colHeadTerm) ' Convert to negative values
                End If
            Next Row
        End With
        With RawDataObj
            .TransferDataFromGrid(GRD_Data, 2, 1, 1, 0)
        End With
        RawDataObj.XUnits = GRD_Data.TextMatrix(SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' First rejects negative values in the table. It then splits rows that have both a velocity
    ''' and a head value into checked rows, which form the fit, and unchecked rows, which are only
    ''' plotted. With two or more checked rows it fits a straight line to log10(head) against
    ''' log10(velocity) and draws it in red between the smallest and largest plotted velocity. It
    ''' also shows M in the title. With fewer than two checked rows the chart is simply cleared.
    ''' </summary>
    Private Sub BTN_PerformCurveFit_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_PerformCurveFit.Click
        Dim MaxX As Single
        Dim ADataSer As DevExpress.XtraCharts.Series
        Dim OKDataSer As DevExpress.XtraCharts.Series
        Dim TooLowDataSer As DevExpress.XtraCharts.Series
        Dim MinX As Single
        Dim PT2 As PointF
        Dim X() As Single
        ' X, Y and the two log arrays are used from index 1 up. The table has Rows - 2 data rows,
        ' so an upper bound of Rows - 2 leaves room for every row.
        ReDim X(GRD_Data.Rows - 2)
        Dim AvgVelocity() As Single
        ReDim AvgVelocity(GRD_Data.Rows - 2)
        Dim RawAvgVelocity() As Single
        ReDim RawAvgVelocity(GRD_Data.Rows - 2)
        Dim Y() As Single
        ReDim Y(GRD_Data.Rows - 2)
        Dim LogXYPtsToUse As Integer
        Dim LogXColumnIndex, LogYColumnIndex As Integer
        Dim LogCurve() As Single
        Dim MinY, MinXAllow, DataMaxVelocity As Single
        Dim RawDataTempObj As CRawDataSet
        Dim Row As Integer

        ADataSer = New DevExpress.XtraCharts.Series("new1", DevExpress.XtraCharts.ViewType.Point)
        OKDataSer = New DevExpress.XtraCharts.Series("new2", DevExpress.XtraCharts.ViewType.Point)
        TooLowDataSer = New DevExpress.XtraCharts.Series("new3", DevExpress.XtraCharts.ViewType.Line)
        GRA_Curve.Series.Clear()
        'Retrieve RawData from the grid
        RawDataTempObj = New CRawDataSet()
        ' A temporary data set is used only to find the minimum X and Y in the grid, so negative
        ' entries are rejected before any logarithm is taken.
        With RawDataTempObj
            .TransferDataFromGrid(GRD_Data, 2, 1, 0, 0)
            MinX = .GetMinXValue
            MinY = .GetMinYValue(1)
        End With
        RawDataTempObj = Nothing
        If MinX < 0 Then
            Call COMMON.ShowMessage("Cannot have negative velocity values in the table.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            GoTo locExitRoutine
        ElseIf MinY < 0 Then
            Call COMMON.ShowMessage("Cannot have negative values of 'im-iw' in the table.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            GoTo locExitRoutine
        End If
        ' Sentinel values: the first plotted velocity replaces both.
        MaxX = -1.0E+29
        MinX = 1.0E+29
        LogYColumnIndex = 0
        LogXColumnIndex = 0
        With GRD_Data
            For Row = 2 To .Rows - 1
                If .TextMatrix(Row, SlurryMColumns.colVelocity) <> "" And .TextMatrix(Row, SlurryMColumns.colHeadTerm) <> "" Then
                    If .Cell(CellPropertySettings.flexcpChecked, Row, 1, Row, 1) = CellCheckedSettings.flexChecked Then
                        'This data point is on the straight line thru the origin
                        LogYColumnIndex = LogYColumnIndex + 1
                        X(LogYColumnIndex) = Common.CSingle(.TextMatrix(Row, SlurryMColumns.colVelocity), False, False)
                        Y(LogYColumnIndex) = Common.CSingle(.TextMatrix(Row, SlurryMColumns.colHeadTerm), False, False)
                        ' AvgVelocity receives log10 of the velocity and RawAvgVelocity log10 of
                        ' the head term; these are the inputs to the fit.
                        AvgVelocity(LogYColumnIndex) = CommonNumbers.log10(X(LogYColumnIndex))
                        RawAvgVelocity(LogYColumnIndex) = CommonNumbers.log10(Y(LogYColumnIndex))
                        ADataSer.Points.Add(New DevExpress.XtraCharts.SeriesPoint(Common.CSingle(.TextMatrix(Row, SlurryMColumns.colVelocity), False, False), New Double() {Common.CSingle(.TextMatrix(Row, SlurryMColumns.colHeadTerm), False, False)}))
                    Else
                        ' Counts unchecked rows only; the fit uses LogYColumnIndex.
                        LogXColumnIndex = LogXColumnIndex + 1
                        OKDataSer.Points.Add(New DevExpress.XtraCharts.SeriesPoint(Common.CSingle(.TextMatrix(Row, SlurryMColumns.colVelocity), False, False), New Double() {Common.CSingle(.TextMatrix(Row, SlurryMColumns.colHeadTerm), False, False)}))
                    End If
                    ' MaxX and MinX cover both checked and unchecked rows, so the red line can
                    ' reach beyond the fitted points.
                    MaxX = Common.Maximum(MaxX, Common.CSingle(.TextMatrix(Row, SlurryMColumns.colVelocity), False, False))
                    MinX = Common.Minimum(MinX, Common.CSingle(.TextMatrix(Row, SlurryMColumns.colVelocity), False, False))
                End If
            Next Row
        End With
        If LogYColumnIndex <= 1 Then
            Call ClearGraph()
        Else
            GRA_Curve.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.False
            If LogYColumnIndex >= 2 Then
                LogXYPtsToUse = 1
                ReDim LogCurve(LogXYPtsToUse)
                ' A degree-1 fit over LogYColumnIndex points fills LogCurve(0) and LogCurve(1).
                ' The next lines use them as log10(head) = LogCurve(0) + LogCurve(1) *
                ' log10(velocity).
                Call CommonNumbers.PolyCurveFit(AvgVelocity, RawAvgVelocity, LogYColumnIndex, 1, LogCurve)
                ' Example: with LogCurve = (1, -1) and MaxX = 10, the head at MaxX is 10^(1 - 1) =
                ' 1.
                DataMaxVelocity = 10 ^ (LogCurve(0) + LogCurve(1) * CommonNumbers.log10(MaxX))
                MinXAllow = 10 ^ (LogCurve(0) + LogCurve(1) * CommonNumbers.log10(MinX))
                PT2 = New PointF(MinX, MinXAllow)
                TooLowDataSer.Points.Add(New DevExpress.XtraCharts.SeriesPoint(MinX, New Double() {MinXAllow}))

                PT2.X = MaxX
                PT2.Y = DataMaxVelocity
                TooLowDataSer.Points.Add(New DevExpress.XtraCharts.SeriesPoint(PT2.X, New Double() {PT2.Y}))
                ' SolidM is not read from the fitted line. It is minus the slope of the chord
                ' between the first and last checked points in log space. Example: a first point
                ' (velocity 1, head 10) and a last point (10, 1) give logs (0, 1) and (1, 0), so
                ' SolidM = -(1 - 0)/(0 - 1) = 1.
                SolidM = -(RawAvgVelocity(1) - RawAvgVelocity(LogYColumnIndex)) / (AvgVelocity(1) - AvgVelocity(LogYColumnIndex))
                GRA_Curve.Titles(0).Text = "M = " & FormattedNumber(SolidM, SolidM, SolidM, 3)
                GRA_Curve.Titles(0).Font = New Font("Arial", 16, FontStyle.Bold)
                GRA_Curve.Titles(0).Visible = True
                ' Series are added in the order checked points, unchecked points, fitted line; the
                ' returned indices are used to style each one.
                Dim ADataIndex As Integer = GRA_Curve.Series.Add(ADataSer)
                Dim OKIndex As Integer = GRA_Curve.Series.Add(OKDataSer)
                Dim LowIndex As Integer = GRA_Curve.Series.Add(TooLowDataSer)
                ' Checked rows are drawn as size-2 blue circles and unchecked rows as size-4 blue
                ' circles.
                GRA_Curve.SeriesPointView(ADataIndex).PointMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Circle
                GRA_Curve.SeriesPointView(ADataIndex).PointMarkerOptions.Size = 2
                GRA_Curve.SeriesPointView(ADataIndex).Color = Color.Blue
                GRA_Curve.SeriesPointView(OKIndex).PointMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Circle
                GRA_Curve.SeriesPointView(OKIndex).PointMarkerOptions.Size = 4
                GRA_Curve.SeriesPointView(OKIndex).Color = Color.Blue
                GRA_Curve(LowIndex).LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Cross
                GRA_Curve(LowIndex).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
                GRA_Curve(LowIndex).LineStyle.Thickness = 2
                GRA_Curve(LowIndex).Color = Color.Red
                GRA_Curve.AxisX.Logarithmic = True
                GRA_Curve.AxisY.Logarithmic = True
            End If
            ' Zero side margins and automatic ranges let ScaleMe fit the axes to the new series.
            GRA_Curve.AxisX.WholeRange.SideMarginsValue = 0
            GRA_Curve.AxisY.WholeRange.SideMarginsValue = 0
            GRA_Curve.AxisX.WholeRange.Auto = True
            GRA_Curve.AxisY.WholeRange.Auto = True
            GRA_Curve.AxisY2.WholeRange.Auto = True
            GRA_Curve.ScaleMe()
            If IsWaterSlurry = True Then
                GRA_Curve.AxisY.Title.Text = "(im - iw)/(Sm - Sw)"
            Else
                GRA_Curve.AxisY.Title.Text = "(im - if)/(Sm - Sf)"
            End If
            GRA_Curve.AxisY.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
            ' Uses the unit from the grid, or the preferred velocity unit when the grid has none.
            If Common.UnitsExist(GRD_Data.TextMatrix(SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity)) Then
                GRA_Curve.AxisX.Title.Text = "Velocity " & Common.AddParen((GRD_Data.TextMatrix(SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity)), False)
            Else
                GRA_Curve.AxisX.Title.Text = "Velocity " & Common.AddParen(COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_VELOCITY), False)
            End If
            GRA_Curve.AxisX.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
        End If
locExitRoutine:
        Exit Sub
    End Sub
    ''' <summary>
    ''' Only restores the default cursor.
    ''' </summary>
    Private Sub BTN_PrintGraph_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph.Click
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' F1 opens help for HelpContextID. Ctrl+K is matched and ignored.
    ''' </summary>
    Private Sub SlurryMRawDataForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyAscii As Integer = CInt(eventArgs.KeyCode)

        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If (eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K) Then
        ElseIf KeyAscii = System.Windows.Forms.Keys.F1 Then
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' Applies the shared fonts and resets GraphHasBeenCustomizedHere; the grid and chart are built
    ''' in ShowSlurryForm.
    ''' </summary>
    Private Sub SlurryMRawDataForm_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If EXE_Mode Then On Error Resume Next
        Call Common.SetFonts(Me)
        GraphHasBeenCustomizedHere = False
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub BTN_CustomGraph_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph.Click
        GraphHasBeenCustomizedHere = True
    End Sub
    ''' <summary>
    ''' Prepares the form before it is shown. It starts from an empty RawDataObj and copies stored
    ''' data only when SourceForm is a SystemPropertiesForm_Fathom with a nonzero
    ''' LocalSlurryMRawDataUsed and an existing LocalSlurryMRawData. Any other source leaves the
    ''' table empty. It then lays out headers, units and alignment, loads the data rows, sets the
    ''' axis titles, sizes the grid and runs the curve fit once.
    ''' </summary>
    Friend Sub ShowSlurryForm(ByRef SourceForm As Object)
        If EXE_Mode Then On Error Resume Next
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        LoadFlag = True
        HelpContextID = 5001
        ClearGraph()
        RawDataObj = Nothing
        RawDataObj = New CRawDataSet()
        With SourceForm
            If TypeOf SourceForm Is SystemPropertiesForm_Fathom Then
                If DirectCast(SourceForm, SystemPropertiesForm_Fathom).LocalSlurryMRawDataUsed <> 0 And DirectCast(SourceForm, SystemPropertiesForm_Fathom).LocalSlurryMRawData IsNot Nothing Then
                    RawDataObj.CopyMeFrom(DirectCast(SourceForm, SystemPropertiesForm_Fathom).LocalSlurryMRawData)
                End If
            End If
        End With

        'Copy any data from last time simulation was run
        GRD_Data.Cols = 4
        Call CommonControls.SetGridMaxRows(GRD_Data, 2)
        With SourceForm
            GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowFixed, SlurryMColumns.colApplied, SlurryMRows.rowFixed, SlurryMColumns.colApplied) = "Use"
            GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowParameterUnits, SlurryMColumns.colApplied, SlurryMRows.rowParameterUnits, SlurryMColumns.colApplied) = "--"
            GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowFixed, SlurryMColumns.colVelocity, SlurryMRows.rowFixed, SlurryMColumns.colVelocity) = JUNCTION.FlowParameterText(2, 2)
            If Common.UnitsExist(RawDataObj.XUnits) Then
                GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity, SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity) = RawDataObj.XUnits
            Else
                GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity, SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity) = COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_VELOCITY)
            End If
            If IsWaterSlurry = True Then
                GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowFixed, SlurryMColumns.colHeadTerm, SlurryMRows.rowFixed, SlurryMColumns.colHeadTerm) = "(im-iw)/(Sm-Sw)"
            Else
                GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowFixed, SlurryMColumns.colHeadTerm, SlurryMRows.rowFixed, SlurryMColumns.colHeadTerm) = "(im-if)/(Sm-Sf)"
            End If
            GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowParameterUnits, SlurryMColumns.colHeadTerm, SlurryMRows.rowParameterUnits, SlurryMColumns.colHeadTerm) = "--"
        End With
        With GRD_Data
            ' A value of 1 stored as cell data marks the velocity units cell for SizeGrid, which
            ' widens any column whose row-1 data is above zero.
            .Cell(CellPropertySettings.flexcpData, SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity, SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity) = 1
            For Column As Integer = 1 To .Cols - 1
                .Cell(CellPropertySettings.flexcpAlignment, SlurryMRows.rowParameterUnits, Column, SlurryMRows.rowParameterUnits, Column) = AlignmentSettings.flexAlignLeftCenter
            Next Column
            .FixedAlignment(SlurryMColumns.colFixed) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(SlurryMColumns.colFixed) = AlignmentSettings.flexAlignCenterBottom
            GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowFixed, SlurryMColumns.colFixed, SlurryMRows.rowFixed, SlurryMColumns.colFixed) = "Param."
            GRD_Data.Cell(CellPropertySettings.flexcpText, SlurryMRows.rowParameterUnits, SlurryMColumns.colFixed, SlurryMRows.rowParameterUnits, SlurryMColumns.colFixed) = "Units"
            ' Data rows are numbered from 1 (row 2 shows "1") and start checked; the rows loaded
            ' from RawDataObj below override the check.
            For Row As Integer = 2 To .Rows - 1
                .TextMatrix(Row, SlurryMColumns.colFixed) = GlobalMod.ToSTR(Row - 1)
                .Cell(CellPropertySettings.flexcpPictureAlignment, Row, SlurryMColumns.colApplied, Row, SlurryMColumns.colApplied) = PictureAlignmentSettings.flexPicAlignCenterCenter

                .Cell(CellPropertySettings.flexcpChecked, Row, SlurryMColumns.colApplied, Row, SlurryMColumns.colApplied) = CellCheckedSettings.flexChecked

            Next Row
            .FixedAlignment(SlurryMColumns.colApplied) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(SlurryMColumns.colApplied) = AlignmentSettings.flexAlignCenterCenter
            GRD_Data.Cell(CellPropertySettings.flexcpAlignment, SlurryMRows.rowParameterUnits, SlurryMColumns.colApplied, SlurryMRows.rowParameterUnits, SlurryMColumns.colApplied) = AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(SlurryMColumns.colVelocity) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(SlurryMColumns.colVelocity) = AlignmentSettings.flexAlignRightBottom
            .FixedAlignment(SlurryMColumns.colHeadTerm) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(SlurryMColumns.colHeadTerm) = AlignmentSettings.flexAlignRightBottom
            GRD_Data.Cell(CellPropertySettings.flexcpAlignment, SlurryMRows.rowParameterUnits, SlurryMColumns.colHeadTerm, SlurryMRows.rowParameterUnits, SlurryMColumns.colHeadTerm) = AlignmentSettings.flexAlignCenterCenter
        End With
        With GRD_Data
            For DataIndex As Integer = 1 To RawDataObj.NumDataPoints
                ' The sign of the stored head value carries the Use state written by BTN_OK. For
                ' example, -0.5 gives an unchecked row showing 0.5. Data point 1 goes to grid row
                ' 2.
                If RawDataObj.YValue(DataIndex, 1) >= 0 Then
                    .Cell(CellPropertySettings.flexcpChecked, DataIndex + 1, SlurryMColumns.colApplied, DataIndex + 1, SlurryMColumns.colApplied) = CellCheckedSettings.flexChecked
                Else
                    .Cell(CellPropertySettings.flexcpChecked, DataIndex + 1, SlurryMColumns.colApplied, DataIndex + 1, SlurryMColumns.colApplied) = CellCheckedSettings.flexUnchecked
                End If
                .TextMatrix(DataIndex + 1, SlurryMColumns.colVelocity) = GlobalMod.ToSTR(RawDataObj.XValue(DataIndex))
                ' Magnitudes not above GetSpecialOutputFlags(0, True) are shown as blank cells.
                If Math.Abs(RawDataObj.YValue(DataIndex, 1)) > COMMON.GetSpecialOutputFlags(0, True) Then
                    .TextMatrix(DataIndex + 1, SlurryMColumns.colHeadTerm) = GlobalMod.ToSTR(Math.Abs(RawDataObj.YValue(DataIndex, 1)))
                Else
                    .TextMatrix(DataIndex + 1, SlurryMColumns.colHeadTerm) = ""
                End If
            Next DataIndex
        End With
        With GRA_Curve
            If IsWaterSlurry Then
                .AxisY.Title.Text = "(im - iw)/(Sm - Sw)"
            Else
                .AxisY.Title.Text = "(im - if)/(Sm - Sf)"
            End If
            If Common.UnitsExist(GRD_Data.TextMatrix(SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity)) Then
                .AxisX.Title.Text = "Velocity " & Common.AddParen((GRD_Data.TextMatrix(SlurryMRows.rowParameterUnits, SlurryMColumns.colVelocity)), False)
            Else
                .AxisX.Title.Text = "Velocity " & Common.AddParen(COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_VELOCITY), False)
            End If
        End With
        ' The grid is sized after all its text is set, and the fit runs only once the data rows
        ' are filled.
        Call SizeGrid()
        Call BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs())
        LoadFlag = False
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Freezes one row below the fixed rows so it stays in view while scrolling.
        GRD_Data.FrozenRows = 1
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Blanks the velocity and head text of every data row in one range assignment; Use checks and
    ''' row numbers are kept.
    ''' </summary>
    Private Sub ClearGrid()
        With GRD_Data
            .Cell(CellPropertySettings.flexcpText, SlurryMRows.rowParameterUnits + 1, SlurryMColumns.colVelocity, .Rows - 1, SlurryMColumns.colHeadTerm) = ""
        End With
    End Sub
    ''' <summary>
    ''' Collects rows where both column 1 and column ncol have text: X comes from column 1 and Y
    ''' from column ncol, both from index 1 up. The arrays start with Rows + 1 elements and are
    ''' trimmed to NumberOfDataPoints + 1 when at least one row qualifies. With no qualifying rows
    ''' they keep their full size and NumberOfDataPoints is 0.
    ''' </summary>
    Private Sub LoadDataFromGrid(ByRef ncol As Integer, ByRef NumberOfDataPoints As Integer, ByRef X() As Single, ByRef Y() As Single)

        If EXE_Mode Then On Error Resume Next
        With GRD_Data
            ReDim X(.Rows)
            ReDim Y(.Rows)
            NumberOfDataPoints = 0
            For Row As Integer = 2 To .Rows - 1
                If .TextMatrix(Row, 1) <> "" Then
                    If .TextMatrix(Row, ncol) <> "" Then
                        NumberOfDataPoints = NumberOfDataPoints + 1
                        Y(NumberOfDataPoints) = Common.CSingle(.TextMatrix(Row, ncol), False, False)
                        X(NumberOfDataPoints) = Common.CSingle(.TextMatrix(Row, 1), False, False)
                    End If
                End If
            Next Row
        End With
        If NumberOfDataPoints > 0 And NumberOfDataPoints < GRD_Data.Rows Then
            ReDim Preserve X(NumberOfDataPoints)
            ReDim Preserve Y(NumberOfDataPoints)
        End If
    End Sub
    ''' <summary>
    ''' Sets every row to height 17 and autosizes the columns to their content. It then adds 21 to
    ''' each column flagged by row-1 cell data above zero and sets the grid width to the column
    ''' total plus another 21. Example: widths 40, 30, 60 and 80 with only column 2 flagged give
    ''' column 2 = 81 and a grid width of 40 + 30 + 81 + 80 + 21 = 252. Unless SuppressVisibleChange
    ''' is True, the grid is hidden during the changes and shown again afterwards.
    ''' </summary>
    Private Sub SizeGrid(Optional ByRef SuppressVisibleChange As Boolean = False)
        If EXE_Mode Then On Error Resume Next
        Dim Column, RowX As Integer
        Dim GridWidth As Single
        Dim IncrementSpace As Single = 21 'TwipsPerPixelX * 12
        Dim TotalGridWidth As Single
        With GRD_Data
            If Not SuppressVisibleChange Then .Visible = False
            GridWidth = .Width
            .Cols = 4
            .RowHeight(0) = 45
            For RowX = 0 To .Rows - 1
                .RowHeight(RowX) = 17
            Next RowX
            .AutoSizeCols(0, 0, .Rows - 1, .Cols - 1, 0, AutoSizeFlags.None)
            TotalGridWidth = .ColWidth(0)
            For Column = 1 To .Cols - 1
                TotalGridWidth = TotalGridWidth + .ColWidth(Column)
                If .Cell(CellPropertySettings.flexcpData, 1, Column) > 0 Then
                    .ColWidth(Column) = .ColWidth(Column) + IncrementSpace
                    TotalGridWidth = TotalGridWidth + IncrementSpace
                End If
            Next Column
            .Width = TotalGridWidth + IncrementSpace
            If Not SuppressVisibleChange Then .Visible = True
        End With
    End Sub
    ''' <summary>
    ''' Removes every series and blanks the title. This is the one reset called whenever the grid
    ''' data or the Use checks change.
    ''' </summary>
    Private Sub ClearGraph()
        GRA_Curve.Series.Clear()
        GRA_Curve.Titles(0).Text = ""
    End Sub
    ''' <summary>
    ''' Asks for confirmation with the default cursor, then clears the table values and the chart.
    ''' The previous cursor is restored whatever the answer, and errors are shown through
    ''' COMMON.ShowMessage.
    ''' </summary>
    Private Sub BTN_ClearRawData_Click()
        Try
            Dim lMyCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.Default
            Dim Response As System.Windows.Forms.DialogResult = COMMON.ShowMessage("Clear all table data?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            If Response = System.Windows.Forms.DialogResult.Yes Then
                ClearGrid()
                ClearGraph()
            End If
            Cursor.Current = lMyCursor

        Catch ex As Exception
            Call COMMON.ShowMessage(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Checks Use on all data rows in one range assignment, then clears the chart because the set
    ''' of fitted rows has changed.
    ''' </summary>
    Private Sub BTN_SelectGrid_All_Click(sender As Object, e As EventArgs) Handles BTN_SelectGrid_All.Click
        Try
            Dim iCol As Integer = SlurryMColumns.colApplied
            With GRD_Data
                .Cell(CellPropertySettings.flexcpChecked, SlurryMRows.rowParameterUnits + 1, iCol, .Rows - 1, iCol) = CellCheckedSettings.flexChecked
            End With
            Me.ClearGraph()

        Catch ex As Exception
            Call COMMON.ShowMessage(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Flips each data row's Use check one cell at a time, then clears the chart.
    ''' </summary>
    Private Sub BTN_SelectGrid_Invert_Click(sender As Object, e As EventArgs) Handles BTN_SelectGrid_Invert.Click
        Try
            Dim iCol As Integer = SlurryMColumns.colApplied
            With GRD_Data
                For i As Integer = SlurryMRows.rowParameterUnits + 1 To .Rows - 1
                    If (.Cell(CellPropertySettings.flexcpChecked, i, iCol, i, iCol) = CellCheckedSettings.flexChecked) Then
                        .Cell(CellPropertySettings.flexcpChecked, i, iCol, i, iCol) = CellCheckedSettings.flexUnchecked
                    Else
                        .Cell(CellPropertySettings.flexcpChecked, i, iCol, i, iCol) = CellCheckedSettings.flexChecked
                    End If
                Next
            End With
            Me.ClearGraph()

        Catch ex As Exception
            Call COMMON.ShowMessage(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks Use on all data rows; the chart is cleared since no rows remain for a fit.
    ''' </summary>
    Private Sub BTN_SelectGrid_None_Click(sender As Object, e As EventArgs) Handles BTN_SelectGrid_None.Click
        Try
            Dim iCol As Integer = SlurryMColumns.colApplied
            With GRD_Data
                .Cell(CellPropertySettings.flexcpChecked, SlurryMRows.rowParameterUnits + 1, iCol, .Rows - 1, iCol) = CellCheckedSettings.flexUnchecked
            End With
            Me.ClearGraph()

        Catch ex As Exception
            Call COMMON.ShowMessage(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches edit-menu items by item name. Paste and import clear the chart afterwards; clear
    ''' asks first and clears the chart itself; copy leaves the chart as it is. Every choice ends
    ''' with the selection on row 2, column 1.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        Me.Cursor = Cursors.WaitCursor
        mEditGrid.Hide()
        Select Case e.ClickedItem.Name
            Case mPaste.Name
                Call BTN_PasteFromClipboard_Click()
                Call ClearGraph()
            Case mClear.Name
                Call BTN_ClearRawData_Click()
            Case mImport.Name
                ' The default cursor is restored so the file dialogs do not show the wait cursor.
                Cursor.Current = Cursors.Default
                Call BTN_ImportFile_Click()
                Call ClearGraph()
            Case mCopy.Name
                Call BTN_CopyGridData_Click()
            Case mChangeMaxDataPoints.Name
                Call COMPDATA.ChangeMaxAllowedDataPoints(GRD_Data, Me)
        End Select
        GRD_Data.Select(SlurryMRows.rowParameterUnits + 1, SlurryMColumns.colApplied)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' A right click opens the edit menu at the mouse position and cancels the grid's own handling
    ''' of that press.
    ''' </summary>
    Private Sub GRD_Data_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_Data.BeforeMouseDown
        If e.Button = MouseButtons.Right Then
            mEditGrid.Show(DirectCast(sender, System.Windows.Forms.Control), e.X, e.Y)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Gives the cell editor the same menu, so right-clicking during an edit also offers the grid
    ''' commands.
    ''' </summary>
    Private Sub GRD_Data_SetupEditor(sender As Object, e As RowColEventArgs) Handles GRD_Data.SetupEditor
        GRD_Data.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub BTN_EditLossGrid_Click(sender As Object, e As EventArgs)

    End Sub
End Class
