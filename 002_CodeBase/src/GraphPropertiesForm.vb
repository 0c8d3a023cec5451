' Draws a line chart of calculated property results against the independent range property, with
' an optional second dependent property shown either on a right-hand axis in the same area or in a
' separate area stacked beneath it. Every regeneration follows the same path. GenerateGraph first
' captures the current styling, then clears the chart. PlotPrimary and, when requested,
' PlotSecondary read each calculation's value from the main form's output grid and convert it to
' the chosen units. SetMinMaxVals then rounds the axis limits to readable values. The three
' GraphProperty fields and the User* style fields are shared state: they carry the user's
' selections and styling from one regeneration to the next. A customization form receives the
' finished chart, and print, save and copy work on that same chart control.
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting


Friend Class GraphPropertiesForm

    ''' <summary>
    ''' One axis selection. Index is both the position used in PropOutputParams and the value
    ''' matched against propertyEnum. Units is empty for a property without units.
    ''' </summary>
    Private Structure GraphProperty
        Friend Name As String
        Friend Index As Integer
        Friend Units As String
    End Structure

    ''' <summary>
    ''' Customization dialog built for the current chart at the end of each successful
    ''' GenerateGraph. It is kept hidden until the Format button shows it, and it is closed together
    ''' with this form.
    ''' </summary>
    Private FormatForm As GraphCustomizationForm
    Private Loading As Boolean
    ''' <summary>
    ''' True only while a chart built by GenerateGraph is on screen. ClearGraph resets it, and both
    ''' ReadUserPreferences and the Format button use it to decide what to do.
    ''' </summary>
    Private GraphCreated As Boolean

    ''' <summary>
    ''' Applied axis selections. They change only through the selection handlers, the Apply button
    ''' or Load, and GenerateGraph reads only these, never the combo boxes directly.
    ''' </summary>
    Private IndependentProperty As GraphProperty
    Private DependentProperty1 As GraphProperty
    Private DependentProperty2 As GraphProperty
    Private UseSecondaryAxis As Boolean
    Private UseStackedGraph As Boolean

    ''' <summary>
    ''' Styling remembered between regenerations. ReadUserPreferences copies it from the current
    ''' chart before the chart is cleared, and the plot methods apply it to the new axes and series.
    ''' </summary>
    Private UserFontName As String
    Private UserFontStyle As FontStyle
    Private UserTitleFontSize As Integer
    Private UserXAxisFontSize As Integer
    Private UserPrimaryYAxisFontSize As Integer
    Private UserPrimaryMarkerColor As Color
    Private UserPrimaryMarkerSize As Integer
    Private UserPrimaryMarkerStyle As MarkerStyle
    Private UserSecondaryYAxisFontSize As Integer
    Private UserSecondaryMarkerColor As Color
    Private UserSecondaryMarkerSize As Integer
    Private UserSecondaryMarkerStyle As MarkerStyle


    ''' <summary>
    ''' Reads the initial selections from the combo boxes and draws the first graph before the form
    ''' is shown. The second dependent property starts out off: it is disabled and unchecked, and
    ''' stacking is unavailable until the secondary axis is checked.
    ''' </summary>
    Private Sub GraphPropertiesForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Loading = True

        SetFonts(Me)

        ' Takes the size the form has after SetFonts as its minimum, so the user can enlarge the
        ' form but never shrink it below that size.
        Me.MinimumSize = Me.Size

        'Initialize form.
        CMB_DependentProperty2.Enabled = False
        CMB_DependentProperty2Units.Enabled = False
        CHK_UseSecondaryAxis.Checked = False
        UseSecondaryAxis = CHK_UseSecondaryAxis.Checked
        CHK_UseStackedGraph.Checked = False
        UseStackedGraph = CHK_UseStackedGraph.Checked
        CHK_UseStackedGraph.Enabled = False

        ' Each GraphProperty gets its display name, the list value used as the index into
        ' PropOutputParams, and the units text, all taken from the matching combo boxes.
        IndependentProperty.Name = CMB_IndependentProperty.AFTListSelectedNameText()
        IndependentProperty.Index = CMB_IndependentProperty.AFTListSelectedValue
        IndependentProperty.Units = CMB_IndependentPropertyUnits.AFTListSelectedNameText()
        DependentProperty1.Name = CMB_DependentProperty1.AFTListSelectedNameText()
        DependentProperty1.Index = CMB_DependentProperty1.AFTListSelectedValue
        DependentProperty1.Units = CMB_DependentProperty1Units.AFTListSelectedNameText()
        DependentProperty2.Name = CMB_DependentProperty2.AFTListSelectedNameText()
        DependentProperty2.Index = CMB_DependentProperty2.AFTListSelectedValue
        DependentProperty2.Units = CMB_DependentProperty2Units.AFTListSelectedNameText()

        ' GenerateGraph runs here while GraphCreated is still False, so ReadUserPreferences
        ' supplies the default styling for this first chart.
        GenerateGraph()

        Loading = False

    End Sub

    ''' <summary>
    ''' Fills the User* style fields that the next chart will use. When a chart exists, the values
    ''' are read back from its title, axes and series, so changes made in the customization form
    ''' carry over. When no chart exists, fixed defaults are used instead. Because ClearGraph resets
    ''' GraphCreated, a regeneration that follows a failed one falls back to the defaults.
    ''' </summary>
    Private Sub ReadUserPreferences()

        Dim Title As Title
        Dim XAxis As Axis
        Dim PrimaryYAxis As Axis
        Dim SecondaryYAxis As Axis
        Dim SeriesPrimary As Series
        Dim SeriesSecondary As Series


        If GraphCreated Then

            'Store current settings for use when changing graphs.
            Title = GRA_Curve.Titles(0)
            XAxis = GRA_Curve.ChartAreas("Primary").AxisX
            PrimaryYAxis = GRA_Curve.ChartAreas("Primary").AxisY
            SeriesPrimary = GRA_Curve.Series("Primary")

            ' The title font supplies the family and style used for every text element of the next
            ' chart. Font sizes are rounded with CInt, which rounds halves to the nearest even
            ' number, so 10.5 becomes 10 and 11.5 becomes 12.
            UserFontName = Title.Font.Name
            UserFontStyle = Title.Font.Style
            UserTitleFontSize = CInt(Title.Font.Size)
            UserXAxisFontSize = CInt(XAxis.TitleFont.Size)
            UserPrimaryYAxisFontSize = CInt(PrimaryYAxis.TitleFont.Size)
            UserPrimaryMarkerColor = SeriesPrimary.MarkerColor
            UserPrimaryMarkerSize = SeriesPrimary.MarkerSize
            UserPrimaryMarkerStyle = SeriesPrimary.MarkerStyle

            ' Series are only ever added under the names Primary and Secondary, so a count above
            ' one means a secondary series exists. When this test fails, the secondary style
            ' fields keep whatever values they held before.
            If CHK_UseSecondaryAxis.Checked AndAlso GRA_Curve.Series.Count > 1 Then

                SeriesSecondary = GRA_Curve.Series("Secondary")

                ' The secondary axis is taken from the "Secondary" area when the existing chart
                ' has one, and from AxisY2 of the primary area otherwise.
                If GRA_Curve.ChartAreas.IndexOf("Secondary") >= 0 Then
                    SecondaryYAxis = GRA_Curve.ChartAreas("Secondary").AxisY
                Else
                    SecondaryYAxis = GRA_Curve.ChartAreas("Primary").AxisY2
                End If

                UserSecondaryYAxisFontSize = CInt(SecondaryYAxis.TitleFont.Size)
                UserSecondaryMarkerColor = SeriesSecondary.MarkerColor
                UserSecondaryMarkerSize = SeriesSecondary.MarkerSize
                UserSecondaryMarkerStyle = SeriesSecondary.MarkerStyle


            End If

        Else

            ' Default styling: a 16-point title, 12-point axis titles, a red primary line and a
            ' blue secondary line, both drawn without markers at size 5.
            UserFontName = "Microsoft Sans Serif"
            UserFontStyle = FontStyle.Regular
            UserTitleFontSize = 16
            UserXAxisFontSize = 12
            UserPrimaryYAxisFontSize = 12
            UserPrimaryMarkerColor = Color.Red
            UserPrimaryMarkerSize = 5
            UserPrimaryMarkerStyle = MarkerStyle.None

            UserSecondaryYAxisFontSize = 12
            UserSecondaryMarkerColor = Color.Blue
            UserSecondaryMarkerSize = 5
            UserSecondaryMarkerStyle = MarkerStyle.None

        End If

    End Sub

    ''' <summary>
    ''' Wraps the chart control in a print document and shows it in a modal preview form. The
    ''' preview form is disposed as soon as the dialog closes.
    ''' </summary>
    Private Sub PrintGraphDialog()

        Dim GraphPrintDocument As GraphPrintDocument
        Dim PrintPreview As PrintPreviewForm

        'Show graph preview dialog.
        GraphPrintDocument = New GraphPrintDocument(GRA_Curve)
        PrintPreview = New PrintPreviewForm(GraphPrintDocument)
        PrintPreview.ShowDialog()
        PrintPreview.Dispose()

    End Sub

    ''' <summary>
    ''' Lets the user pick a file name and image type, then writes the chart in the format that
    ''' matches the file extension. It does nothing in demo mode 1. In EXE_Mode, errors while
    ''' writing do not throw; they are reported through Err.Number after the save.
    ''' </summary>
    Friend Sub SaveGraphDialog()

        Dim OutputFileDialog As SaveFileDialog
        Dim DialogResult As DialogResult
        Dim ExString As String

        'Save the graph to file, if OK was selected.
        If EXE_Mode Then On Error Resume Next

        ' DemoType 1 blocks saving before any dialog is created.
        If DemoType = 1 Then
            'Do not allow saving of output to file in this mode.
            MsgBox("You cannot save graphs to file in Demo Option 1.", vbInformation, AFTAppName)
            Exit Sub
        End If

        'Setup file dialog.
        OutputFileDialog = New SaveFileDialog
        OutputFileDialog.Title = "Save Graph As"
        OutputFileDialog.Filter = "Bitmap (*.bmp, *.dib)|*.bmp;*.dib"
        OutputFileDialog.Filter &= "|Enhanced Metafile (*.emf)|*.emf"
        OutputFileDialog.Filter &= "|GIF (*.gif)|*.gif"
        OutputFileDialog.Filter &= "|JPEG (*.jpg, *.jpeg, *.jpe, *.jfif)|*.jpg;*.jpeg;*.jpe;*.jfif"
        OutputFileDialog.Filter &= "|PNG (*.png)|*.png"
        OutputFileDialog.Filter &= "|TIFF (*.tif, *.tiff)|*.tif;*.tiff"
        OutputFileDialog.Filter &= "|Windows Metafile (*.wmf)|*.wmf"
        OutputFileDialog.DefaultExt = "png"
        OutputFileDialog.FileName = "*.png"
        OutputFileDialog.AddExtension = True

        DialogResult = OutputFileDialog.ShowDialog

        If DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' A result that is neither Cancel nor OK is treated as a failure and no file is written.
        If Not DialogResult = Windows.Forms.DialogResult.OK Then
            MsgBox("An error occurred while saving to file.", vbExclamation, AFTAppName)
            Exit Sub
        End If

        'Write the selected graph type.
        Cursor.Current = Cursors.WaitCursor

        ' Clears any earlier error so that the check after the Select reports only a failure from
        ' SaveImage.
        Err.Clear()
        ' The format comes from the extension of the name the user entered, lowercased, and not
        ' from the filter index. For example, "Plot.JPEG" is saved as JPEG even if the PNG filter
        ' was selected.
        Select Case IO.Path.GetExtension(OutputFileDialog.FileName).ToLower

            Case ".bmp", ".dib"
                GRA_Curve.SaveImage(OutputFileDialog.FileName, Imaging.ImageFormat.Bmp)
            Case ".emf"
                GRA_Curve.SaveImage(OutputFileDialog.FileName, Imaging.ImageFormat.Emf)
            Case ".gif"
                GRA_Curve.SaveImage(OutputFileDialog.FileName, Imaging.ImageFormat.Gif)
            Case ".jpg", ".jpeg", ".jpe", ".jfif"
                GRA_Curve.SaveImage(OutputFileDialog.FileName, Imaging.ImageFormat.Jpeg)
            Case ".png"
                GRA_Curve.SaveImage(OutputFileDialog.FileName, Imaging.ImageFormat.Png)
            Case ".tif", ".tiff"
                GRA_Curve.SaveImage(OutputFileDialog.FileName, Imaging.ImageFormat.Tiff)
            Case ".wmf"
                GRA_Curve.SaveImage(OutputFileDialog.FileName, Imaging.ImageFormat.Wmf)
            ' An extension outside the list gets its own message and nothing is written, and
            ' Err.Number stays zero.
            Case Else
                ExString = "Invalid file extension."
                MsgBox(ExString, vbExclamation, AFTAppName)
        End Select

        Cursor.Current = Cursors.Default

        If Err.Number <> 0 Then MsgBox("An error occurred while saving to file.", vbExclamation, AFTAppName)

    End Sub

    ''' <summary>
    ''' Closes the customization form first, because it holds a reference to this form's chart.
    ''' </summary>
    Private Sub BTN_Close_Click() Handles BTN_Close.Click

        If FormatForm IsNot Nothing Then FormatForm.Close()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Renders the chart as a bitmap into memory and places a Bitmap decoded from that stream on
    ''' the clipboard. The parameters panel is hidden first so it is not covering the chart.
    ''' </summary>
    Private Sub BTN_Copy_Click(sender As Object, e As EventArgs) Handles BTN_Copy.Click

        Dim MS As IO.MemoryStream

        'Copy image to clipboard.
        HideParametersPanel()

        MS = New IO.MemoryStream
        GRA_Curve.SaveImage(MS, Imaging.ImageFormat.Bmp)
        Clipboard.SetImage(New Bitmap(MS))

    End Sub

    ''' <summary>
    ''' Opens the customization form modally when a chart exists. When the form closes,
    ''' ReadUserPreferences copies the new styling into the User* fields so the next regeneration
    ''' keeps it.
    ''' </summary>
    Private Sub BTN_CustomizeGraph_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Format.Click

        'Customize graph.
        HideParametersPanel()

        If GraphCreated Then

            FormatForm.ShowDialog()
            ReadUserPreferences()

        Else
            Dim ExString As String
            ExString = "You must create a graph before customizing it."
            MsgBox(ExString, vbExclamation, AFTAppName)
        End If

    End Sub

    Private Sub BTN_Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Print.Click
        'Print graph.
        HideParametersPanel()
        PrintGraphDialog()
    End Sub

    Private Sub BTN_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Save.Click
        'Save graph.
        HideParametersPanel()
        SaveGraphDialog()
    End Sub

    ''' <summary>
    ''' Rebuilds the chart from the applied selections. The order matters. Styling is captured
    ''' before ClearGraph removes the old chart. The primary series must succeed before a secondary
    ''' is attempted. Title, buttons and customization form are set up only after plotting. If the
    ''' primary plot finds no data, the chart is left empty and GraphCreated stays False.
    ''' </summary>
    Private Sub GenerateGraph()

        Dim SameParameters As Boolean
        Dim ParameterRatio As Double

        'Save current control settings
        ReadUserPreferences()

        'Clear the graph.
        ClearGraph()

        'Check to see if the dependent parameters are the same.  If so, then plot lines with different colors on primary y-axis.
        SameParameters = DependentProperty1.Index = DependentProperty2.Index
        ' ParameterRatio is 1 for two different properties. When both dependent axes show the same
        ' property, it becomes the result of converting one unit of the first axis's units into
        ' the second's, and it is handed to the customization form.
        ParameterRatio = 1

        If SameParameters Then ParameterRatio = ConvertValue(1.0R, PropOutputParams(DependentProperty1.Index).UnitType, DependentProperty1.Units, DependentProperty2.Units)

        'Plot values for primary axis.
        Dim PlottedSecondary As Boolean = False

        ' PlotPrimary shows its own message when nothing was plotted, so a failure here only needs
        ' to clear the partial chart.
        If Not PlotPrimary() Then
            ClearGraph()
            Exit Sub
        End If

        'Plot values for secondary axis, if enabled.
        If UseSecondaryAxis Then PlottedSecondary = PlotSecondary(UseStackedGraph)

        'Set color of axes titles, if using multiple y-axes.
        If Not UseStackedGraph Then
            ' Axis titles are coloured to match their lines only when two Y axes share one area
            ' and show different properties. A stacked chart, or a secondary axis that mirrors the
            ' primary property, keeps the default title colour.
            If PlottedSecondary AndAlso SameParameters = False Then
                GRA_Curve.ChartAreas("Primary").AxisY.TitleForeColor = UserPrimaryMarkerColor
                GRA_Curve.ChartAreas("Primary").AxisY2.TitleForeColor = UserSecondaryMarkerColor
            End If
        End If

        'Add graph title.
        Dim GraphTitle As String

        ' The title has the form "Dep1 & Dep2 vs. Indep (Name = value units)". The second name
        ' appears only when a different secondary property was actually plotted. The value and
        ' units appear only when the main form's first value box is visible.
        GraphTitle = DependentProperty1.Name

        If UseSecondaryAxis Then
            If PlottedSecondary AndAlso SameParameters = False Then GraphTitle &= " & " & DependentProperty2.Name
        End If

        GraphTitle &= " vs. " + IndependentProperty.Name
        GraphTitle &= " (" & MainForm.Property1Name

        If MainForm.TXT_Property1Value1.Visible Then GraphTitle &= " = " & MainForm.Property1Value1.ToString & " " & MainForm.Property1Units

        GraphTitle &= ")"

        ' Titles.Add returns the new Title, so its font can be set in the same statement.
        ' ReadUserPreferences later reads Titles(0) from here.
        GRA_Curve.Titles.Add(GraphTitle).Font = New Font(UserFontName, UserTitleFontSize, UserFontStyle)

        'Enable buttons for print, save graph, and customize graph setup.
        GraphCreated = True

        EnableButtons(True)

        'Create graph customization form.  This form is hidden until user chooses to customize the graph.
        If FormatForm IsNot Nothing Then FormatForm.Dispose()
        ' The previous customization form is disposed and a new one is built for this chart. The
        ' flags and ratio tell it whether a secondary axis exists, whether the areas are stacked,
        ' and whether both axes show the same property.
        FormatForm = New GraphCustomizationForm(GRA_Curve, PlottedSecondary, UseStackedGraph, SameParameters, ParameterRatio)

    End Sub

    ''' <summary>
    ''' Creates the Primary area and series, sets the X axis from the main form's range, and adds
    ''' one point for each calculation whose value for the first dependent property is numeric and
    ''' above the output threshold. It returns False, after showing a message, when no point
    ''' qualifies. Otherwise it fits the Y axis to the plotted values and returns True.
    ''' </summary>
    Private Function PlotPrimary() As Boolean

        Dim PrimaryArea As ChartArea
        Dim PrimarySeries As Series
        Dim PrimaryAxisX As Axis
        Dim PrimaryAxisY As Axis
        Dim RangeUnitType As inputmodeEnum
        Dim RangeIndependentValue As Double
        Dim RangeMaxValue As Double
        Dim RangeIncrement As Double
        Dim Property2Units As String
        Dim RowColFlag As Boolean
        Dim ParameterColIndex As Integer
        Dim DataPoints As Integer
        Dim NumCalcs As Integer
        Dim PrimaryYMin As Double
        Dim PrimaryYMax As Double
        Dim PrimaryYRange As Double
        Dim ParameterValue As Double
        Dim ParameterCellValue As String
        Dim ParameterCell As DataGridViewCell

        'Create X axis and set main plot markers.
        PrimaryArea = GRA_Curve.ChartAreas.Add("Primary")
        PrimarySeries = GRA_Curve.Series.Add("Primary")

        PrimaryAxisX = PrimaryArea.AxisX
        PrimaryAxisX.Title = IndependentProperty.Name
        ' Units are appended in parentheses only for properties whose PropOutputParams entry says
        ' they use units, so a property without units gets its bare name.
        If PropOutputParams(IndependentProperty.Index).UsesUnits Then PrimaryAxisX.Title &= " (" & IndependentProperty.Units & ")"
        PrimaryAxisX.TitleFont = New Font(UserFontName, UserXAxisFontSize, UserFontStyle)

        ' The X limits are the main form's first and second range values, converted from the range
        ' property's units into the units chosen for the independent axis.
        PrimaryAxisX.IsStartedFromZero = False
        ' The converted range ends are used as they are, without rounding. A stacked secondary
        ' area copies these limits.
        PrimaryAxisX.Minimum = ConvertValue(MainForm.Property2Value1, PropOutputParams(MainForm.Property2Type).UnitType, MainForm.Property2Units, IndependentProperty.Units)
        PrimaryAxisX.Maximum = ConvertValue(MainForm.Property2Value2, PropOutputParams(MainForm.Property2Type).UnitType, MainForm.Property2Units, IndependentProperty.Units)
        ' SetAxisInterval divides the X span into five equal steps.
        SetAxisInterval(PrimaryAxisX)

        PrimaryAxisX.LabelStyle.IsEndLabelVisible = True
        PrimaryAxisX.Enabled = AxisEnabled.True

        'Create primary Y axis.
        PrimaryAxisY = PrimaryArea.AxisY
        PrimaryAxisY.Title = DependentProperty1.Name
        If PropOutputParams(DependentProperty1.Index).UsesUnits Then PrimaryAxisY.Title &= " (" & DependentProperty1.Units & ")"
        PrimaryAxisY.TitleFont = New Font(UserFontName, UserPrimaryYAxisFontSize, UserFontStyle)

        PrimaryAxisY.IsStartedFromZero = False
        PrimaryAxisY.LabelStyle.IsEndLabelVisible = True
        PrimaryAxisY.Enabled = AxisEnabled.True

        'Draw the line for the series.
        PrimarySeries.ChartArea = PrimaryArea.Name
        PrimarySeries.ChartType = SeriesChartType.Line
        PrimarySeries.YAxisType = AxisType.Primary
        PrimarySeries.Color = UserPrimaryMarkerColor
        PrimarySeries.MarkerColor = UserPrimaryMarkerColor
        PrimarySeries.MarkerSize = UserPrimaryMarkerSize
        PrimarySeries.MarkerStyle = UserPrimaryMarkerStyle

        'what pts will be calculated
        Property2Units = MainForm.Property2Units
        ' GetRangeSettings supplies the starting independent value and the step between
        ' calculations. Both are converted below into the independent axis units, so each point's
        ' X is start plus step times its calculation position.
        GetRangeSettings(RangeUnitType, RangeIndependentValue, RangeMaxValue, RangeIncrement)

        'convert independentvalue, max, and increment to current independent units
        ConvertIndependentValues(RangeIndependentValue, RangeIncrement, Property2Units)

        ' RowColOrder(1) decides how the grid is laid out. When it is False, RowColFlag is True
        ' and each calculation is a column, with the parameter in a row. Otherwise each
        ' calculation is a row and the parameter is a column. DataGridView.Item takes the column
        ' index first.
        If CType(CompData.OutputData.RowColOrder(1), Boolean) = False Then
            RowColFlag = True
        Else
            RowColFlag = False
        End If

        ' Finds the first shown parameter whose property matches the first dependent property. The
        ' search starts at position 1, so position 0 is never matched. The index stays -1 if
        ' nothing matches.
        ParameterColIndex = -1

        For I As Integer = 1 To CompData.OutputData.ShownParameters.Length - 1
            If CompData.OutputData.ShownParameters(I).PropertyIndex = DependentProperty1.Index Then
                ParameterColIndex = I
                Exit For
            End If
        Next

        'How many points will be calculated??????????????????????????????
        DataPoints = 0
        ' Calculations are numbered from 1 to NumRangeCalcs, and the same number selects the grid
        ' column or row for each one.
        NumCalcs = NumRangeCalcs()

        ' NaN marks "no point yet". The first plotted value seeds both bounds, and later values
        ' widen them.
        PrimaryYMin = Double.NaN
        PrimaryYMax = Double.NaN

        'For each point calculated- graph it
        For RowCol As Integer = 1 To NumCalcs

            If RowColFlag Then
                ParameterCell = MainForm.GRD_Output.Item(RowCol, ParameterColIndex)
            Else
                ParameterCell = MainForm.GRD_Output.Item(ParameterColIndex, RowCol)
            End If

            'Check if parameter value is a number.  If not, then skip this point.
            ParameterCellValue = ParameterCell.Value

            ' Cells whose text does not parse as a finite number are skipped and add no point.
            If Not Double.TryParse(ParameterCellValue, ParameterValue) Then Continue For
            If Double.IsNaN(ParameterValue) Then Continue For
            If Double.IsInfinity(ParameterValue) Then Continue For

            'Skip points that are below threshold (with housekeeper cushion).
            If ParameterValue > GetSpecialOutputFlags(0, True) Then

                'Current point will be graphed- get the units and convert to outputunits if necessary 
                Dim ParameterUnits As String = CompData.OutputData.ShownParameters(ParameterColIndex).Units

                ' The grid value is stored in the units recorded for that shown parameter. It is
                ' converted in place to the units selected for the axis before it is plotted and
                ' before the Y bounds are updated.
                ConvertDependentValue(ParameterValue, ParameterUnits, DependentProperty1)


                ' X is the independent value for this calculation. Values at or below the
                ' threshold add no point, but the step below still advances X, so later points
                ' keep their correct positions.
                PrimarySeries.Points.AddXY(RangeIndependentValue, ParameterValue)
                DataPoints += 1

                If Double.IsNaN(PrimaryYMin) Then PrimaryYMin = ParameterValue
                If Double.IsNaN(PrimaryYMax) Then PrimaryYMax = ParameterValue

                PrimaryYMin = CDbl(Minimum(PrimaryYMin, ParameterValue))
                PrimaryYMax = CDbl(Maximum(PrimaryYMax, ParameterValue))

            End If

            'increment the rangeindependentvalue for the next point
            RangeIndependentValue += RangeIncrement
        Next RowCol

        'If no points were plotted then show message and exit.
        If DataPoints = 0 Then

            MsgBox("There are no data points to plot.", vbExclamation, AFTAppName)
            Return False

        Else

            ' When every plotted value is the same, the bounds are spread by a quarter of the
            ' value on each side so the axis has a nonzero span. For example, all 8 gives 6 to 10,
            ' and all -8 gives -10 to -6. All zeros would stay equal, so they become -0.25 to 0.25
            ' instead.
            If PrimaryYMin = PrimaryYMax Then
                PrimaryYMin -= Abs(PrimaryYMin) / 4
                PrimaryYMax += Abs(PrimaryYMax) / 4
                If PrimaryYMin = 0 AndAlso PrimaryYMax = 0 Then
                    PrimaryYMin -= 0.25
                    PrimaryYMax += 0.25
                End If
            End If

            ' The raw bounds are written to the axis first, and the label format is chosen from
            ' their span.
            PrimaryAxisY.Minimum = PrimaryYMin
            PrimaryAxisY.Maximum = PrimaryYMax

            PrimaryYRange = PrimaryAxisY.Maximum - PrimaryAxisY.Minimum
            PrimaryAxisY.LabelStyle.Format = FindAxisNumberFormat(PrimaryYRange)

            ' Axis properties passed ByRef are copied back when the call returns. SetMinMaxVals
            ' therefore replaces Minimum, Maximum and Interval with rounded values; the literal
            ' minor interval is discarded. For example, data from 20 to 87 ends up as 0 to 100 in
            ' steps of 20.
            SetMinMaxVals(PrimaryAxisY.Minimum, PrimaryAxisY.Maximum, 0.0R, PrimaryAxisY.Interval)

            Return True

        End If

    End Function

    ''' <summary>
    ''' Adds the Secondary series. When stacked is True, the series goes in its own Secondary area
    ''' below the primary area, with a shared X range. Otherwise it goes on AxisY2 of the Primary
    ''' area. When both dependent selections are the same property, no points are added and the
    ''' secondary axis only mirrors the primary limits in the second units. It returns False only
    ''' when a different property yields no plottable value.
    ''' </summary>
    Private Function PlotSecondary(ByVal stacked As Boolean) As Boolean

        Dim SecondarySeries As Series
        Dim AreaSecondary As ChartArea
        Dim SecondaryAxisX As Axis
        Dim SecondaryAxisY As Axis
        Dim SecondaryYMin As Double
        Dim SecondaryYMax As Double
        Dim SecondaryYRange As Double
        Dim AreaPrimary As ChartArea
        Dim RangeUnitType As inputmodeEnum
        Dim RangeIndependentValue As Double
        Dim RangeMaxValue As Double
        Dim RangeIncrement As Double
        Dim Property2Units As String
        Dim RowColFlag As Boolean
        Dim ParameterColIndex As Integer
        Dim DataPoints As Integer
        Dim NumCalcs As Integer
        Dim ParameterValue As Double
        Dim ParameterCellValue As String
        Dim ParameterCell As DataGridViewCell


        'Create series and setup.
        SecondarySeries = GRA_Curve.Series.Add("Secondary")

        'If this is a stacked graph, then add a new area for the secondary y-axis.
        If stacked Then

            ' The new area gets its own X axis. Its title and tick labels take over from the
            ' primary area's, whose X labels are hidden so that only the bottom area shows them.
            AreaSecondary = GRA_Curve.ChartAreas.Add("Secondary")

            'Modify secondary area X Axis
            SecondaryAxisX = AreaSecondary.AxisX

            SecondaryAxisX.IsStartedFromZero = False
            SecondaryAxisX.Minimum = ConvertValue(MainForm.Property2Value1, PropOutputParams(MainForm.Property2Type).UnitType, MainForm.Property2Units, IndependentProperty.Units)
            SecondaryAxisX.Maximum = ConvertValue(MainForm.Property2Value2, PropOutputParams(MainForm.Property2Type).UnitType, MainForm.Property2Units, IndependentProperty.Units)
            SetAxisInterval(SecondaryAxisX)

            SecondaryAxisX.LabelStyle.IsEndLabelVisible = True
            SecondaryAxisX.Enabled = AxisEnabled.True

            'Create secondary Y axis.
            SecondarySeries.YAxisType = AxisType.Primary

            ' In a stacked chart the series uses the primary Y axis of its own area, so AxisY of
            ' the Secondary area is the axis configured below.
            SecondaryAxisY = AreaSecondary.AxisY

            AreaPrimary = GRA_Curve.ChartAreas("Primary")

            ' The limits and interval set a few lines above are replaced by the primary area's.
            ' This gives both X axes the same range and tick spacing.
            SecondaryAxisX.Minimum = AreaPrimary.AxisX.Minimum
            SecondaryAxisX.Maximum = AreaPrimary.AxisX.Maximum
            SecondaryAxisX.Interval = AreaPrimary.AxisX.Interval
            SecondaryAxisX.Title = AreaPrimary.AxisX.Title
            SecondaryAxisX.TitleFont = AreaPrimary.AxisX.TitleFont

            ' AlignWithChartArea lines the primary area's plot rectangle up with the secondary
            ' area, so the two plots share left and right edges.
            AreaPrimary.AxisX.Title = ""
            AreaPrimary.AxisX.LabelStyle.Enabled = False
            AreaPrimary.AlignWithChartArea = AreaSecondary.Name
            AreaPrimary = Nothing

        Else

            ' Without stacking, the secondary axis is AxisY2 of the Primary area, and the series
            ' is switched to that axis.
            AreaSecondary = GRA_Curve.ChartAreas("Primary")

            SecondarySeries.YAxisType = AxisType.Secondary

            SecondaryAxisY = AreaSecondary.AxisY2

        End If

        SecondaryAxisY.Title = DependentProperty2.Name
        If PropOutputParams(DependentProperty2.Index).UsesUnits Then SecondaryAxisY.Title &= " (" & DependentProperty2.Units & ")"
        SecondaryAxisY.TitleFont = New Font(UserFontName, UserSecondaryYAxisFontSize, UserFontStyle)

        SecondaryAxisY.IsStartedFromZero = False
        SecondaryAxisY.LabelStyle.IsEndLabelVisible = True
        SecondaryAxisY.Enabled = AxisEnabled.True

        'Draw the line for the series.
        SecondarySeries.ChartArea = AreaSecondary.Name
        SecondarySeries.ChartType = SeriesChartType.Line
        SecondarySeries.Color = UserSecondaryMarkerColor
        SecondarySeries.MarkerColor = UserSecondaryMarkerColor
        SecondarySeries.MarkerSize = UserSecondaryMarkerSize
        SecondarySeries.MarkerStyle = UserSecondaryMarkerStyle

        ' When both dependent axes show the same property, the secondary Y axis only restates the
        ' primary range in other units, and the series stays empty. With identical units, the
        ' limits and interval are copied as they are.
        If DependentProperty1.Index = DependentProperty2.Index Then

            Dim PrimaryAxisY As Axis

            PrimaryAxisY = GRA_Curve.ChartAreas("Primary").AxisY

            If DependentProperty1.Units = DependentProperty2.Units Then
                SecondaryAxisY.Minimum = PrimaryAxisY.Minimum
                SecondaryAxisY.Maximum = PrimaryAxisY.Maximum
                SecondaryAxisY.Interval = PrimaryAxisY.Interval
            Else
                ' The converted limits are rounded with RoundNumber. The interval is then chosen
                ' so that the secondary axis has as many steps as the primary. For example,
                ' primary 0 to 100 in steps of 20 gives 5 steps, and a converted range of 0 to 250
                ' then gets an interval of 50.
                If PropOutputParams(DependentProperty1.Index).UsesUnits AndAlso PropOutputParams(DependentProperty2.Index).UsesUnits Then
                    SecondaryAxisY.Minimum = ConvertValue(PrimaryAxisY.Minimum, PropOutputParams(DependentProperty1.Index).UnitType, DependentProperty1.Units, DependentProperty2.Units)
                    SecondaryAxisY.Minimum = RoundNumber(SecondaryAxisY.Minimum, 0, 3)
                    SecondaryAxisY.Maximum = ConvertValue(PrimaryAxisY.Maximum, PropOutputParams(DependentProperty1.Index).UnitType, DependentProperty1.Units, DependentProperty2.Units)
                    SecondaryAxisY.Maximum = RoundNumber(SecondaryAxisY.Maximum, 0, 3)
                End If

                Dim NumIntervals As Double

                NumIntervals = CDbl((PrimaryAxisY.Maximum - PrimaryAxisY.Minimum) / PrimaryAxisY.Interval)
                SecondaryAxisY.Interval = (SecondaryAxisY.Maximum - SecondaryAxisY.Minimum) / NumIntervals
            End If
            PrimaryAxisY = Nothing

        Else

            Property2Units = MainForm.Property2Units
            ' From here on the steps repeat PlotPrimary's loop for the second dependent property:
            ' the same grid layout, threshold and X stepping, with each value converted into the
            ' second dependent property's units.
            GetRangeSettings(RangeUnitType, RangeIndependentValue, RangeMaxValue, RangeIncrement)

            'convert independentvalue, max, and increment to current independent units
            ConvertIndependentValues(RangeIndependentValue, RangeIncrement, Property2Units)

            If CType(CompData.OutputData.RowColOrder(1), Boolean) = False Then
                RowColFlag = True
            Else
                RowColFlag = False
            End If

            ' As in PlotPrimary, the search starts at position 1 and keeps the first match, or -1
            ' when the property is not among the shown parameters.
            ParameterColIndex = -1

            For I As Integer = 1 To CompData.OutputData.ShownParameters.Length - 1
                If CompData.OutputData.ShownParameters(I).PropertyIndex = DependentProperty2.Index Then
                    ParameterColIndex = I
                    Exit For
                End If
            Next

            'How many points will be calculated??????????????????????????????
            DataPoints = 0
            NumCalcs = NumRangeCalcs()

            'For each point calculated- graph it
            SecondaryYMin = Double.NaN
            SecondaryYMax = Double.NaN

            For RowCol As Integer = 1 To NumCalcs

                If RowColFlag Then
                    ParameterCell = MainForm.GRD_Output.Item(RowCol, ParameterColIndex)
                Else
                    ParameterCell = MainForm.GRD_Output.Item(ParameterColIndex, RowCol)
                End If

                ParameterCellValue = ParameterCell.Value

                'Check if parameter value is a number.  If not, then skip this point.
                If Not Double.TryParse(ParameterCellValue, ParameterValue) Then Continue For
                If Double.IsNaN(ParameterValue) Then Continue For
                If Double.IsInfinity(ParameterValue) Then Continue For

                'Skip points that are below threshold (with housekeeper cushion).
                If ParameterValue > GetSpecialOutputFlags(0, True) Then

                    'Current point will be graphed- get the units and convert to outputunits if necessary 
                    Dim ParameterUnits As String = CompData.OutputData.ShownParameters(ParameterColIndex).Units

                    ConvertDependentValue(ParameterValue, ParameterUnits, DependentProperty2)

                    SecondarySeries.Points.AddXY(RangeIndependentValue, ParameterValue)
                    DataPoints += 1

                    If Double.IsNaN(SecondaryYMin) Then SecondaryYMin = ParameterValue
                    If Double.IsNaN(SecondaryYMax) Then SecondaryYMax = ParameterValue

                    SecondaryYMin = CDbl(Minimum(SecondaryYMin, ParameterValue))
                    SecondaryYMax = CDbl(Maximum(SecondaryYMax, ParameterValue))

                End If

                'increment the rangeindependentvalue for the next point
                RangeIndependentValue += RangeIncrement
            Next RowCol


            ' No plottable value disables the secondary axis and returns False. GenerateGraph then
            ' leaves the second name out of the title and skips the title colouring.
            If DataPoints = 0 Then

                'No points were plotted.
                SecondaryAxisY.Enabled = AxisEnabled.False
                Return False

            Else

                ' Same widening rule as the primary axis: equal bounds spread by a quarter of
                ' their size, or by 0.25 when both are zero.
                If SecondaryYMin = SecondaryYMax Then
                    SecondaryYMin -= Abs(SecondaryYMin) / 4
                    SecondaryYMax += Abs(SecondaryYMax) / 4
                    If SecondaryYMin = 0 AndAlso SecondaryYMax = 0 Then
                        SecondaryYMin -= 0.25
                        SecondaryYMax += 0.25
                    End If
                End If

                SecondaryAxisY.Minimum = SecondaryYMin
                SecondaryAxisY.Maximum = SecondaryYMax

                SecondaryYRange = SecondaryAxisY.Maximum - SecondaryAxisY.Minimum
                SecondaryAxisY.LabelStyle.Format = FindAxisNumberFormat(SecondaryYRange)

                ' A stacked area has its own gridlines, so SetMinMaxVals sets its interval as well
                ' as its limits.
                If stacked = True Then

                    SetMinMaxVals(SecondaryAxisY.Minimum, SecondaryAxisY.Maximum, 0.0R, SecondaryAxisY.Interval)

                Else

                    ' On a shared area, only the rounded limits are kept, because the interval is
                    ' passed as a literal and discarded. The interval is then derived from the
                    ' primary axis's step count, so both axes' ticks fall on the same gridlines.
                    ' For example, 5 primary steps and secondary limits of 0 to 8 give an interval
                    ' of 1.6.
                    SetMinMaxVals(SecondaryAxisY.Minimum, SecondaryAxisY.Maximum, 0.0R, 0.0R)

                    With GRA_Curve.ChartAreas("Primary").AxisY

                        Dim NumIntervals As Double

                        NumIntervals = (.Maximum - .Minimum) / .Interval
                        SecondaryAxisY.Interval = (SecondaryAxisY.Maximum - SecondaryAxisY.Minimum) / NumIntervals

                    End With

                End If

            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Converts the range start and step, both ByRef, from the range property's units into the
    ''' independent axis units. Properties not listed here are left unchanged.
    ''' </summary>
    Private Sub ConvertIndependentValues(ByRef rangeValue As Double, ByRef rangeIncrement As Double, ByVal rangeUnits As String)

        'convert independentvalue, max, and increment to current independent units
        Select Case IndependentProperty.Index

            Case propertyEnum.propertyPressure
                rangeValue = ConvertPressure(rangeValue, rangeUnits, IndependentProperty.Units)
                rangeIncrement = ConvertPressure(rangeIncrement, rangeUnits, IndependentProperty.Units)

            Case propertyEnum.propertyTemperature
                ' The start is a temperature, so it goes through ConvertTemperature. The step is a
                ' difference between temperatures, so it is only scaled by the delta factors to
                ' and from a common delta unit, without the scale's zero offset.
                rangeValue = ConvertTemperature(rangeValue, rangeUnits, IndependentProperty.Units, False)
                rangeIncrement *= Convert_To_DeltaRankine(rangeUnits) * Convert_From_DeltaRankine(IndependentProperty.Units)

            Case propertyEnum.propertyDensity

                ' For these properties, one factor converts to a common base unit and a second
                ' converts from it. Their product scales the start and the step alike.
                Dim convFactor As Double = Convert_To_lbm_ft3(rangeUnits) * Convert_From_lbm_ft3(IndependentProperty.Units)
                rangeValue *= convFactor
                rangeIncrement *= convFactor

            Case propertyEnum.propertySpecificVolume

                Dim convFactor As Double = Convert_To_ft3_lbm(rangeUnits) * Convert_From_ft3_lbm(IndependentProperty.Units)
                rangeValue *= convFactor
                rangeIncrement *= convFactor

            Case propertyEnum.propertyEnthalpy, propertyEnum.propertyInternalEnergy

                Dim convFactor As Double = Convert_To_Btu_p_lbm(rangeUnits) * Convert_From_Btu_p_lbm(IndependentProperty.Units)
                rangeValue *= convFactor
                rangeIncrement *= convFactor

            Case propertyEnum.propertyEntropy

                Dim convFactor As Double = Convert_To_Btu_p_lbm_R(rangeUnits) * Convert_From_Btu_p_lbm_R(IndependentProperty.Units)
                rangeValue *= convFactor
                rangeIncrement *= convFactor

        End Select

    End Sub

    ''' <summary>
    ''' Converts one plotted value, ByRef, from the grid parameter's units into the units chosen for
    ''' the given axis. Pressure-like and temperature-like properties use their dedicated
    ''' conversions. The others multiply by a to-base factor and a from-base factor. Any property
    ''' without a case here keeps its value unchanged.
    ''' </summary>
    Private Sub ConvertDependentValue(ByRef yValue As Double, ByVal parameterUnits As String, ByVal dependentProperty As GraphProperty)

        Select Case dependentProperty.Index

            Case propertyEnum.propertyPressure, propertyEnum.propertyBulkModulus, propertyEnum.propertyVaporPressure
                yValue = ConvertPressure(yValue, parameterUnits, dependentProperty.Units)

            Case propertyEnum.propertyTemperature, propertyEnum.propertyTempSat
                yValue = ConvertTemperature(yValue, parameterUnits, dependentProperty.Units, False)

            Case propertyEnum.propertyDensity
                yValue *= (Convert_To_lbm_ft3(parameterUnits) * Convert_From_lbm_ft3(dependentProperty.Units))

            Case propertyEnum.propertySpecificVolume
                yValue *= (Convert_To_ft3_lbm(parameterUnits) * Convert_From_ft3_lbm(dependentProperty.Units))

            Case propertyEnum.propertyEnthalpy, propertyEnum.propertyInternalEnergy
                yValue *= (Convert_To_Btu_p_lbm(parameterUnits) * Convert_From_Btu_p_lbm(dependentProperty.Units))

            Case propertyEnum.propertyEntropy, propertyEnum.propertyCp, propertyEnum.propertyCv
                yValue *= (Convert_To_Btu_p_lbm_R(parameterUnits) * Convert_From_Btu_p_lbm_R(dependentProperty.Units))

            Case propertyEnum.propertyViscosity
                yValue *= (Convert_To_lbm_p_sec_ft(parameterUnits) * Convert_From_lbm_p_sec_ft(dependentProperty.Units))

            Case propertyEnum.propertyThermalConductivity
                yValue *= (Convert_To_Btu_p_hr_ft_R(parameterUnits) * Convert_From_Btu_p_hr_ft_R(dependentProperty.Units))

            Case propertyEnum.propertySonicVelocity
                yValue *= (Convert_to_FPS(parameterUnits) * Convert_From_FPS(dependentProperty.Units))

            Case propertyEnum.propertyKinematicViscosity
                yValue *= (Convert_To_Centistoke(parameterUnits) * Convert_From_Centistoke(dependentProperty.Units))

        End Select

    End Sub

    ''' <summary>
    ''' Sets the tick step to one fifth of the span. For example, limits of 300 and 500 give a step
    ''' of 40.
    ''' </summary>
    Private Sub SetAxisInterval(ByVal axis As Axis)
        axis.Interval = (axis.Maximum - axis.Minimum) / 5
    End Sub

    ''' <summary>
    ''' Applies a new independent property at once. The units list is reloaded for that property and
    ''' preselected to the preferred units for its unit type. For a property without units, the
    ''' units text is blank and the list is disabled. The chart itself changes only when Apply is
    ''' pressed.
    ''' </summary>
    Private Sub CMB_IndependentProperty_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_IndependentProperty.SelectionChangeCommitted

        'Store current control settings.
        IndependentProperty.Index = CMB_IndependentProperty.AFTListSelectedValue
        IndependentProperty.Name = CMB_IndependentProperty.AFTListSelectedNameText

        LoadStateUnits(CMB_IndependentProperty, CMB_IndependentPropertyUnits)

        If PropOutputParams(IndependentProperty.Index).UsesUnits Then

            CMB_IndependentPropertyUnits.AFTListSetSelectedItem(CompData.ParameterData.PreferredUnits(PropOutputParams(IndependentProperty.Index).UnitType))
            IndependentProperty.Units = CMB_IndependentPropertyUnits.AFTListSelectedNameText
            CMB_IndependentPropertyUnits.Enabled = True
        Else
            IndependentProperty.Units = ""
            CMB_IndependentPropertyUnits.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same handling as for the independent property, but for the first dependent axis.
    ''' </summary>
    Private Sub CMB_DependentProperty1_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_DependentProperty1.SelectionChangeCommitted

        DependentProperty1.Index = CMB_DependentProperty1.AFTListSelectedValue
        DependentProperty1.Name = CMB_DependentProperty1.AFTListSelectedNameText

        LoadStateUnits(CMB_DependentProperty1, CMB_DependentProperty1Units)

        If PropOutputParams(DependentProperty1.Index).UsesUnits Then

            CMB_DependentProperty1Units.AFTListSetSelectedItem(CompData.ParameterData.PreferredUnits(PropOutputParams(DependentProperty1.Index).UnitType))
            DependentProperty1.Units = CMB_DependentProperty1Units.AFTListSelectedNameText
            CMB_DependentProperty1Units.Enabled = True
        Else
            DependentProperty1.Units = ""
            CMB_DependentProperty1Units.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same handling for the second dependent axis. Its units list is enabled here even while the
    ''' secondary axis checkbox is off.
    ''' </summary>
    Private Sub CMB_DependentProperty2_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_DependentProperty2.SelectionChangeCommitted

        DependentProperty2.Index = CMB_DependentProperty2.AFTListSelectedValue
        DependentProperty2.Name = CMB_DependentProperty2.AFTListSelectedNameText

        LoadStateUnits(CMB_DependentProperty2, CMB_DependentProperty2Units)

        If PropOutputParams(DependentProperty2.Index).UsesUnits Then

            CMB_DependentProperty2Units.AFTListSetSelectedItem(CompData.ParameterData.PreferredUnits(PropOutputParams(DependentProperty2.Index).UnitType))
            DependentProperty2.Units = CMB_DependentProperty2Units.AFTListSelectedNameText
            CMB_DependentProperty2Units.Enabled = True

        Else
            DependentProperty2.Units = ""
            CMB_DependentProperty2Units.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Removes every area, series and title, so each regeneration starts from an empty chart. It
    ''' also marks that no chart exists and disables print, save and copy.
    ''' </summary>
    Private Sub ClearGraph()

        'Remove all areas and series from main chart.
        GRA_Curve.ChartAreas.Clear()
        GRA_Curve.Series.Clear()
        GRA_Curve.Titles.Clear()

        GraphCreated = False
        EnableButtons(False)

    End Sub

    ''' <summary>
    ''' Print, save and copy are switched together. The Format button is not included; its handler
    ''' checks GraphCreated instead.
    ''' </summary>
    Private Sub EnableButtons(ByVal enabled As Boolean)

        BTN_Print.Enabled = enabled
        BTN_Save.Enabled = enabled
        BTN_Copy.Enabled = enabled

    End Sub

    ''' <summary>
    ''' The secondary property list and the stacking option depend on this checkbox. The secondary
    ''' units list is enabled only when the current second property has units. The template sketch
    ''' is then redrawn to show or hide the right-hand axis.
    ''' </summary>
    Private Sub CHK_UseSecondaryAxis_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHK_UseSecondaryAxis.CheckedChanged
        'Enable or disable the selection of the secondary dependent property in response to the check box.
        If CHK_UseSecondaryAxis.Checked Then
            CMB_DependentProperty2.Enabled = True
            CMB_DependentProperty2Units.Enabled = Not String.IsNullOrWhiteSpace(DependentProperty2.Units)
            CHK_UseStackedGraph.Enabled = True
        Else
            CMB_DependentProperty2.Enabled = False
            CMB_DependentProperty2Units.Enabled = False
            CHK_UseStackedGraph.Enabled = False
        End If

        PaintGraphTemplate()

    End Sub

    ''' <summary>
    ''' Rounds the axis limits outward to readable values and chooses the step between major ticks.
    ''' The minimum, maximum and both intervals are returned ByRef. While the method runs,
    ''' majorInterval holds a step count; the final block turns it into a step size. Each limit's
    ''' magnitude is the power of ten at or below its absolute value, signed like the limit. The
    ''' limit divided by its magnitude is then rounded through the ladder 1, 1.2, 1.5, 2, 3, 4, 5,
    ''' 6, 8, 10, and the step count is picked from the resulting span.
    ''' </summary>
    Private Sub SetMinMaxVals(ByRef minimumValue As Double, ByRef maximumValue As Double, ByRef minorInterval As Double, ByRef majorInterval As Double)

        'Finds the appropriate min and max Y-axis values and intervals for the graphs
        'minimumValue and maximumValue are returned different than the original values if need be
        'follow steps used in excel 2007 to determine axis scale

        Dim range As Double
        Dim expectedMinimumValue As Double
        Dim expectedMaximumValue As Double
        Dim maximumMagnitude As Double
        Dim minimumMagnitude As Double

        range = maximumValue - minimumValue

        majorInterval = 4.0R

        ' AndAlso binds tighter than OrElse. This branch therefore handles a non-negative minimum
        ' smaller than the range, or an equal positive pair. In both cases the axis starts at zero
        ' and only the maximum is rounded.
        If range > minimumValue AndAlso minimumValue >= 0 OrElse minimumValue = maximumValue AndAlso minimumValue > 0 Then

            expectedMinimumValue = 0
            ' Int floors the base-10 logarithm, so 87 gives 10^1 = 10, and 0.05 gives 10^-2 =
            ' 0.01.
            expectedMaximumValue = (10 ^ (Int(Math.Log(Math.Abs(maximumValue)) / Math.Log(10)))) * Math.Sign(maximumValue)

            ' The ratio lies between 1 and 10. For example, 87 / 10 = 8.7 falls to Case Else,
            ' which gives a maximum of 100 and 5 steps. The final block then makes the step 20,
            ' for an axis of 0 to 100.
            Select Case Math.Abs(maximumValue / expectedMaximumValue)

                Case Is <= 1.0
                    expectedMaximumValue *= 1.0
                    majorInterval = 5.0

                Case Is <= 1.2
                    expectedMaximumValue *= 1.2
                    majorInterval = 6.0

                Case Is <= 1.5
                    expectedMaximumValue *= 1.5
                    majorInterval = 3.0

                Case Is <= 2.0
                    expectedMaximumValue *= 2.0
                    majorInterval = 4.0

                Case Is <= 3.0
                    expectedMaximumValue *= 3.0
                    majorInterval = 6.0

                Case Is <= 4.0
                    expectedMaximumValue *= 4.0
                    majorInterval = 4.0

                Case Is <= 5.0
                    expectedMaximumValue *= 5.0
                    majorInterval = 5.0

                Case Is <= 6.0
                    expectedMaximumValue *= 6.0
                    majorInterval = 6.0

                Case Is <= 8.0
                    expectedMaximumValue *= 8.0
                    majorInterval = 4.0

                Case Else
                    expectedMaximumValue *= 10
                    majorInterval = 5.0

            End Select

            'expectedminimum value = 0 and expectedMax has been determined
        ElseIf range > Math.Abs(maximumValue) And maximumValue <= 0 Then

            ' Mirror case for data that lies entirely at or below zero with a wide enough range:
            ' the axis ends at zero and the minimum is rounded away from zero. For example, -87 to
            ' -20 gives -100 to 0 in 4 steps of 25.
            expectedMaximumValue = 0
            expectedMinimumValue = (10 ^ (Int(Math.Log(Math.Abs(minimumValue)) / Math.Log(10)))) * Math.Sign(minimumValue)

            Select Case Math.Abs(minimumValue / expectedMinimumValue)

                Case Is < 1.2
                    expectedMinimumValue *= 1.2
                    majorInterval = 6.0

                Case Is < 1.5
                    expectedMinimumValue *= 1.5
                    majorInterval = 3.0

                Case Is < 2.0
                    expectedMinimumValue *= 2.0
                    majorInterval = 4.0

                Case Is < 3.0
                    expectedMinimumValue *= 3.0
                    majorInterval = 6.0

                Case Is < 4.0
                    expectedMinimumValue *= 4.0
                    majorInterval = 4.0

                Case Is < 5.0
                    expectedMinimumValue *= 5.0
                    majorInterval = 5.0

                Case Is < 6.0
                    expectedMinimumValue *= 6.0
                    majorInterval = 6.0

                Case Is < 8.0
                    expectedMinimumValue *= 8.0
                    majorInterval = 4.0

                Case Else
                    expectedMinimumValue *= 10.0
                    majorInterval = 4.0

            End Select

        Else

            ' The remaining cases are narrow ranges away from zero and ranges that straddle zero.
            ' They are handled by comparing the magnitudes of the two ends.
            maximumMagnitude = (10 ^ (Int(Math.Log(Math.Abs(maximumValue)) / Math.Log(10)))) * Math.Sign(maximumValue)
            minimumMagnitude = (10 ^ (Int(Math.Log(Math.Abs(minimumValue)) / Math.Log(10)))) * Math.Sign(minimumValue)

            ' Equal magnitudes mean both ends share a sign and a power of ten, such as 50 and 60.
            If maximumMagnitude = minimumMagnitude Then

                Select Case Math.Abs(maximumValue / maximumMagnitude)

                    Case Is < 1.2 : expectedMaximumValue = 1.2 * maximumMagnitude
                    Case Is < 1.5 : expectedMaximumValue = 1.5 * maximumMagnitude
                    Case Is < 2.0 : expectedMaximumValue = 2.0 * maximumMagnitude
                    Case Is < 3.0 : expectedMaximumValue = 3.0 * maximumMagnitude
                    Case Is < 4.0 : expectedMaximumValue = 4.0 * maximumMagnitude
                    Case Is < 5.0 : expectedMaximumValue = 5.0 * maximumMagnitude
                    Case Is < 6.0 : expectedMaximumValue = 6.0 * maximumMagnitude
                    Case Is < 8.0 : expectedMaximumValue = 8.0 * maximumMagnitude
                    Case Else : expectedMaximumValue = 10.0 * maximumMagnitude

                End Select

                ' For a positive pair, the minimum is rounded down one rung and the maximum up one
                ' rung. The span is then matched against multiples of the magnitude to pick the
                ' step count. For example, 50 to 60 gives 50 and 80, and a span of 30 = 3.0 × 10
                ' gives 6 steps of 5.
                If minimumValue > 0 Then

                    Select Case Math.Abs(minimumValue / minimumMagnitude)

                        Case Is < 1.2 : expectedMinimumValue = 1.0 * minimumMagnitude
                        Case Is < 1.5 : expectedMinimumValue = 1.2 * minimumMagnitude
                        Case Is < 2.0 : expectedMinimumValue = 1.5 * minimumMagnitude
                        Case Is < 3.0 : expectedMinimumValue = 2.0 * minimumMagnitude
                        Case Is < 4.0 : expectedMinimumValue = 3.0 * minimumMagnitude
                        Case Is < 5.0 : expectedMinimumValue = 4.0 * minimumMagnitude
                        Case Is < 6.0 : expectedMinimumValue = 5.0 * minimumMagnitude
                        Case Is < 8.0 : expectedMinimumValue = 6.0 * minimumMagnitude
                        Case Else : expectedMinimumValue = 8.0 * minimumMagnitude

                    End Select

                    ' Each test compares the rounded span with a multiple of the magnitude within
                    ' NearRealNumbers' tolerance. The first match wins, and 4 steps is the
                    ' fallback.
                    If NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 0.2 * maximumMagnitude) = True Then

                        majorInterval = 4.0

                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 0.3 * maximumMagnitude) = True Then

                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 0.5 * maximumMagnitude) = True Then

                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 0.8 * maximumMagnitude) = True Then

                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 1.0 * maximumMagnitude) = True Then

                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 1.5 * maximumMagnitude) = True Then

                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 1.8 * maximumMagnitude) = True Then

                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 2.0 * maximumMagnitude) = True Then

                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 2.5 * maximumMagnitude) = True Then

                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 3.0 * maximumMagnitude) = True Then

                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 4.0 * maximumMagnitude) = True Then

                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 5.0 * maximumMagnitude) = True Then

                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 6.0 * maximumMagnitude) = True Then

                        majorInterval = 6.0
                    Else

                        majorInterval = 4.0

                    End If

                ElseIf Math.Abs(minimumValue) < maximumValue And maximumValue > 0 Then

                    ' For these cases the minimum is rounded away from zero on the same ladder as
                    ' the maximum. The step count then comes from how the rounded maximum compares
                    ' with its magnitude.
                    Select Case Math.Abs(minimumValue / minimumMagnitude)

                        Case Is < 1.2 : expectedMinimumValue = 1.2 * minimumMagnitude
                        Case Is < 1.5 : expectedMinimumValue = 1.5 * minimumMagnitude
                        Case Is < 2.0 : expectedMinimumValue = 2.0 * minimumMagnitude
                        Case Is < 3.0 : expectedMinimumValue = 3.0 * minimumMagnitude
                        Case Is < 4.0 : expectedMinimumValue = 4.0 * minimumMagnitude
                        Case Is < 5.0 : expectedMinimumValue = 5.0 * minimumMagnitude
                        Case Is < 6.0 : expectedMinimumValue = 6.0 * minimumMagnitude
                        Case Is < 8.0 : expectedMinimumValue = 8.0 * minimumMagnitude
                        Case Else : expectedMinimumValue = 10.0 * minimumMagnitude

                    End Select

                    ' A rounded maximum of 1.2 times the magnitude is split into 12 steps, and 8
                    ' times the magnitude into 8, so each step stays a round fraction of the
                    ' magnitude.
                    If NearRealNumbers(expectedMaximumValue, maximumMagnitude) = True Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 1.2 * maximumMagnitude) = True Then
                        majorInterval = 12.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 1.5 * maximumMagnitude) = True Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 2.0 * maximumMagnitude) = True Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 3.0 * maximumMagnitude) = True Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 4.0 * maximumMagnitude) = True Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 5.0 * maximumMagnitude) = True Then
                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 6.0 * maximumMagnitude) = True Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 8.0 * maximumMagnitude) = True Then
                        majorInterval = 8.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 10.0 * maximumMagnitude) = True Then
                        majorInterval = 5.0
                    Else

                        majorInterval = 4.0
                    End If

                ElseIf Math.Abs(minimumValue) > Math.Abs(maximumValue) And maximumValue > 0 Then

                    ' Here the minimum dominates. Its rounded value is mirrored to set the
                    ' maximum, so the axis is symmetric about zero before the final block
                    ' recomputes the lower limit.
                    Select Case Math.Abs(minimumValue / minimumMagnitude)

                        Case Is < 1.2 : expectedMinimumValue = 1.2 * minimumMagnitude
                        Case Is < 1.5 : expectedMinimumValue = 1.5 * minimumMagnitude
                        Case Is < 2.0 : expectedMinimumValue = 2.0 * minimumMagnitude
                        Case Is < 3.0 : expectedMinimumValue = 3.0 * minimumMagnitude
                        Case Is < 4.0 : expectedMinimumValue = 4.0 * minimumMagnitude
                        Case Is < 5.0 : expectedMinimumValue = 5.0 * minimumMagnitude
                        Case Is < 6.0 : expectedMinimumValue = 6.0 * minimumMagnitude
                        Case Is < 8.0 : expectedMinimumValue = 8.0 * minimumMagnitude
                        Case Else : expectedMinimumValue = 10.0 * minimumMagnitude

                    End Select


                    ' Mirroring sets the positive end from the larger negative end.
                    expectedMaximumValue = -expectedMinimumValue

                    If NearRealNumbers(expectedMaximumValue, maximumMagnitude) Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 1.2 * maximumMagnitude) Then
                        majorInterval = 12.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 1.5 * maximumMagnitude) Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 2.0 * maximumMagnitude) Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 3.0 * maximumMagnitude) Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 4.0 * maximumMagnitude) Then
                        majorInterval = 8.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 5.0 * maximumMagnitude) Then
                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 6.0 * maximumMagnitude) Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 8.0 * maximumMagnitude) Then
                        majorInterval = 8.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 10.0 * maximumMagnitude) Then
                        majorInterval = 5.0
                    Else
                        majorInterval = 4.0
                    End If

                Else

                    Select Case Math.Abs(minimumValue / minimumMagnitude)

                        Case Is < 1.2 : expectedMinimumValue = 1.2 * minimumMagnitude
                        Case Is < 1.5 : expectedMinimumValue = 1.5 * minimumMagnitude
                        Case Is < 2.0 : expectedMinimumValue = 2.0 * minimumMagnitude
                        Case Is < 3.0 : expectedMinimumValue = 3.0 * minimumMagnitude
                        Case Is < 4.0 : expectedMinimumValue = 4.0 * minimumMagnitude
                        Case Is < 5.0 : expectedMinimumValue = 5.0 * minimumMagnitude
                        Case Is < 6.0 : expectedMinimumValue = 6.0 * minimumMagnitude
                        Case Is < 8.0 : expectedMinimumValue = 8.0 * minimumMagnitude
                        Case Else : expectedMinimumValue = 10.0 * minimumMagnitude

                    End Select

                    ' In this case the maximum is rounded down one rung, toward zero for negative
                    ' values. The span is then measured from the rounded minimum.
                    Select Case Math.Abs(maximumValue / maximumMagnitude)

                        Case Is < 1.2 : expectedMaximumValue = 1.0 * maximumMagnitude
                        Case Is < 1.5 : expectedMaximumValue = 1.2 * maximumMagnitude
                        Case Is < 2.0 : expectedMaximumValue = 1.5 * maximumMagnitude
                        Case Is < 3.0 : expectedMaximumValue = 2.0 * maximumMagnitude
                        Case Is < 4.0 : expectedMaximumValue = 3.0 * maximumMagnitude
                        Case Is < 5.0 : expectedMaximumValue = 4.0 * maximumMagnitude
                        Case Is < 6.0 : expectedMaximumValue = 5.0 * maximumMagnitude
                        Case Is < 8.0 : expectedMaximumValue = 6.0 * maximumMagnitude
                        Case Else : expectedMaximumValue = 8.0 * maximumMagnitude

                    End Select

                    ' Matches the span from the rounded maximum to the rounded minimum against
                    ' multiples of the maximum's magnitude; the first match sets the step count.
                    If NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 0.2 * maximumMagnitude) = True Then

                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 0.3 * maximumMagnitude) = True Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 0.5 * maximumMagnitude) = True Then
                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 0.8 * maximumMagnitude) = True Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 1.0 * maximumMagnitude) = True Then
                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 1.5 * maximumMagnitude) = True Then
                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 1.8 * maximumMagnitude) = True Then
                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 2.0 * maximumMagnitude) = True Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 2.5 * maximumMagnitude) = True Then
                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 3.0 * maximumMagnitude) = True Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 4.0 * maximumMagnitude) = True Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 5.0 * maximumMagnitude) = True Then
                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 6.0 * maximumMagnitude) = True Then
                        majorInterval = 6.0
                    Else
                        majorInterval = 4.0

                    End If
                End If

            Else

                ' Different magnitudes, as in 80 to 150 or -5 to 80. The maximum is first rounded
                ' up one rung on the ladder.
                Select Case Math.Abs(maximumValue / maximumMagnitude)

                    Case Is < 1.2 : expectedMaximumValue = 1.2 * maximumMagnitude
                    Case Is < 1.5 : expectedMaximumValue = 1.5 * maximumMagnitude
                    Case Is < 2.0 : expectedMaximumValue = 2.0 * maximumMagnitude
                    Case Is < 3.0 : expectedMaximumValue = 3.0 * maximumMagnitude
                    Case Is < 4.0 : expectedMaximumValue = 4.0 * maximumMagnitude
                    Case Is < 5.0 : expectedMaximumValue = 5.0 * maximumMagnitude
                    Case Is < 6.0 : expectedMaximumValue = 6.0 * maximumMagnitude
                    Case Is < 8.0 : expectedMaximumValue = 8.0 * maximumMagnitude
                    Case Else : expectedMaximumValue = 10.0 * maximumMagnitude

                End Select


                ' A positive pair of different magnitudes. The minimum is rounded down, and the
                ' span is matched against multiples of the smaller magnitude. For example, 80 to
                ' 150 gives 80 and 200, and a span of 120 = 12 × 10 gives 6 steps of 20.
                If minimumValue > 0 Then

                    Select Case Math.Abs(minimumValue / minimumMagnitude)

                        Case Is < 1.2 : expectedMinimumValue = 1.0 * minimumMagnitude
                        Case Is < 1.5 : expectedMinimumValue = 1.2 * minimumMagnitude
                        Case Is < 2.0 : expectedMinimumValue = 1.5 * minimumMagnitude
                        Case Is < 3.0 : expectedMinimumValue = 2.0 * minimumMagnitude
                        Case Is < 4.0 : expectedMinimumValue = 3.0 * minimumMagnitude
                        Case Is < 5.0 : expectedMinimumValue = 4.0 * minimumMagnitude
                        Case Is < 6.0 : expectedMinimumValue = 5.0 * minimumMagnitude
                        Case Is < 8.0 : expectedMinimumValue = 6.0 * minimumMagnitude
                        Case Else : expectedMinimumValue = 8.0 * minimumMagnitude

                    End Select

                    ' The first close match among these multiples sets the step count, and 4 steps
                    ' is the fallback.
                    If NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 2.0 * minimumMagnitude) Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 4.0 * minimumMagnitude) Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 5.0 * minimumMagnitude) Then
                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 6.0 * minimumMagnitude) Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 7.0 * minimumMagnitude) Then
                        majorInterval = 7.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 9.0 * minimumMagnitude) Then
                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMaximumValue - expectedMinimumValue, 12.0 * minimumMagnitude) Then
                        majorInterval = 6.0
                    Else

                        majorInterval = 4.0
                    End If

                ElseIf Math.Abs(minimumValue) < maximumValue And maximumValue > 0 Then

                    'change minimum to multiple of maximumValue

                    expectedMinimumValue = -expectedMaximumValue

                    ' For a range that straddles zero, the step count depends only on the rounded
                    ' maximum. The negative end is set later, in the final block. For example, -5
                    ' to 80 gives a rounded maximum of 100 = 10 × 10 and 5 steps.
                    If NearRealNumbers(expectedMaximumValue, maximumMagnitude) Then
                        majorInterval = 2.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 1.2 * maximumMagnitude) Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 1.5 * maximumMagnitude) Then
                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 2.0 * maximumMagnitude) Then
                        majorInterval = 2.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 3.0 * maximumMagnitude) Then
                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 4.0 * maximumMagnitude) Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 5.0 * maximumMagnitude) Then
                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 6.0 * maximumMagnitude) Then
                        majorInterval = 3.0

                    ElseIf NearRealNumbers(expectedMaximumValue, 8.0 * maximumMagnitude) Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 10.0 * maximumMagnitude) Then
                        majorInterval = 5.0
                    Else

                        majorInterval = 2.0
                    End If

                ElseIf Math.Abs(minimumValue) > Math.Abs(maximumValue) And maximumValue > 0 Then

                    ' When the negative end is larger, it is rounded outward and mirrored to set
                    ' the positive end. The step count then comes from that mirrored maximum.
                    Select Case Math.Abs(minimumValue / minimumMagnitude)

                        Case Is < 1.2 : expectedMinimumValue = 1.2 * minimumMagnitude
                        Case Is < 1.5 : expectedMinimumValue = 1.5 * minimumMagnitude
                        Case Is < 2.0 : expectedMinimumValue = 2.0 * minimumMagnitude
                        Case Is < 3.0 : expectedMinimumValue = 3.0 * minimumMagnitude
                        Case Is < 4.0 : expectedMinimumValue = 4.0 * minimumMagnitude
                        Case Is < 5.0 : expectedMinimumValue = 5.0 * minimumMagnitude
                        Case Is < 6.0 : expectedMinimumValue = 6.0 * minimumMagnitude
                        Case Is < 8.0 : expectedMinimumValue = 8.0 * minimumMagnitude
                        Case Else : expectedMinimumValue = 10.0 * minimumMagnitude

                    End Select


                    ' Mirroring sets the positive end from the rounded negative end.
                    expectedMaximumValue = -expectedMinimumValue

                    If NearRealNumbers(expectedMaximumValue, maximumMagnitude) Then
                        majorInterval = 2.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 1.2 * maximumMagnitude) Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 1.5 * maximumMagnitude) Then
                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 2.0 * maximumMagnitude) Then
                        majorInterval = 2.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 3.0 * maximumMagnitude) Then
                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 4.0 * maximumMagnitude) Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 5.0 * maximumMagnitude) Then
                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 6.0 * maximumMagnitude) Then
                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 8.0 * maximumMagnitude) Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMaximumValue, 10.0 * maximumMagnitude) Then
                        majorInterval = 5.0
                    Else

                        majorInterval = 2.0

                    End If

                Else

                    ' Fallback for the remaining sign combinations. The minimum is rounded
                    ' outward, the maximum is rounded inward, and the span between them is matched
                    ' against multiples of the maximum's magnitude.
                    Select Case Math.Abs(minimumValue / minimumMagnitude)

                        Case Is < 1.2 : expectedMinimumValue = 1.2 * minimumMagnitude
                        Case Is < 1.5 : expectedMinimumValue = 1.5 * minimumMagnitude
                        Case Is < 2.0 : expectedMinimumValue = 2.0 * minimumMagnitude
                        Case Is < 3.0 : expectedMinimumValue = 3.0 * minimumMagnitude
                        Case Is < 4.0 : expectedMinimumValue = 4.0 * minimumMagnitude
                        Case Is < 5.0 : expectedMinimumValue = 5.0 * minimumMagnitude
                        Case Is < 6.0 : expectedMinimumValue = 6.0 * minimumMagnitude
                        Case Is < 8.0 : expectedMinimumValue = 8.0 * minimumMagnitude
                        Case Else : expectedMinimumValue = 10.0 * minimumMagnitude

                    End Select

                    ' The upper rungs here go 5 to 6, 6 to 8 and 8 to 10, unlike the other
                    ' downward ladders.
                    Select Case Math.Abs(maximumValue / maximumMagnitude)

                        Case Is < 1.2 : expectedMaximumValue = 1.0 * maximumMagnitude
                        Case Is < 1.5 : expectedMaximumValue = 1.2 * maximumMagnitude
                        Case Is < 2.0 : expectedMaximumValue = 1.5 * maximumMagnitude
                        Case Is < 3.0 : expectedMaximumValue = 2.0 * maximumMagnitude
                        Case Is < 4.0 : expectedMaximumValue = 3.0 * maximumMagnitude
                        Case Is < 5.0 : expectedMaximumValue = 4.0 * maximumMagnitude
                        Case Is < 6.0 : expectedMaximumValue = 6.0 * maximumMagnitude
                        Case Is < 8.0 : expectedMaximumValue = 8.0 * maximumMagnitude
                        Case Else : expectedMaximumValue = 10.0 * maximumMagnitude

                    End Select


                    ' First close match wins, with 4 steps as the fallback.
                    If NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 2 * maximumMagnitude) Then
                        majorInterval = 4.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 4 * maximumMagnitude) Then
                        majorInterval = 4.0

                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 5 * maximumMagnitude) Then
                        majorInterval = 5.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 6 * maximumMagnitude) Then
                        majorInterval = 6.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 7 * maximumMagnitude) Then
                        majorInterval = 7.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 9 * maximumMagnitude) Then
                        majorInterval = 3.0
                    ElseIf NearRealNumbers(expectedMinimumValue - expectedMaximumValue, 12 * maximumMagnitude) Then
                        majorInterval = 6.0
                    Else
                        majorInterval = 4.0


                    End If

                End If

            End If

        End If

        ' Converts the step count into a step size and writes the limits back. An axis that starts
        ' at zero or above divides the rounded span evenly, so 0 to 100 in 5 steps gives 20.
        If expectedMinimumValue >= 0 Then

            majorInterval = (expectedMaximumValue - expectedMinimumValue) / majorInterval
            maximumValue = expectedMaximumValue
            minimumValue = expectedMinimumValue


        ElseIf expectedMaximumValue > 0 Then

            ' For an axis that straddles zero, the step comes from the positive end alone. The
            ' minimum is then the first whole number of steps that reaches past the data's
            ' negative end. For example, a maximum of 100 in 5 steps gives a step of 20, and data
            ' down to -5 gives a minimum of -20.
            majorInterval = expectedMaximumValue / majorInterval
            maximumValue = expectedMaximumValue

            ' At most ten steps are tried below zero. If none reaches past the minimum, the
            ' original minimum is kept.
            For I As Integer = 1 To 10 'for example 5x5
                If I * majorInterval > Abs(minimumValue) Then
                    minimumValue = -(I * majorInterval)
                    Exit For
                End If

            Next I

        Else

            ' An all-negative axis ends at zero, and its step is the absolute size of the rounded
            ' minimum divided by the count.
            maximumValue = 0
            minimumValue = expectedMinimumValue
            majorInterval = Abs(expectedMinimumValue / majorInterval)


        End If

        ' The minor step is half the major step, passed through RoundNumber and kept positive.
        ' Both callers in this form pass a literal for it, so they discard it.
        minorInterval = Abs(RoundNumber(majorInterval / 2, 0, 4))


    End Sub

    ''' <summary>
    ''' Treats two values as equal when they have the same sign and their absolute values differ by
    ''' no more than the criteria ratio in either direction. With the default 0.99999 and a second
    ''' value of 30, anything from about 29.9997 to 30.0030 matches. NaN or infinite input always
    ''' gives False, and two zeros give True.
    ''' </summary>
    Private Function NearRealNumbers(ByVal number1 As Object, ByVal number2 As Object, Optional ByVal criteria As Double = 0.99999) As Boolean

        'Returns true if number1 and number2 are essentially equal to each other given the criteria, false otherwise

        number1 = CDbl(number1)
        number2 = CDbl(number2)

        ' Non-finite values are rejected before the comparison, because the ratio tests cannot be
        ' met sensibly for them.
        If Double.IsNaN(CDbl(number1)) OrElse Double.IsInfinity(CDbl(number1)) Then
            Return False
        ElseIf Double.IsNaN(CDbl(number2)) OrElse Double.IsInfinity(CDbl(number2)) Then
            Return False
        End If

        'if they aren't the same sign then they aren't really close
        If Math.Sign(number1) <> Math.Sign(number2) Then Return False

        'take absolute values before doing analysis
        number1 = Math.Abs(number1)
        ' Math.Sign returns 0 for zero, so zero matches only zero, and values of opposite sign
        ' never match.
        number2 = Math.Abs(number2)

        'if number1 >= number2 * criteria AND number1<= number2/criteria then they are approximately equal
        If number1 >= criteria * number2 AndAlso number1 <= number2 / criteria Then
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Opens and closes the parameters panel; the panel's Cancel button shares this handler. Each
    ''' time the panel opens, its controls are reset from the applied fields. Edits closed with
    ''' Cancel are therefore discarded the next time the panel opens.
    ''' </summary>
    Private Sub BTN_Parameters_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Parameters.Click, BTN_Parameters_Cancel.Click

        'Toggle the visibility of the parameters panel.
        PNL_Parameters.Visible = Not PNL_Parameters.Visible

        If PNL_Parameters.Visible Then

            'Set controls to current parameters.
            CMB_IndependentProperty.AFTListSetSelectedItem(IndependentProperty.Index)
            ' Units are reselected by their text, while properties are selected by their index
            ' value.
            CMB_IndependentPropertyUnits.AFTListSetSelectedItem(IndependentProperty.Units)

            CMB_DependentProperty1.AFTListSetSelectedItem(DependentProperty1.Index)
            CMB_DependentProperty1Units.AFTListSetSelectedItem(DependentProperty1.Units)
            CMB_DependentProperty2.AFTListSetSelectedItem(DependentProperty2.Index)
            CMB_DependentProperty2Units.AFTListSetSelectedItem(DependentProperty2.Units)
            CHK_UseSecondaryAxis.Checked = UseSecondaryAxis
            CHK_UseStackedGraph.Checked = UseStackedGraph

            ' Flat style with less padding makes the button look pressed while the panel is open,
            ' and the values below restore its normal look.
            BTN_Parameters.Padding = New Padding(0, 2, 0, 1)
            BTN_Parameters.FlatStyle = FlatStyle.Flat

            'Paint template in panel.
            PaintGraphTemplate()

        Else
            BTN_Parameters.Padding = New Padding(0, 4, 0, 2)
            BTN_Parameters.FlatStyle = FlatStyle.Standard
        End If

        ' Focus moves to the chart so that no panel control keeps it.
        GRA_Curve.Focus()

    End Sub

    ''' <summary>
    ''' Copies every panel control into the applied fields and checkbox flags, closes the panel
    ''' through the toggle button, and rebuilds the chart from the new values.
    ''' </summary>
    Private Sub BTN_Parameters_Apply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Parameters_Apply.Click

        'Apply parameter entries.
        IndependentProperty.Name = CMB_IndependentProperty.AFTListSelectedNameText
        IndependentProperty.Index = CMB_IndependentProperty.AFTListSelectedValue
        IndependentProperty.Units = CMB_IndependentPropertyUnits.AFTListSelectedNameText

        DependentProperty1.Name = CMB_DependentProperty1.AFTListSelectedNameText
        DependentProperty1.Index = CMB_DependentProperty1.AFTListSelectedValue
        DependentProperty1.Units = CMB_DependentProperty1Units.AFTListSelectedNameText

        DependentProperty2.Name = CMB_DependentProperty2.AFTListSelectedNameText
        DependentProperty2.Index = CMB_DependentProperty2.AFTListSelectedValue
        DependentProperty2.Units = CMB_DependentProperty2Units.AFTListSelectedNameText

        UseSecondaryAxis = CHK_UseSecondaryAxis.Checked
        UseStackedGraph = CHK_UseStackedGraph.Checked

        ' The panel is open while its Apply button is clicked, so this click hides it before the
        ' chart is regenerated.
        BTN_Parameters.PerformClick()

        'Generate graph.
        GenerateGraph()

    End Sub

    ''' <summary>
    ''' A click on the form or on the chart closes an open parameters panel.
    ''' </summary>
    Private Sub GraphPropertiesForm_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseClick
        HideParametersPanel()
    End Sub

    Private Sub HideParametersPanel()
        ' Closes the panel only when it is visible. The toggle is never fired while the panel is
        ' hidden, so repeated calls never reopen it.
        If PNL_Parameters.Visible Then BTN_Parameters.PerformClick()
    End Sub

    Private Sub GRA_Curve_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GRA_Curve.Click
        HideParametersPanel()
    End Sub

    ''' <summary>
    ''' Draws a simple axes sketch straight onto the parameters panel. It is the bottom and left
    ''' axes, plus a right-hand axis when the secondary checkbox is checked. The drawing is made
    ''' through CreateGraphics rather than in a paint handler, so any later repaint of the panel
    ''' erases it until this method runs again.
    ''' </summary>
    Private Sub PaintGraphTemplate()

        'Create graphics for drawing template of graph in panel.
        Dim PanelRef As Panel
        Dim GraphPen As Pen
        Dim SecondaryPen As Pen
        Dim GridWidth As Integer
        Dim GridHeight As Integer
        Dim GridOrigin As Point
        Dim PrimaryEnd As Point
        Dim TopOrigin As Point
        Dim SecondaryEnd As Point
        Dim FormGraphics As System.Drawing.Graphics

        'Refresh the panel to redraw everything else.
        PanelRef = PNL_Parameters
        ' Refresh repaints the panel immediately, erasing any earlier sketch before the new lines
        ' are drawn.
        PanelRef.Refresh()

        'Set properties for main axes drawing.
        GraphPen = New Pen(Brushes.Black, 3)
        SecondaryPen = New Pen(Brushes.Black, 2)
        ' For a 400 × 200 panel the origin is at (50, 160), the horizontal axis ends at (350,
        ' 160), and the vertical axes rise to y = 20.
        GridWidth = CInt(PanelRef.Width * 0.75)
        GridHeight = CInt(PanelRef.Height * 0.7)

        'Calculate the vertices of the two axes' lines.
        GridOrigin = New Point(CInt(PanelRef.Width * 0.125), CInt(PanelRef.Height * 0.8))
        PrimaryEnd = New Point(GridOrigin.X + GridWidth, GridOrigin.Y)
        TopOrigin = New Point(GridOrigin.X, GridOrigin.Y - GridHeight)
        SecondaryEnd = New Point(PrimaryEnd.X, TopOrigin.Y)

        'Create Graphics object and draw primary axes.
        FormGraphics = PanelRef.CreateGraphics

        FormGraphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' The horizontal and left axes are always drawn, with the 3-pixel pen.
        FormGraphics.DrawLine(GraphPen, GridOrigin, PrimaryEnd)
        FormGraphics.DrawLine(GraphPen, GridOrigin, TopOrigin)

        'Draw secondary axis if using.
        If CHK_UseSecondaryAxis.Checked Then FormGraphics.DrawLine(GraphPen, PrimaryEnd, SecondaryEnd)

        ' The Graphics object and both pens are disposed here because they were created by this
        ' method.
        FormGraphics.Dispose()
        GraphPen.Dispose()
        SecondaryPen.Dispose()

    End Sub

    ''' <summary>
    ''' Unit-only changes update the applied units at once. The chart itself is redrawn only when
    ''' Apply is pressed.
    ''' </summary>
    Private Sub CMB_DependentProperty1Units_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_DependentProperty1Units.SelectionChangeCommitted
        DependentProperty1.Units = CMB_DependentProperty1Units.AFTListSelectedNameText
    End Sub

    Private Sub CMB_DependentProperty2Units_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_DependentProperty2Units.SelectionChangeCommitted
        DependentProperty2.Units = CMB_DependentProperty2Units.AFTListSelectedNameText
    End Sub

    Private Sub CMB_IndependentPropertyUnits_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_IndependentPropertyUnits.SelectionChangeCommitted
        IndependentProperty.Units = CMB_IndependentPropertyUnits.AFTListSelectedNameText
    End Sub

End Class
