' Lets the user restyle and rescale an existing Chart in place. The constructor caches references
' to its first title, its X axis, one or two Y axes and the Primary and Secondary series. It
' copies their starting values into standalone Default objects and fills the controls from them.
' After that, each control event writes straight back to the chart, so changes show at once, and
' the Loading flag mutes those events whenever the code itself is setting controls. Typed axis
' bounds pass through the Parse functions, which keep the old value and tint the box on bad input.
' Two Y axes on one area keep their intervals in step, and axes sharing dependent properties
' derive one another's bounds through ConversionFactor.
Imports System.Windows.Forms.DataVisualization.Charting

Friend Class GraphCustomizationForm

#Region " Declarations "

    ''' <summary>
    ''' Set True while code fills or resets controls, so the TextChanged, ValueChanged,
    ''' CheckedChanged and SelectionChangeCommitted handlers return early instead of writing
    ''' half-set values back to the chart. It starts True so events raised during construction are
    ''' ignored. The Convert and Update routines also raise it around their own text box writes,
    ''' which stops the handlers from re-entering each other.
    ''' </summary>
    Dim Loading As Boolean = True

    ''' <summary>
    ''' Read from a text box once the form is built, and restored whenever a field is accepted or
    ''' its boxes are disabled; TextBoxErrorColor marks a field whose text was rejected.
    ''' </summary>
    Private ReadOnly TextBoxNormalColor As System.Drawing.Color
    Private ReadOnly TextBoxErrorColor As System.Drawing.Color

    ''' <summary>
    ''' The chart being edited; every change made on this form is applied to it immediately rather
    ''' than when the form is dismissed.
    ''' </summary>
    Private ReadOnly Graph As DataVisualization.Charting.Chart
    ''' <summary>
    ''' These flags are fixed for the form's life. UsingSecondaryAxis decides whether SecondaryYAxis
    ''' and SecondarySeries are assigned at all. UsingStackedGraph means the second Y axis sits in
    ''' its own Secondary chart area rather than being AxisY2 of the Primary area.
    ''' SameDependentProperties ties the two Y axes together through ConversionFactor and hides the
    ''' secondary series controls.
    ''' </summary>
    Private ReadOnly UsingSecondaryAxis As Boolean
    Private ReadOnly UsingStackedGraph As Boolean
    Private ReadOnly SameDependentProperties As Boolean
    ''' <summary>
    ''' Ratio of secondary to primary Y values: secondary = primary * ConversionFactor and primary =
    ''' secondary / ConversionFactor. With the default of 1 both axes show the same numbers; with
    ''' 1000, a primary maximum of 2 gives a secondary maximum of 2000.
    ''' </summary>
    Private ReadOnly ConversionFactor As Double

    ''' <summary>
    ''' Live references into Graph, so assigning to them changes the chart directly. XAxis2,
    ''' SecondaryYAxis and SecondarySeries are only assigned when their mode flags call for them.
    ''' Code touching them therefore runs behind a flag check or from controls the constructor hides
    ''' when the flag is off.
    ''' </summary>
    Private ReadOnly Title As DataVisualization.Charting.Title
    Private ReadOnly XAxis As DataVisualization.Charting.Axis
    Private ReadOnly XAxis2 As DataVisualization.Charting.Axis
    Private ReadOnly PrimaryYAxis As DataVisualization.Charting.Axis
    Private ReadOnly SecondaryYAxis As DataVisualization.Charting.Axis
    Private ReadOnly PrimarySeries As DataVisualization.Charting.Series
    Private ReadOnly SecondarySeries As DataVisualization.Charting.Series

    ''' <summary>
    ''' Snapshot of the chart as it was when the form opened, used both by Reset to Defaults and
    ''' whenever an auto-scale checkbox is checked again. These are new Title, Axis and Series
    ''' objects holding only the copied properties and are not attached to any chart.
    ''' DefaultSecondarySeries is only created when the secondary series has its own properties.
    ''' </summary>
    Private ReadOnly DefaultTitle As DataVisualization.Charting.Title
    Private ReadOnly DefaultXAxis As DataVisualization.Charting.Axis
    Private ReadOnly DefaultPrimaryYAxis As DataVisualization.Charting.Axis
    Private ReadOnly DefaultSecondaryYAxis As DataVisualization.Charting.Axis
    Private ReadOnly DefaultPrimarySeries As DataVisualization.Charting.Series
    Private ReadOnly DefaultSecondarySeries As DataVisualization.Charting.Series

#End Region

    ''' <summary>
    ''' The chart must contain a title at index 0, a chart area named Primary, and a series named
    ''' Primary. It also needs an area named Secondary when stackedGraph is set, and a series named
    ''' Secondary when showSecondaryAxis is set, because all of these are looked up directly below.
    ''' InitializeComponent must run before any control is read or written.
    ''' </summary>
    Friend Sub New(chart As DataVisualization.Charting.Chart, ByVal showSecondaryAxis As Boolean, ByVal stackedGraph As Boolean, ByVal sameProperties As Boolean, Optional factor As Double = 1)
        InitializeComponent()
        Call Common.SetFonts(Me)
        TextBoxNormalColor = TXT_Title.BackColor
        TextBoxErrorColor = Drawing.Color.MistyRose
        Me.Graph = chart
        Me.UsingSecondaryAxis = showSecondaryAxis
        Me.UsingStackedGraph = stackedGraph
        Me.SameDependentProperties = sameProperties
        Me.ConversionFactor = factor

        '' Load existing values and set defaults for opening of form:

        '' Set general labels for opening of form:
        Title = Graph.Titles(0)
        ' Font objects are immutable, so keeping the title's current Font reference is enough:
        ' later code replaces Title.Font with a new Font and never alters this one.
        DefaultTitle = New DataVisualization.Charting.Title
        DefaultTitle.Text = Title.Text
        DefaultTitle.Font = Title.Font
        TXT_Title.Text = DefaultTitle.Text
        ' Assigning the Single font size to the TrackBar rounds it to an integer, and the size
        ' must lie within the trackbar's Minimum..Maximum or the assignment throws. Loading is
        ' still True, so the ValueChanged handler does not rewrite the title font here.
        TB_Title_FontSize.Value = DefaultTitle.Font.Size
        LBL_Title_FontSize.Text = TB_Title_FontSize.Value.ToString()

        ' In a stacked graph the X axis exists twice. Bounds are read from the Primary area and
        ' later mirrored onto XAxis2, while the X-axis title and its font belong to the Secondary
        ' area's axis.
        XAxis = Graph.ChartAreas("Primary").AxisX
        If UsingStackedGraph Then
            XAxis2 = Graph.ChartAreas("Secondary").AxisX
        End If

        DefaultXAxis = New DataVisualization.Charting.Axis
        If UsingStackedGraph Then
            DefaultXAxis.Title = XAxis2.Title
            DefaultXAxis.TitleFont = XAxis2.TitleFont
        Else
            DefaultXAxis.Title = XAxis.Title
            DefaultXAxis.TitleFont = XAxis.TitleFont
        End If
        ' Bounds and interval are copied exactly as the chart reports them now; these become the
        ' values restored by auto-scale and reset. They reach the text boxes through implicit
        ' Double-to-String conversion.
        DefaultXAxis.Minimum = XAxis.Minimum
        DefaultXAxis.Maximum = XAxis.Maximum
        DefaultXAxis.Interval = XAxis.Interval
        TXT_XAxis_Title.Text = DefaultXAxis.Title
        TB_XAxis_Title_FontSize.Value = DefaultXAxis.TitleFont.Size
        LBL_XAxis_Title_FontSize.Text = TB_XAxis_Title_FontSize.Value.ToString()
        TXT_XAxis_Minimum.Text = DefaultXAxis.Minimum
        TXT_XAxis_Maximum.Text = DefaultXAxis.Maximum
        TXT_XAxis_Major.Text = DefaultXAxis.Interval

        '' Set Y-axes for opening of form:
        PrimaryYAxis = Graph.ChartAreas("Primary").AxisY
        PrimarySeries = Graph.Series("Primary")
        DefaultPrimaryYAxis = New DataVisualization.Charting.Axis
        DefaultPrimaryYAxis.Title = PrimaryYAxis.Title
        DefaultPrimaryYAxis.TitleFont = PrimaryYAxis.TitleFont
        DefaultPrimaryYAxis.TitleForeColor = PrimaryYAxis.TitleForeColor
        DefaultPrimaryYAxis.Minimum = PrimaryYAxis.Minimum
        DefaultPrimaryYAxis.Maximum = PrimaryYAxis.Maximum
        DefaultPrimaryYAxis.Interval = PrimaryYAxis.Interval

        ' Only colour, marker colour, marker size and marker style are captured, which are the
        ' series properties this form can change.
        DefaultPrimarySeries = New DataVisualization.Charting.Series
        DefaultPrimarySeries.Color = PrimarySeries.Color
        DefaultPrimarySeries.MarkerColor = PrimarySeries.MarkerColor
        DefaultPrimarySeries.MarkerSize = PrimarySeries.MarkerSize
        DefaultPrimarySeries.MarkerStyle = PrimarySeries.MarkerStyle

        TXT_PrimaryYAxis_Title.Text = DefaultPrimaryYAxis.Title
        TB_PrimaryYAxis_Title_FontSize.Value = DefaultPrimaryYAxis.TitleFont.Size
        LBL_PrimaryYAxis_Title_FontSize.Text = TB_PrimaryYAxis_Title_FontSize.Value.ToString()
        TXT_PrimaryYAxis_Minimum.Text = DefaultPrimaryYAxis.Minimum
        TXT_PrimaryYAxis_Maximum.Text = DefaultPrimaryYAxis.Maximum
        TXT_PrimaryYAxis_Major.Text = DefaultPrimaryYAxis.Interval

        ' The combo must be filled before its selection can be set to the series' current
        ' MarkerStyle.
        LoadMarkerStyleComboBox(CMB_PrimaryYAxis_MarkerStyle)
        CMB_PrimaryYAxis_MarkerStyle.AFTListSetSelectedItem(DefaultPrimarySeries.MarkerStyle)
        TB_PrimaryYAxis_MarkerSize.Value = DefaultPrimarySeries.MarkerSize
        LBL_PrimaryYAxis_MarkerSize.Text = TB_PrimaryYAxis_MarkerSize.Value.ToString()


        ' Chooses which axis plays the secondary role: the Secondary area's Y axis when stacked,
        ' otherwise AxisY2 of the Primary area, which shares that area's plot with the primary
        ' axis.
        If showSecondaryAxis Then

            If stackedGraph Then
                SecondaryYAxis = Graph.ChartAreas("Secondary").AxisY
            Else
                SecondaryYAxis = Graph.ChartAreas("Primary").AxisY2
            End If
            SecondarySeries = Graph.Series("Secondary")

            DefaultSecondaryYAxis = New DataVisualization.Charting.Axis
            DefaultSecondaryYAxis.Title = SecondaryYAxis.Title
            DefaultSecondaryYAxis.TitleFont = SecondaryYAxis.TitleFont
            DefaultSecondaryYAxis.TitleForeColor = SecondaryYAxis.TitleForeColor
            DefaultSecondaryYAxis.Minimum = SecondaryYAxis.Minimum
            DefaultSecondaryYAxis.Maximum = SecondaryYAxis.Maximum
            DefaultSecondaryYAxis.Interval = SecondaryYAxis.Interval

            TXT_SecondaryYAxis_Title.Text = DefaultSecondaryYAxis.Title
            TB_SecondaryYAxis_Title_FontSize.Value = DefaultSecondaryYAxis.TitleFont.Size
            LBL_SecondaryYAxis_Title_FontSize.Text = TB_SecondaryYAxis_Title_FontSize.Value.ToString()
            TXT_SecondaryYAxis_Minimum.Text = DefaultSecondaryYAxis.Minimum
            TXT_SecondaryYAxis_Maximum.Text = DefaultSecondaryYAxis.Maximum
            TXT_SecondaryYAxis_Major.Text = DefaultSecondaryYAxis.Interval

            ' With shared dependent properties the secondary series keeps whatever styling it had.
            ' Its marker and colour controls are hidden and DefaultSecondarySeries stays unset, so
            ' a reset leaves that series alone.
            If SameDependentProperties Then
                CMB_SecondaryYAxis_MarkerStyle.Enabled = False : CMB_SecondaryYAxis_MarkerStyle.Visible = False
                ' Moving the trackbar to its Minimum does not reach the chart, because Loading is
                ' still True.
                TB_SecondaryYAxis_MarkerSize.Value = TB_SecondaryYAxis_MarkerSize.Minimum
                TB_SecondaryYAxis_MarkerSize.Enabled = False : TB_SecondaryYAxis_MarkerSize.Visible = False
                BTN_SecondaryYAxis_Color.Enabled = False : BTN_SecondaryYAxis_Color.Visible = False
                LBL_SecondaryYAxis_MarkerSize.Visible = False
            Else
                DefaultSecondarySeries = New DataVisualization.Charting.Series
                DefaultSecondarySeries.Color = SecondarySeries.Color
                DefaultSecondarySeries.MarkerColor = SecondarySeries.MarkerColor
                DefaultSecondarySeries.MarkerSize = SecondarySeries.MarkerSize
                DefaultSecondarySeries.MarkerStyle = SecondarySeries.MarkerStyle

                LoadMarkerStyleComboBox(CMB_SecondaryYAxis_MarkerStyle)
                CMB_SecondaryYAxis_MarkerStyle.AFTListSetSelectedItem(DefaultSecondarySeries.MarkerStyle)
                TB_SecondaryYAxis_MarkerSize.Value = DefaultSecondarySeries.MarkerSize
                LBL_SecondaryYAxis_MarkerSize.Text = TB_SecondaryYAxis_MarkerSize.Value.ToString()
            End If

        Else
            ' Single-axis layout: the secondary controls are hidden and the primary labels are
            ' renamed to a plain Y-Axis caption.
            TXT_SecondaryYAxis_Title.Enabled = False
            TXT_SecondaryYAxis_Title.Visible = False
            TB_SecondaryYAxis_Title_FontSize.Value = TB_SecondaryYAxis_Title_FontSize.Minimum
            TB_SecondaryYAxis_Title_FontSize.Enabled = False
            TB_SecondaryYAxis_Title_FontSize.Visible = False
            LBL_SecondaryYAxis_Title_FontSize.Visible = False
            LBL_PrimaryYAxis_Title.Text = "   Y-Axis:"
            LBL_SecondaryYAxis_Title.Visible = False
            CHK_SecondaryYAxis_AutoScale.Enabled = False
            CHK_SecondaryYAxis_AutoScale.Visible = False
            CMB_SecondaryYAxis_MarkerStyle.Enabled = False
            CMB_SecondaryYAxis_MarkerStyle.Visible = False
            TB_SecondaryYAxis_MarkerSize.Value = TB_SecondaryYAxis_MarkerSize.Minimum
            TB_SecondaryYAxis_MarkerSize.Enabled = False
            TB_SecondaryYAxis_MarkerSize.Visible = False
            LBL_SecondaryYAxis_MarkerSize.Visible = False
            LBL_SecondaryYAxis_Bounds.Visible = False
            LBL_PrimaryYAxis_Bounds.Text = "   Y-Axis:"
            BTN_SecondaryYAxis_Color.Enabled = False
            BTN_SecondaryYAxis_Color.Visible = False
            TXT_SecondaryYAxis_Minimum.Visible = False
            TXT_SecondaryYAxis_Maximum.Visible = False
            TXT_SecondaryYAxis_Major.Visible = False
            CHK_PrimaryYAxis_AutoScale.Height -= 8
        End If

        '' Initialize form buttons:
        CHK_XAxis_AutoScale.Checked = True
        ' All three bound groups start in auto-scale mode. With shared properties a single
        ' CHK_YAxis_AutoScale replaces the two per-axis checkboxes, since one axis's bounds follow
        ' the other's. Checking boxes here fires no handler because Loading is still True, which
        ' is why the bound text boxes are disabled explicitly afterwards.
        If sameProperties Then
            CHK_PrimaryYAxis_AutoScale.Visible = False
            CHK_SecondaryYAxis_AutoScale.Visible = False
            CHK_PrimaryYAxis_AutoScale.Enabled = False
            CHK_SecondaryYAxis_AutoScale.Enabled = False
            CHK_YAxis_AutoScale.Enabled = True
            CHK_YAxis_AutoScale.Checked = True
            CHK_YAxis_AutoScale.Visible = True
        Else
            CHK_PrimaryYAxis_AutoScale.Enabled = True
            CHK_PrimaryYAxis_AutoScale.Checked = True
            CHK_PrimaryYAxis_AutoScale.Visible = True
            If showSecondaryAxis Then
                CHK_SecondaryYAxis_AutoScale.Enabled = True
                CHK_SecondaryYAxis_AutoScale.Checked = True
                CHK_SecondaryYAxis_AutoScale.Visible = True
            End If
            CHK_YAxis_AutoScale.Visible = False
            CHK_YAxis_AutoScale.Enabled = False
        End If

        '' Initialize form's textboxes:
        EnableTextBoxes(ChartPropertyEnum.XAxis, False)
        EnableTextBoxes(ChartPropertyEnum.PrimaryYAxis, False)
        EnableTextBoxes(ChartPropertyEnum.SecondaryYAxis, False)
        ' Cleared only after every control holds its starting value; from here on, control events
        ' write to the chart.
        Loading = False

    End Sub

#Region " Marker Style Routines "

    ''' <summary>
    ''' Fills a marker combo with captions paired with MarkerStyle values between BindStart and
    ''' BindEnd. It then selects the first entry, None, as a fallback before the caller selects the
    ''' series' actual style.
    ''' </summary>
    Private Sub LoadMarkerStyleComboBox(ByVal comboBox As AFTComboBox)
        comboBox.BindStart()
        comboBox.AFTListAdd("None", DataVisualization.Charting.MarkerStyle.None)
        comboBox.AFTListAdd("Circle", DataVisualization.Charting.MarkerStyle.Circle)
        comboBox.AFTListAdd("Cross", DataVisualization.Charting.MarkerStyle.Cross)
        comboBox.AFTListAdd("Diamond", DataVisualization.Charting.MarkerStyle.Diamond)
        comboBox.AFTListAdd("Square", DataVisualization.Charting.MarkerStyle.Square)
        comboBox.AFTListAdd("Star (4-pointed)", DataVisualization.Charting.MarkerStyle.Star4)
        comboBox.AFTListAdd("Star (5-pointed)", DataVisualization.Charting.MarkerStyle.Star5)
        comboBox.AFTListAdd("Star (6-pointed)", DataVisualization.Charting.MarkerStyle.Star6)
        comboBox.AFTListAdd("Star (10-pointed)", DataVisualization.Charting.MarkerStyle.Star10)
        comboBox.AFTListAdd("Triangle", DataVisualization.Charting.MarkerStyle.Triangle)
        comboBox.BindEnd()
        comboBox.SelectedIndex = 0

        '' Adjust comboBox DropDownList width so that longest item is fully displayed:
        Dim g As System.Drawing.Graphics = Me.CreateGraphics
        ' The drop-down is widened to the measured pixel width of the longest caption plus two W
        ' characters of padding, in the combo's own font. The Graphics object is disposed straight
        ' after because it holds a system drawing resource.
        comboBox.DropDownWidth = g.MeasureString("Star (10-pointed)WW", comboBox.Font).Width
        g.Dispose()

    End Sub

#End Region

    ''' <summary>
    ''' Checking the box again restores the bounds captured at opening. Unchecking applies whatever
    ''' is in the three boxes, each checked by the Parse functions against the axis's present
    ''' values. In a stacked graph XAxis2 then copies the result, so both chart areas show the same
    ''' X range.
    ''' </summary>
    Private Sub CHK_XAxis_AutoScale_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_XAxis_AutoScale.CheckedChanged
        If Loading Then Exit Sub
        If CHK_XAxis_AutoScale.Checked Then
            EnableTextBoxes(ChartPropertyEnum.XAxis, False)
            XAxis.Minimum = DefaultXAxis.Minimum
            XAxis.Maximum = DefaultXAxis.Maximum
            XAxis.Interval = DefaultXAxis.Interval
        Else
            EnableTextBoxes(ChartPropertyEnum.XAxis, True)
            XAxis.Minimum = ParseMinimum(XAxis, TXT_XAxis_Minimum)
            XAxis.Maximum = ParseMaximum(XAxis, TXT_XAxis_Maximum)
            XAxis.Interval = ParseXAxisMajor()
        End If
        If UsingStackedGraph Then
            XAxis2.Minimum = XAxis.Minimum
            XAxis2.Maximum = XAxis.Maximum
            XAxis2.Interval = XAxis.Interval
        End If
    End Sub

    ''' <summary>
    ''' When both Y axes share the Primary area (secondary shown, not stacked), their intervals are
    ''' coordinated so both ranges divide into the same number of steps. If the secondary is manual,
    ''' the primary interval is derived from the secondary's step count. If both are auto, both
    ''' intervals return to their defaults together.
    ''' </summary>
    Private Sub CHK_PrimaryYAxis_AutoScale_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PrimaryYAxis_AutoScale.CheckedChanged
        If Loading Then Exit Sub
        If CHK_PrimaryYAxis_AutoScale.Checked Then
            EnableTextBoxes(ChartPropertyEnum.PrimaryYAxis, False)
            PrimaryYAxis.Minimum = DefaultPrimaryYAxis.Minimum
            PrimaryYAxis.Maximum = DefaultPrimaryYAxis.Maximum
            If UsingSecondaryAxis AndAlso Not UsingStackedGraph Then
                If CHK_SecondaryYAxis_AutoScale.Checked Then
                    PrimaryYAxis.Interval = DefaultPrimaryYAxis.Interval
                    SecondaryYAxis.Interval = DefaultSecondaryYAxis.Interval
                Else
                    ' Example: a secondary of 0..50 with interval 10 has 5 steps, so a primary
                    ' restored to 0..200 gets interval 200 / 5 = 40.
                    PrimaryYAxis.Interval = CalculateInterval(SecondaryYAxis, PrimaryYAxis)
                End If
            Else
                PrimaryYAxis.Interval = DefaultPrimaryYAxis.Interval
            End If
        Else
            EnableTextBoxes(ChartPropertyEnum.PrimaryYAxis, True)
            PrimaryYAxis.Minimum = ParseMinimum(PrimaryYAxis, TXT_PrimaryYAxis_Minimum)
            PrimaryYAxis.Maximum = ParseMaximum(PrimaryYAxis, TXT_PrimaryYAxis_Maximum)
            PrimaryYAxis.Interval = ParsePrimaryYAxisMajor()
            ' Once the primary becomes manual, an auto secondary on the same area follows it:
            ' primary 0..100 by 25 is 4 steps, so a secondary of 0..20 gets interval 5.
            If UsingSecondaryAxis AndAlso Not UsingStackedGraph AndAlso CHK_SecondaryYAxis_AutoScale.Checked Then
                SecondaryYAxis.Interval = CalculateInterval(PrimaryYAxis, SecondaryYAxis)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the primary handler. A stacked secondary has its own area, so its interval is
    ''' independent. On a shared area, an auto secondary restores both default intervals if the
    ''' primary is auto too; otherwise it takes its interval from the manual primary's step count.
    ''' </summary>
    Private Sub CHK_SecondaryYAxis_AutoScale_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SecondaryYAxis_AutoScale.CheckedChanged
        If Loading Then Exit Sub
        If CHK_SecondaryYAxis_AutoScale.Checked Then
            EnableTextBoxes(ChartPropertyEnum.SecondaryYAxis, False)
            SecondaryYAxis.Minimum = DefaultSecondaryYAxis.Minimum
            SecondaryYAxis.Maximum = DefaultSecondaryYAxis.Maximum
            If UsingStackedGraph Then
                SecondaryYAxis.Interval = DefaultSecondaryYAxis.Interval
            ElseIf CHK_PrimaryYAxis_AutoScale.Checked Then
                SecondaryYAxis.Interval = DefaultSecondaryYAxis.Interval
                PrimaryYAxis.Interval = DefaultPrimaryYAxis.Interval
            Else
                SecondaryYAxis.Interval = CalculateInterval(PrimaryYAxis, SecondaryYAxis)
            End If
        Else
            EnableTextBoxes(ChartPropertyEnum.SecondaryYAxis, True)
            SecondaryYAxis.Minimum = ParseMinimum(SecondaryYAxis, TXT_SecondaryYAxis_Minimum)
            SecondaryYAxis.Maximum = ParseMaximum(SecondaryYAxis, TXT_SecondaryYAxis_Maximum)
            SecondaryYAxis.Interval = ParseSecondaryYAxisMajor()
            If Not UsingStackedGraph AndAlso CHK_PrimaryYAxis_AutoScale.Checked Then
                PrimaryYAxis.Interval = CalculateInterval(SecondaryYAxis, PrimaryYAxis)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Combined auto-scale checkbox, shown only when SameDependentProperties is set; it restores or
    ''' re-parses both Y axes together. Here the maximum is parsed before the minimum. A new maximum
    ''' is therefore judged against the current minimum, and the new minimum against the maximum
    ''' just applied.
    ''' </summary>
    Private Sub CHK_YAxis_AutoScale_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_YAxis_AutoScale.CheckedChanged
        If Loading Then Exit Sub
        If CHK_YAxis_AutoScale.Checked Then
            EnableTextBoxes(ChartPropertyEnum.PrimaryYAxis, False)
            PrimaryYAxis.Maximum = DefaultPrimaryYAxis.Maximum
            PrimaryYAxis.Minimum = DefaultPrimaryYAxis.Minimum
            PrimaryYAxis.Interval = DefaultPrimaryYAxis.Interval
            If UsingSecondaryAxis Then
                EnableTextBoxes(ChartPropertyEnum.SecondaryYAxis, False)
                SecondaryYAxis.Maximum = DefaultSecondaryYAxis.Maximum
                SecondaryYAxis.Minimum = DefaultSecondaryYAxis.Minimum
                SecondaryYAxis.Interval = DefaultSecondaryYAxis.Interval
            End If
        Else
            EnableTextBoxes(ChartPropertyEnum.PrimaryYAxis, True)
            PrimaryYAxis.Maximum = ParseMaximum(PrimaryYAxis, TXT_PrimaryYAxis_Maximum)
            PrimaryYAxis.Minimum = ParseMinimum(PrimaryYAxis, TXT_PrimaryYAxis_Minimum)
            PrimaryYAxis.Interval = ParsePrimaryYAxisMajor()
            If UsingSecondaryAxis Then
                EnableTextBoxes(ChartPropertyEnum.SecondaryYAxis, True)
                SecondaryYAxis.Maximum = ParseMaximum(SecondaryYAxis, TXT_SecondaryYAxis_Maximum)
                SecondaryYAxis.Minimum = ParseMinimum(SecondaryYAxis, TXT_SecondaryYAxis_Minimum)
                SecondaryYAxis.Interval = ParseSecondaryYAxisMajor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides rather than closes, so the form instance, its default snapshot and its control state
    ''' remain available when it is shown again.
    ''' </summary>
    Private Sub BTN_Close_Click(sender As Object, e As EventArgs) Handles BTN_Close.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Copies edited text into the matching chart label. In a stacked graph the X-axis title goes
    ''' to XAxis2, matching where the constructor read it from. It is ignored while Loading, so
    ''' filling the boxes in code does not touch the chart.
    ''' </summary>
    Private Sub ChangeLabelText(ByVal labelType As ChartPropertyEnum, ByVal text As String)
        If Loading Then Exit Sub
        Select Case labelType
            Case ChartPropertyEnum.Title : Title.Text = text
            Case ChartPropertyEnum.XAxis
                If UsingStackedGraph Then
                    XAxis2.Title = text
                Else
                    XAxis.Title = text
                End If
            Case ChartPropertyEnum.PrimaryYAxis : PrimaryYAxis.Title = text
            Case ChartPropertyEnum.SecondaryYAxis : SecondaryYAxis.Title = text
        End Select
    End Sub

    Private Sub TXT_Title_TextChanged(sender As Object, e As EventArgs) Handles TXT_Title.TextChanged
        ' Trimmed before use, so spaces around the typed text never reach the chart title; the
        ' other title handlers trim the same way.
        ChangeLabelText(ChartPropertyEnum.Title, TXT_Title.Text.Trim)
    End Sub

    Private Sub TXT_XAxis_TextChanged(sender As Object, e As EventArgs) Handles TXT_XAxis_Title.TextChanged
        ChangeLabelText(ChartPropertyEnum.XAxis, TXT_XAxis_Title.Text.Trim)
    End Sub

    Private Sub TXT_PrimaryYAxis_Title_TextChanged(sender As Object, e As EventArgs) Handles TXT_PrimaryYAxis_Title.TextChanged
        ChangeLabelText(ChartPropertyEnum.PrimaryYAxis, TXT_PrimaryYAxis_Title.Text.Trim)
    End Sub

    Private Sub TXT_SecondaryYAxis_Title_TextChanged(sender As Object, e As EventArgs) Handles TXT_SecondaryYAxis_Title.TextChanged
        ChangeLabelText(ChartPropertyEnum.SecondaryYAxis, TXT_SecondaryYAxis_Title.Text.Trim)
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then writes the captured defaults back to both the chart and the
    ''' controls. Loading stays True throughout, so the many change events raised here return early.
    ''' Because the auto-scale handlers are muted too, the chart bounds are written directly and the
    ''' text boxes are disabled explicitly.
    ''' </summary>
    Private Sub BTN_ResetToDefaults_Click(sender As Object, e As EventArgs) Handles BTN_ResetToDefaults.Click
        Dim answer As MsgBoxResult = MsgBox("Are you sure you want to reset to the default settings?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, AFTAppName)
        If answer = MsgBoxResult.No Then Exit Sub

        Loading = True

        '' Reset title label values:
        Title.Text = DefaultTitle.Text
        Title.Font = DefaultTitle.Font
        TXT_Title.Text = DefaultTitle.Text
        TB_Title_FontSize.Value = DefaultTitle.Font.Size
        LBL_Title_FontSize.Text = TB_Title_FontSize.Value.ToString()

        '' Reset X-axis values:
        If UsingStackedGraph Then
            ' Stacked graphs keep the title on XAxis2 and mirror the bounds onto it; the Primary
            ' area's X axis gets its bounds in both cases just below.
            XAxis2.Title = DefaultXAxis.Title
            XAxis2.TitleFont = DefaultXAxis.TitleFont
            XAxis2.Minimum = DefaultXAxis.Minimum
            XAxis2.Maximum = DefaultXAxis.Maximum
            XAxis2.Interval = DefaultXAxis.Interval
        Else
            XAxis.Title = DefaultXAxis.Title
            XAxis.TitleFont = DefaultXAxis.TitleFont
        End If
        XAxis.Minimum = DefaultXAxis.Minimum
        XAxis.Maximum = DefaultXAxis.Maximum
        XAxis.Interval = DefaultXAxis.Interval
        TXT_XAxis_Title.Text = DefaultXAxis.Title
        TB_XAxis_Title_FontSize.Value = DefaultXAxis.TitleFont.Size
        LBL_XAxis_Title_FontSize.Text = TB_XAxis_Title_FontSize.Value.ToString()
        TXT_XAxis_Minimum.Text = DefaultXAxis.Minimum
        TXT_XAxis_Maximum.Text = DefaultXAxis.Maximum
        TXT_XAxis_Major.Text = DefaultXAxis.Interval
        ' Setting Checked raises no handler while Loading is True, so the box state and the
        ' disabled text boxes are set by hand to match.
        CHK_XAxis_AutoScale.Checked = True
        EnableTextBoxes(ChartPropertyEnum.XAxis, False)

        '' Reset primary axis and series values:
        PrimaryYAxis.Title = DefaultPrimaryYAxis.Title
        PrimaryYAxis.TitleFont = DefaultPrimaryYAxis.TitleFont
        PrimaryYAxis.TitleForeColor = DefaultPrimaryYAxis.TitleForeColor
        PrimaryYAxis.Minimum = DefaultPrimaryYAxis.Minimum
        PrimaryYAxis.Maximum = DefaultPrimaryYAxis.Maximum
        PrimaryYAxis.Interval = DefaultPrimaryYAxis.Interval
        PrimarySeries.Color = DefaultPrimarySeries.Color
        PrimarySeries.MarkerColor = DefaultPrimarySeries.MarkerColor
        PrimarySeries.MarkerSize = DefaultPrimarySeries.MarkerSize
        PrimarySeries.MarkerStyle = DefaultPrimarySeries.MarkerStyle

        '' Reset primary controls:
        TXT_PrimaryYAxis_Title.Text = DefaultPrimaryYAxis.Title
        TB_PrimaryYAxis_Title_FontSize.Value = DefaultPrimaryYAxis.TitleFont.Size
        LBL_PrimaryYAxis_Title_FontSize.Text = TB_PrimaryYAxis_Title_FontSize.Value.ToString()
        TXT_PrimaryYAxis_Minimum.Text = DefaultPrimaryYAxis.Minimum
        TXT_PrimaryYAxis_Maximum.Text = DefaultPrimaryYAxis.Maximum
        TXT_PrimaryYAxis_Major.Text = DefaultPrimaryYAxis.Interval
        CMB_PrimaryYAxis_MarkerStyle.AFTListSetSelectedItem(DefaultPrimarySeries.MarkerStyle)
        TB_PrimaryYAxis_MarkerSize.Value = DefaultPrimarySeries.MarkerSize
        LBL_PrimaryYAxis_MarkerSize.Text = TB_PrimaryYAxis_MarkerSize.Value.ToString()
        CHK_PrimaryYAxis_AutoScale.Checked = True
        ' With shared properties the combined checkbox is the one on show, so it is checked again
        ' as well.
        If SameDependentProperties Then CHK_YAxis_AutoScale.Checked = True
        EnableTextBoxes(ChartPropertyEnum.PrimaryYAxis, False)

        '' Reset secondary controls:
        If UsingSecondaryAxis Then
            SecondaryYAxis.Title = DefaultSecondaryYAxis.Title
            SecondaryYAxis.TitleFont = DefaultSecondaryYAxis.TitleFont
            SecondaryYAxis.TitleForeColor = DefaultSecondaryYAxis.TitleForeColor
            SecondaryYAxis.Minimum = DefaultSecondaryYAxis.Minimum
            SecondaryYAxis.Maximum = DefaultSecondaryYAxis.Maximum
            SecondaryYAxis.Interval = DefaultSecondaryYAxis.Interval
            TXT_SecondaryYAxis_Title.Text = DefaultSecondaryYAxis.Title
            TB_SecondaryYAxis_Title_FontSize.Value = DefaultSecondaryYAxis.TitleFont.Size
            LBL_SecondaryYAxis_Title_FontSize.Text = TB_SecondaryYAxis_Title_FontSize.Value.ToString()
            TXT_SecondaryYAxis_Minimum.Text = DefaultSecondaryYAxis.Minimum
            TXT_SecondaryYAxis_Maximum.Text = DefaultSecondaryYAxis.Maximum
            TXT_SecondaryYAxis_Major.Text = DefaultSecondaryYAxis.Interval
            ' Secondary series styling is only restored when it was captured, that is, when the
            ' two axes do not share dependent properties.
            If Not SameDependentProperties Then
                SecondarySeries.Color = DefaultSecondarySeries.Color
                SecondarySeries.MarkerColor = DefaultSecondarySeries.MarkerColor
                SecondarySeries.MarkerSize = DefaultSecondarySeries.MarkerSize
                SecondarySeries.MarkerStyle = DefaultSecondarySeries.MarkerStyle

                CMB_SecondaryYAxis_MarkerStyle.AFTListSetSelectedItem(DefaultSecondarySeries.MarkerStyle)
                TB_SecondaryYAxis_MarkerSize.Value = DefaultSecondarySeries.MarkerSize
                LBL_SecondaryYAxis_MarkerSize.Text = TB_SecondaryYAxis_MarkerSize.Value.ToString()
            End If
            CHK_SecondaryYAxis_AutoScale.Checked = True
            EnableTextBoxes(ChartPropertyEnum.SecondaryYAxis, False)
        End If

        Loading = False
    End Sub

    ''' <summary>
    ''' Returns the minimum typed in textBox when it is non-blank, parses as a Double in the current
    ''' culture, and is strictly below the axis's present Maximum. Otherwise it tints the box and
    ''' returns the axis's existing Minimum, so a bad entry never moves the axis. With the axis at
    ''' 0..10, typing 4 returns 4, while 10, 12 or abc return 0 and mark the box.
    ''' </summary>
    Private Function ParseMinimum(ByVal axis As DataVisualization.Charting.Axis, ByVal textBox As TextBox) As Double
        Dim oldMinimumAxisValue As Double = axis.Minimum
        Dim minimumAxisValue As Double

        If Not String.IsNullOrWhiteSpace(textBox.Text) AndAlso Double.TryParse(textBox.Text, minimumAxisValue) AndAlso minimumAxisValue < axis.Maximum Then
            textBox.BackColor = TextBoxNormalColor
            Return minimumAxisValue
        Else
            textBox.BackColor = TextBoxErrorColor
            Return oldMinimumAxisValue
        End If
    End Function

    ''' <summary>
    ''' Counterpart of ParseMinimum: the typed value must exceed the axis's present Minimum. Because
    ''' the check runs against the live axis, order matters. The TextChanged handlers therefore
    ''' re-parse all three boxes, so a value rejected earlier is accepted once the other bound makes
    ''' room.
    ''' </summary>
    Private Function ParseMaximum(ByVal axis As DataVisualization.Charting.Axis, ByVal textBox As TextBox) As Double
        Dim oldMaximumAxisValue As Double = axis.Maximum
        Dim maximumAxisValue As Double

        If Not String.IsNullOrWhiteSpace(textBox.Text) AndAlso Double.TryParse(textBox.Text, maximumAxisValue) AndAlso maximumAxisValue > axis.Minimum Then
            textBox.BackColor = TextBoxNormalColor
            Return maximumAxisValue
        Else
            textBox.BackColor = TextBoxErrorColor
            Return oldMaximumAxisValue
        End If
    End Function

    ''' <summary>
    ''' Accepts an interval only if it is positive and no wider than the X axis's current range, so
    ''' at least one full step fits. With the axis at 0..10, 2.5 and 10 pass, while 0, -1 and 12
    ''' keep the old interval and tint the box.
    ''' </summary>
    Private Function ParseXAxisMajor() As Double
        Dim textBox As TextBox = TXT_XAxis_Major
        Dim oldIntervalAxisValue As Double = XAxis.Interval
        Dim MajorAxisValue As Double

        If Not String.IsNullOrWhiteSpace(textBox.Text) AndAlso
           Double.TryParse(textBox.Text, MajorAxisValue) AndAlso
           MajorAxisValue > 0 AndAlso
           MajorAxisValue <= XAxis.Maximum - XAxis.Minimum Then

            textBox.BackColor = TextBoxNormalColor
            Return MajorAxisValue
        Else
            textBox.BackColor = TextBoxErrorColor
            Return oldIntervalAxisValue
        End If
    End Function

    ''' <summary>
    ''' Same rule as ParseXAxisMajor, measured against the primary Y axis's current range.
    ''' </summary>
    Private Function ParsePrimaryYAxisMajor() As Double
        Dim textBox As TextBox = TXT_PrimaryYAxis_Major
        Dim oldIntervalAxisValue As Double = PrimaryYAxis.Interval
        Dim MajorAxisValue As Double

        If Not String.IsNullOrWhiteSpace(textBox.Text) AndAlso
           Double.TryParse(textBox.Text, MajorAxisValue) AndAlso
           MajorAxisValue > 0 AndAlso
           MajorAxisValue <= PrimaryYAxis.Maximum - PrimaryYAxis.Minimum Then

            textBox.BackColor = TextBoxNormalColor
            Return MajorAxisValue
        Else
            textBox.BackColor = TextBoxErrorColor
            Return oldIntervalAxisValue
        End If
    End Function

    ''' <summary>
    ''' Same rule again, measured against the secondary Y axis's current range.
    ''' </summary>
    Private Function ParseSecondaryYAxisMajor() As Double
        Dim textBox As TextBox = TXT_SecondaryYAxis_Major
        Dim oldIntervalAxisValue As Double = SecondaryYAxis.Interval
        Dim MajorAxisValue As Double

        If Not String.IsNullOrWhiteSpace(textBox.Text) AndAlso
           Double.TryParse(textBox.Text, MajorAxisValue) AndAlso
           MajorAxisValue > 0 AndAlso
           MajorAxisValue <= SecondaryYAxis.Maximum - SecondaryYAxis.Minimum Then

            textBox.BackColor = TextBoxNormalColor
            Return MajorAxisValue
        Else
            textBox.BackColor = TextBoxErrorColor
            Return oldIntervalAxisValue
        End If
    End Function

    ''' <summary>
    ''' Re-parses all three X boxes, not just the edited one, starting with the edited bound.
    ''' Example: with the axis at 0..10, a typed minimum of 20 is rejected because it is not below
    ''' 10. Typing a maximum of 30 then runs the maximum handler: 30 passes against minimum 0, and
    ''' re-parsing the still-red minimum box now accepts 20 and clears its tint. Stacked graphs
    ''' mirror the result onto XAxis2.
    ''' </summary>
    Private Sub TXT_XAxis_Minimum_TextChanged(sender As Object, e As EventArgs) Handles TXT_XAxis_Minimum.TextChanged
        If Loading Then Exit Sub
        XAxis.Minimum = ParseMinimum(XAxis, TXT_XAxis_Minimum)
        XAxis.Maximum = ParseMaximum(XAxis, TXT_XAxis_Maximum)
        XAxis.Interval = ParseXAxisMajor()

        If UsingStackedGraph Then
            XAxis2.Minimum = XAxis.Minimum
            XAxis2.Maximum = XAxis.Maximum
            XAxis2.Interval = XAxis.Interval
        End If
    End Sub

    ''' <summary>
    ''' Maximum is parsed first, so a widened range is in place before the minimum and interval are
    ''' checked against it.
    ''' </summary>
    Private Sub TXT_XAxis_Maximum_TextChanged(sender As Object, e As EventArgs) Handles TXT_XAxis_Maximum.TextChanged
        If Loading Then Exit Sub
        XAxis.Maximum = ParseMaximum(XAxis, TXT_XAxis_Maximum)
        XAxis.Minimum = ParseMinimum(XAxis, TXT_XAxis_Minimum)
        XAxis.Interval = ParseXAxisMajor()

        If UsingStackedGraph Then
            XAxis2.Maximum = XAxis.Maximum
            XAxis2.Minimum = XAxis.Minimum
            XAxis2.Interval = XAxis.Interval
        End If
    End Sub

    ''' <summary>
    ''' The interval is parsed first, against the range as it stood before this edit; both bounds
    ''' are then re-validated.
    ''' </summary>
    Private Sub TXT_XAxis_Major_TextChanged(sender As Object, e As EventArgs) Handles TXT_XAxis_Major.TextChanged
        If Loading Then Exit Sub
        XAxis.Interval = ParseXAxisMajor()
        XAxis.Minimum = ParseMinimum(XAxis, TXT_XAxis_Minimum)
        XAxis.Maximum = ParseMaximum(XAxis, TXT_XAxis_Maximum)
        If UsingStackedGraph Then
            XAxis2.Interval = XAxis.Interval
            XAxis2.Minimum = XAxis.Minimum
            XAxis2.Maximum = XAxis.Maximum
        End If
    End Sub

    ''' <summary>
    ''' Applies the primary Y boxes to the chart and refreshes the label format for the new span,
    ''' then passes the change to the secondary axis. Here only the secondary minimum and interval
    ''' are converted; the secondary maximum is left as it was.
    ''' </summary>
    Private Sub TXT_PrimaryYAxis_Minimum_TextChanged(sender As Object, e As EventArgs) Handles TXT_PrimaryYAxis_Minimum.TextChanged
        If Loading Then Exit Sub
        PrimaryYAxis.Minimum = ParseMinimum(PrimaryYAxis, TXT_PrimaryYAxis_Minimum)
        PrimaryYAxis.Maximum = ParseMaximum(PrimaryYAxis, TXT_PrimaryYAxis_Maximum)
        PrimaryYAxis.Interval = ParsePrimaryYAxisMajor()

        CalculateAxisNumberFormat(PrimaryYAxis)
        ' With shared properties, the secondary bounds follow the primary through
        ' ConversionFactor. Otherwise an auto secondary on the same area has only its interval
        ' rederived, so both axes keep the same division count.
        If SameDependentProperties AndAlso UsingSecondaryAxis Then
            ' With ConversionFactor 2, a primary minimum of 5 and interval of 10 set the secondary
            ' to minimum 10 and interval 20. Those values are written into the secondary boxes
            ' under Loading, so the secondary handlers do not convert them back.
            ConvertYAxisMinimum(ChartPropertyEnum.SecondaryYAxis)
            ConvertYAxisInterval(ChartPropertyEnum.SecondaryYAxis)
            CalculateAxisNumberFormat(SecondaryYAxis)
        ElseIf UsingSecondaryAxis AndAlso Not UsingStackedGraph AndAlso CHK_SecondaryYAxis_AutoScale.Checked Then
            UpdateYAxisInterval(ChartPropertyEnum.SecondaryYAxis)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the minimum handler, except the secondary maximum is converted instead of the
    ''' minimum.
    ''' </summary>
    Private Sub TXT_PrimaryYAxis_Maximum_TextChanged(sender As Object, e As EventArgs) Handles TXT_PrimaryYAxis_Maximum.TextChanged
        If Loading Then Exit Sub
        PrimaryYAxis.Maximum = ParseMaximum(PrimaryYAxis, TXT_PrimaryYAxis_Maximum)
        PrimaryYAxis.Minimum = ParseMinimum(PrimaryYAxis, TXT_PrimaryYAxis_Minimum)
        PrimaryYAxis.Interval = ParsePrimaryYAxisMajor()

        CalculateAxisNumberFormat(PrimaryYAxis)
        If SameDependentProperties AndAlso UsingSecondaryAxis Then
            ConvertYAxisMaximum(ChartPropertyEnum.SecondaryYAxis)
            ConvertYAxisInterval(ChartPropertyEnum.SecondaryYAxis)
            CalculateAxisNumberFormat(SecondaryYAxis)
        ElseIf UsingSecondaryAxis AndAlso Not UsingStackedGraph AndAlso CHK_SecondaryYAxis_AutoScale.Checked Then
            UpdateYAxisInterval(ChartPropertyEnum.SecondaryYAxis)
        End If
    End Sub

    ''' <summary>
    ''' An interval edit converts only the secondary interval; the secondary bounds stay put.
    ''' </summary>
    Private Sub TXT_PrimaryYAxis_Major_TextChanged(sender As Object, e As EventArgs) Handles TXT_PrimaryYAxis_Major.TextChanged
        If Loading Then Exit Sub
        PrimaryYAxis.Interval = ParsePrimaryYAxisMajor()
        PrimaryYAxis.Minimum = ParseMinimum(PrimaryYAxis, TXT_PrimaryYAxis_Minimum)
        PrimaryYAxis.Maximum = ParseMaximum(PrimaryYAxis, TXT_PrimaryYAxis_Maximum)

        CalculateAxisNumberFormat(PrimaryYAxis)
        If SameDependentProperties AndAlso UsingSecondaryAxis Then
            ConvertYAxisInterval(ChartPropertyEnum.SecondaryYAxis)
            CalculateAxisNumberFormat(SecondaryYAxis)
        ElseIf UsingSecondaryAxis AndAlso Not UsingStackedGraph AndAlso CHK_SecondaryYAxis_AutoScale.Checked Then
            UpdateYAxisInterval(ChartPropertyEnum.SecondaryYAxis)
        End If
    End Sub

    Private Sub TXT_SecondaryYAxis_Minimum_TextChanged(sender As Object, e As EventArgs) Handles TXT_SecondaryYAxis_Minimum.TextChanged
        If Loading Then Exit Sub
        SecondaryYAxis.Minimum = ParseMinimum(SecondaryYAxis, TXT_SecondaryYAxis_Minimum)
        SecondaryYAxis.Maximum = ParseMaximum(SecondaryYAxis, TXT_SecondaryYAxis_Maximum)
        SecondaryYAxis.Interval = ParseSecondaryYAxisMajor()

        ' Mirror of the primary handlers: with shared properties the primary bounds follow the
        ' secondary through ConversionFactor. Otherwise an auto primary on the same area has only
        ' its interval rederived.
        CalculateAxisNumberFormat(SecondaryYAxis)
        ' This branch does not test UsingSecondaryAxis. The handler is reached by typing in a
        ' secondary box, and the constructor hides those boxes when no secondary axis is shown.
        If SameDependentProperties Then
            ' Conversion runs the other way here: with ConversionFactor 4, a secondary minimum of
            ' 8 gives a primary minimum of 2.
            ConvertYAxisMinimum(ChartPropertyEnum.PrimaryYAxis)
            ConvertYAxisInterval(ChartPropertyEnum.PrimaryYAxis)
            CalculateAxisNumberFormat(PrimaryYAxis)
        ElseIf Not UsingStackedGraph AndAlso CHK_PrimaryYAxis_AutoScale.Checked Then
            UpdateYAxisInterval(ChartPropertyEnum.PrimaryYAxis)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the secondary minimum handler, converting the primary maximum instead.
    ''' </summary>
    Private Sub TXT_SecondaryYAxis_Maximum_TextChanged(sender As Object, e As EventArgs) Handles TXT_SecondaryYAxis_Maximum.TextChanged
        If Loading Then Exit Sub
        SecondaryYAxis.Maximum = ParseMaximum(SecondaryYAxis, TXT_SecondaryYAxis_Maximum)
        SecondaryYAxis.Minimum = ParseMinimum(SecondaryYAxis, TXT_SecondaryYAxis_Minimum)
        SecondaryYAxis.Interval = ParseSecondaryYAxisMajor()

        CalculateAxisNumberFormat(SecondaryYAxis)
        If SameDependentProperties Then
            ConvertYAxisMaximum(ChartPropertyEnum.PrimaryYAxis)
            ConvertYAxisInterval(ChartPropertyEnum.PrimaryYAxis)
            CalculateAxisNumberFormat(PrimaryYAxis)
        ElseIf Not UsingStackedGraph AndAlso CHK_PrimaryYAxis_AutoScale.Checked Then
            UpdateYAxisInterval(ChartPropertyEnum.PrimaryYAxis)
        End If
    End Sub

    ''' <summary>
    ''' Only the primary interval follows a secondary interval edit: with ConversionFactor 4, a
    ''' secondary interval of 20 gives 5.
    ''' </summary>
    Private Sub TXT_SecondaryYAxis_Major_TextChanged(sender As Object, e As EventArgs) Handles TXT_SecondaryYAxis_Major.TextChanged
        If Loading Then Exit Sub
        SecondaryYAxis.Interval = ParseSecondaryYAxisMajor()
        SecondaryYAxis.Minimum = ParseMinimum(SecondaryYAxis, TXT_SecondaryYAxis_Minimum)
        SecondaryYAxis.Maximum = ParseMaximum(SecondaryYAxis, TXT_SecondaryYAxis_Maximum)

        CalculateAxisNumberFormat(SecondaryYAxis)
        If SameDependentProperties Then
            ConvertYAxisInterval(ChartPropertyEnum.PrimaryYAxis)
            CalculateAxisNumberFormat(PrimaryYAxis)
        ElseIf Not UsingStackedGraph AndAlso CHK_PrimaryYAxis_AutoScale.Checked Then
            UpdateYAxisInterval(ChartPropertyEnum.PrimaryYAxis)
        End If
    End Sub

    Private Sub ChangeLabelFont()
        Dim fontDialog As New System.Windows.Forms.FontDialog
        Select Case fontDialog.ShowDialog
            Case Windows.Forms.DialogResult.Cancel
                Exit Sub
            Case Windows.Forms.DialogResult.OK
                Title.Font = New Drawing.Font(fontDialog.Font.Name, Title.Font.Size, fontDialog.Font.Style)
                If UsingStackedGraph Then
                    XAxis2.TitleFont = New Drawing.Font(fontDialog.Font.Name, XAxis2.TitleFont.Size, fontDialog.Font.Style)
                Else
                    XAxis.TitleFont = New Drawing.Font(fontDialog.Font.Name, XAxis.TitleFont.Size, fontDialog.Font.Style)
                End If
                PrimaryYAxis.TitleFont = New Drawing.Font(fontDialog.Font.Name, PrimaryYAxis.TitleFont.Size, fontDialog.Font.Style)
                If UsingSecondaryAxis Then
                    SecondaryYAxis.TitleFont = New Drawing.Font(fontDialog.Font.Name, SecondaryYAxis.TitleFont.Size, fontDialog.Font.Style)
                End If
            Case Else
                MsgBox("An error occurred while setting your font.", MsgBoxStyle.Exclamation, AFTAppName)
        End Select
    End Sub

    ''' <summary>
    ''' Builds a new font for the chosen label from its current font name and the trackbar size,
    ''' since a Font's size cannot be changed in place. It then echoes the size in the label beside
    ''' the trackbar. In stacked graphs the X-axis title is resized on XAxis2. It is muted while
    ''' Loading, so filling the trackbars does not replace fonts.
    ''' </summary>
    Private Sub ChangeLabelFontSize(ByVal LabelType As ChartPropertyEnum)
        If Loading Then Exit Sub
        Select Case LabelType
            Case ChartPropertyEnum.Title
                Title.Font = New Drawing.Font(Title.Font.Name, TB_Title_FontSize.Value)
                LBL_Title_FontSize.Text = TB_Title_FontSize.Value.ToString()
            Case ChartPropertyEnum.XAxis
                If UsingStackedGraph Then
                    XAxis2.TitleFont = New Drawing.Font(XAxis2.TitleFont.Name, TB_XAxis_Title_FontSize.Value)
                Else
                    XAxis.TitleFont = New Drawing.Font(XAxis.TitleFont.Name, TB_XAxis_Title_FontSize.Value)
                End If
                LBL_XAxis_Title_FontSize.Text = TB_XAxis_Title_FontSize.Value.ToString()
            Case ChartPropertyEnum.PrimaryYAxis
                PrimaryYAxis.TitleFont = New Drawing.Font(PrimaryYAxis.TitleFont.Name, TB_PrimaryYAxis_Title_FontSize.Value)
                LBL_PrimaryYAxis_Title_FontSize.Text = TB_PrimaryYAxis_Title_FontSize.Value.ToString()
            Case ChartPropertyEnum.SecondaryYAxis
                SecondaryYAxis.TitleFont = New Drawing.Font(SecondaryYAxis.TitleFont.Name, TB_SecondaryYAxis_Title_FontSize.Value)
                LBL_SecondaryYAxis_Title_FontSize.Text = TB_SecondaryYAxis_Title_FontSize.Value.ToString()
        End Select
    End Sub

    Private Sub TB_Title_FontSize_ValueChanged(sender As Object, e As EventArgs) Handles TB_Title_FontSize.ValueChanged
        ChangeLabelFontSize(ChartPropertyEnum.Title)
    End Sub

    Private Sub TB_XAxis_Title_FontSize_ValueChanged(sender As Object, e As EventArgs) Handles TB_XAxis_Title_FontSize.ValueChanged
        ChangeLabelFontSize(ChartPropertyEnum.XAxis)
    End Sub

    Private Sub TB_PrimaryYAxis_Title_FontSize_ValueChanged(sender As Object, e As EventArgs) Handles TB_PrimaryYAxis_Title_FontSize.ValueChanged
        ChangeLabelFontSize(ChartPropertyEnum.PrimaryYAxis)
    End Sub

    Private Sub TB_SecondaryYAxis_Title_FontSize_ValueChanged(sender As Object, e As EventArgs) Handles TB_SecondaryYAxis_Title_FontSize.ValueChanged
        ChangeLabelFontSize(ChartPropertyEnum.SecondaryYAxis)
    End Sub

    ''' <summary>
    ''' Applies one font family and style to all titles at once, while each title keeps its own
    ''' size. For example, choosing Arial Bold leaves a 14 point title at 14 and a 10 point axis
    ''' title at 10. The dialog opens on the chart title's font, and the Using block disposes it
    ''' even on the early exits.
    ''' </summary>
    Private Sub BTN_Font_Click(sender As Object, e As EventArgs) Handles BTN_SelectFont.Click
        Using fontDialog As New System.Windows.Forms.FontDialog
        fontDialog.Font = Title.Font
        Select Case fontDialog.ShowDialog
            Case Windows.Forms.DialogResult.Cancel
                Exit Sub
            Case Windows.Forms.DialogResult.OK
                Title.Font = New Drawing.Font(fontDialog.Font.Name, Title.Font.Size, fontDialog.Font.Style)
                If UsingStackedGraph Then
                    XAxis2.TitleFont = New Drawing.Font(fontDialog.Font.Name, XAxis2.TitleFont.Size, fontDialog.Font.Style)
                Else
                    XAxis.TitleFont = New Drawing.Font(fontDialog.Font.Name, XAxis.TitleFont.Size, fontDialog.Font.Style)
                End If
                PrimaryYAxis.TitleFont = New Drawing.Font(fontDialog.Font.Name, PrimaryYAxis.TitleFont.Size, fontDialog.Font.Style)
                If UsingSecondaryAxis Then
                    SecondaryYAxis.TitleFont = New Drawing.Font(fontDialog.Font.Name, SecondaryYAxis.TitleFont.Size, fontDialog.Font.Style)
                End If
            Case Else
                MsgBox("An error occurred while setting your font.", MsgBoxStyle.Exclamation, AFTAppName)
                Exit Sub
        End Select
        End Using
    End Sub

    ''' <summary>
    ''' Enables or disables the three bound boxes of one axis. Disabling also restores the normal
    ''' colour, so a red error tint does not linger once auto-scale has taken over. The Title value
    ''' matches no case and does nothing.
    ''' </summary>
    Private Sub EnableTextBoxes(ByVal axis As ChartPropertyEnum, ByVal enabled As Boolean)
        Select Case axis
            Case ChartPropertyEnum.XAxis
                TXT_XAxis_Minimum.Enabled = enabled
                TXT_XAxis_Maximum.Enabled = enabled
                TXT_XAxis_Major.Enabled = enabled
                If Not enabled Then
                    TXT_XAxis_Minimum.BackColor = TextBoxNormalColor
                    TXT_XAxis_Maximum.BackColor = TextBoxNormalColor
                    TXT_XAxis_Major.BackColor = TextBoxNormalColor
                End If
            Case ChartPropertyEnum.PrimaryYAxis
                TXT_PrimaryYAxis_Minimum.Enabled = enabled
                TXT_PrimaryYAxis_Maximum.Enabled = enabled
                TXT_PrimaryYAxis_Major.Enabled = enabled
                If Not enabled Then
                    TXT_PrimaryYAxis_Minimum.BackColor = TextBoxNormalColor
                    TXT_PrimaryYAxis_Maximum.BackColor = TextBoxNormalColor
                    TXT_PrimaryYAxis_Major.BackColor = TextBoxNormalColor
                End If
            Case ChartPropertyEnum.SecondaryYAxis
                TXT_SecondaryYAxis_Minimum.Enabled = enabled
                TXT_SecondaryYAxis_Maximum.Enabled = enabled
                TXT_SecondaryYAxis_Major.Enabled = enabled
                If Not enabled Then
                    TXT_SecondaryYAxis_Minimum.BackColor = TextBoxNormalColor
                    TXT_SecondaryYAxis_Maximum.BackColor = TextBoxNormalColor
                    TXT_SecondaryYAxis_Major.BackColor = TextBoxNormalColor
                End If
        End Select
    End Sub

#Region " Axis Color "

    ''' <summary>
    ''' Sets the line and marker colour of the primary series together. The primary axis title takes
    ''' the colour only while CHK_SecondaryYAxis_AutoScale is enabled. The constructor enables it
    ''' only when a secondary axis is shown with its own properties.
    ''' </summary>
    Private Sub BTN_PrimaryYAxis_Color_Click(sender As Object, e As EventArgs) Handles BTN_PrimaryYAxis_Color.Click
        Dim newColor As System.Drawing.Color
        If SelectColor(PrimarySeries.Color, newColor) Then
            If CHK_SecondaryYAxis_AutoScale.Enabled Then
                PrimaryYAxis.TitleForeColor = newColor
            End If
            PrimarySeries.Color = newColor
            PrimarySeries.MarkerColor = newColor
        End If
    End Sub

    ''' <summary>
    ''' The secondary series and its axis title always take the chosen colour. This button is hidden
    ''' whenever the secondary series has no controls of its own.
    ''' </summary>
    Private Sub BTN_SecondaryYAxis_Color_Click(sender As Object, e As EventArgs) Handles BTN_SecondaryYAxis_Color.Click
        Dim newColor As System.Drawing.Color
        If SelectColor(SecondarySeries.Color, newColor) Then
            SecondaryYAxis.TitleForeColor = newColor
            SecondarySeries.Color = newColor
            SecondarySeries.MarkerColor = newColor
        End If
    End Sub

    ''' <summary>
    ''' Shows a colour dialog starting at oldColor and returns whether the user confirmed. newColor
    ''' receives the pick, or Nothing on cancel, which for a Color structure is Color.Empty. Both
    ''' callers read newColor only after True.
    ''' </summary>
    Private Function SelectColor(ByVal oldColor As System.Drawing.Color, ByRef newColor As System.Drawing.Color) As Boolean
        Using colorDialog As New ColorDialog
        colorDialog.Color = oldColor
        If colorDialog.ShowDialog = DialogResult.OK Then
            newColor = colorDialog.Color
            Return True
        Else
            newColor = Nothing
            Return False
        End If
        End Using
    End Function

#End Region

#Region " Marker Style and Size "

    ''' <summary>
    ''' SelectionChangeCommitted is raised only when the user changes the selection, not when code
    ''' sets it. The stored item value is cast back to MarkerStyle before being applied to the
    ''' series.
    ''' </summary>
    Private Sub CMB_PrimaryYAxis_MarkerStyle_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CMB_PrimaryYAxis_MarkerStyle.SelectionChangeCommitted
        If Loading Then Exit Sub
        PrimarySeries.MarkerStyle = CType(CMB_PrimaryYAxis_MarkerStyle.AFTListSelectedValue, DataVisualization.Charting.MarkerStyle)
    End Sub

    Private Sub CMB_SecondaryYAxis_MarkerStyle_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CMB_SecondaryYAxis_MarkerStyle.SelectionChangeCommitted
        If Loading Then Exit Sub
        SecondarySeries.MarkerStyle = CType(CMB_SecondaryYAxis_MarkerStyle.AFTListSelectedValue, DataVisualization.Charting.MarkerStyle)
    End Sub

    ''' <summary>
    ''' Marker size follows the trackbar directly and the label echoes it. It is muted while
    ''' Loading, so initial and reset values do not count as user edits.
    ''' </summary>
    Private Sub TB_PrimaryYAxis_MarkerSize_ValueChanged(sender As Object, e As EventArgs) Handles TB_PrimaryYAxis_MarkerSize.ValueChanged
        If Loading Then Exit Sub
        PrimarySeries.MarkerSize = TB_PrimaryYAxis_MarkerSize.Value
        LBL_PrimaryYAxis_MarkerSize.Text = TB_PrimaryYAxis_MarkerSize.Value.ToString()
    End Sub

    Private Sub TB_SecondaryYAxis_MarkerSize_ValueChanged(sender As Object, e As EventArgs) Handles TB_SecondaryYAxis_MarkerSize.ValueChanged
        If Loading Then Exit Sub
        SecondarySeries.MarkerSize = TB_SecondaryYAxis_MarkerSize.Value
        LBL_SecondaryYAxis_MarkerSize.Text = TB_SecondaryYAxis_MarkerSize.Value.ToString()
    End Sub

#End Region

    ''' <summary>
    ''' Number of interval steps across the axis range: 0..100 with interval 20 gives 5. The result
    ''' is fractional when the interval does not divide the range evenly; 0..100 by 30 gives about
    ''' 3.33.
    ''' </summary>
    Private Function CalculateTicks(ByVal axis As DataVisualization.Charting.Axis) As Double
        Return (axis.Maximum - axis.Minimum) / axis.Interval
    End Function

    ''' <summary>
    ''' Gives destinationAxis an interval that divides its own range into as many steps as
    ''' sourceAxis has. Two Y axes on one area therefore place their tick marks at the same relative
    ''' heights. Example: source 0..100 by 20 is 5 steps, so a destination of 0..50 gets 10.
    ''' </summary>
    Private Function CalculateInterval(ByVal sourceAxis As DataVisualization.Charting.Axis, ByVal destinationAxis As DataVisualization.Charting.Axis) As Double
        Return (destinationAxis.Maximum - destinationAxis.Minimum) / CalculateTicks(sourceAxis)
    End Function

    ''' <summary>
    ''' Derives one Y maximum from the other through ConversionFactor: the primary is the secondary
    ''' divided by it, and the secondary is the primary multiplied by it. Loading is raised while
    ''' the result is written into the matching text box. That stops the box's TextChanged handler
    ''' from parsing it and converting back the other way.
    ''' </summary>
    Private Sub ConvertYAxisMaximum(ByVal axis As ChartPropertyEnum)
        Select Case axis
            Case ChartPropertyEnum.PrimaryYAxis
                Loading = True
                PrimaryYAxis.Maximum = SecondaryYAxis.Maximum / ConversionFactor
                TXT_PrimaryYAxis_Maximum.Text = PrimaryYAxis.Maximum.ToString
                CalculateAxisNumberFormat(PrimaryYAxis)
                Loading = False
            Case ChartPropertyEnum.SecondaryYAxis
                Loading = True
                SecondaryYAxis.Maximum = PrimaryYAxis.Maximum * ConversionFactor
                TXT_SecondaryYAxis_Maximum.Text = SecondaryYAxis.Maximum.ToString
                CalculateAxisNumberFormat(SecondaryYAxis)
                Loading = False
        End Select
    End Sub

    ''' <summary>
    ''' Minimum counterpart of ConvertYAxisMaximum, with the same factor direction and the same
    ''' Loading guard around the text box write.
    ''' </summary>
    Private Sub ConvertYAxisMinimum(ByVal axis As ChartPropertyEnum)
        Select Case axis
            Case ChartPropertyEnum.PrimaryYAxis
                Loading = True
                PrimaryYAxis.Minimum = SecondaryYAxis.Minimum / ConversionFactor
                TXT_PrimaryYAxis_Minimum.Text = PrimaryYAxis.Minimum.ToString
                CalculateAxisNumberFormat(PrimaryYAxis)
                Loading = False
            Case ChartPropertyEnum.SecondaryYAxis
                Loading = True
                SecondaryYAxis.Minimum = PrimaryYAxis.Minimum * ConversionFactor
                TXT_SecondaryYAxis_Minimum.Text = SecondaryYAxis.Minimum.ToString
                CalculateAxisNumberFormat(SecondaryYAxis)
                Loading = False
        End Select
    End Sub

    ''' <summary>
    ''' Interval counterpart: with ConversionFactor 0.5, a primary interval of 10 gives a secondary
    ''' interval of 5, and a secondary interval of 5 gives back 10.
    ''' </summary>
    Private Sub ConvertYAxisInterval(ByVal axis As ChartPropertyEnum)
        Select Case axis
            Case ChartPropertyEnum.PrimaryYAxis
                Loading = True
                PrimaryYAxis.Interval = SecondaryYAxis.Interval / ConversionFactor
                TXT_PrimaryYAxis_Major.Text = PrimaryYAxis.Interval.ToString
                CalculateAxisNumberFormat(PrimaryYAxis)
                Loading = False
            Case ChartPropertyEnum.SecondaryYAxis
                Loading = True
                SecondaryYAxis.Interval = PrimaryYAxis.Interval * ConversionFactor
                TXT_SecondaryYAxis_Major.Text = SecondaryYAxis.Interval.ToString
                CalculateAxisNumberFormat(SecondaryYAxis)
                Loading = False
        End Select
    End Sub

    ''' <summary>
    ''' Re-derives one axis's interval from the other's step count via CalculateInterval and shows
    ''' it in that axis's Major box. This runs under Loading, so the box's handler neither re-parses
    ''' the value nor cascades back. The label format is refreshed afterwards.
    ''' </summary>
    Private Sub UpdateYAxisInterval(ByVal axis As ChartPropertyEnum)
        Select Case axis
            Case ChartPropertyEnum.PrimaryYAxis
                Loading = True
                PrimaryYAxis.Interval = CalculateInterval(SecondaryYAxis, PrimaryYAxis)
                TXT_PrimaryYAxis_Major.Text = PrimaryYAxis.Interval.ToString
                CalculateAxisNumberFormat(PrimaryYAxis)
                Loading = False
            Case ChartPropertyEnum.SecondaryYAxis
                Loading = True
                SecondaryYAxis.Interval = CalculateInterval(PrimaryYAxis, SecondaryYAxis)
                TXT_SecondaryYAxis_Major.Text = SecondaryYAxis.Interval.ToString
                CalculateAxisNumberFormat(SecondaryYAxis)
                Loading = False
        End Select
    End Sub

    ''' <summary>
    ''' Sets the axis label format string to the one Common.FindAxisNumberFormat returns for the
    ''' span Maximum minus Minimum; 0..0.5 passes 0.5 and 0..5000 passes 5000. It is called after
    ''' bound changes so the labels follow the new scale.
    ''' </summary>
    Private Sub CalculateAxisNumberFormat(ByVal axis As DataVisualization.Charting.Axis)
        axis.LabelStyle.Format = Common.FindAxisNumberFormat(axis.Maximum - axis.Minimum)
    End Sub

    ''' <summary>
    ''' Selects which chart element a shared routine acts on. Title is only handled by the label
    ''' text and font size routines.
    ''' </summary>
    Private Enum ChartPropertyEnum
        Title
        XAxis
        PrimaryYAxis
        SecondaryYAxis
    End Enum

End Class
