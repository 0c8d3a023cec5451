' Rebuilds the pipe-flow chart on this form from the current entries. It reads the slurry density
' and the test pipe diameter, gets the measured points from CalculateRawDataGraphPoints and, when
' the points split into two groups, inserts a computed transition point between them. The measured
' curve is plotted first, then one scaled curve per scale-up diameter produced by
' NSLCalcScaledCurve from a CRawDataSet, then an optional power-law or Bingham plastic correlation
' curve. The transition point carries a flag of -1 through the data, and that flag is what marks
' it with an "X" on the measured and scaled curves. RhoSlurry, UnscaledPipeID, NumUniqueDiameters,
' UniqueDiameters and NumTurbulent are form-level state set here.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraCharts
Partial Friend Class NSLScalingForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Arrays here are used from index 1, with element 0 unused, while chart point collections are
    ''' 0-based, hence the I - 1 and J - 1 when annotating. Each validation failure shows a message
    ''' and returns early, leaving the chart already cleared.
    ''' </summary>
    Private Sub UpdateGraph()
        Dim LaminarOnly, TurbulentOnly As Boolean
        Dim Nstar(5), Ystar(5) As Single
        Dim J As Integer
        Dim RawNumDataPoints As Integer
        Dim XPoints(), YPoints() As Single
        Dim I As Integer
        Dim NumDataPoints As Integer
        Dim Column As Integer
        Dim RawXPoints(), RawYPoints() As Single
        Dim Ystar2() As Single
        Dim NumLaminar As Integer
        Dim NumElements As Integer
        Dim RawLaminarTurbulentFlag() As Integer
        Dim NstarGraph(), YstarGraph(), XgraphTrans() As Single
        Dim GraphLT() As Integer
        Dim UnscaledNumDataPoints() As Integer
        Dim NewSeries As Series
        Dim Ind As Integer

        Dim XDiam As Single
        Dim CurveID As Integer
        Dim RawDataSet As CRawDataSet
        Dim UnscaledDataSets() As CRawDataSet
        Dim xUnscaled As Single
        Dim yUnscaled As Single
        Dim IndSeries As Integer
        Dim NewCurveAnnot As TextAnnotation
        Dim RP As RelativePosition
        Dim NewCorrelation As Series
        Dim IndCorrel As Integer
        Dim CorrelationCurve As Integer


        'Erase the Curve
        GRA_Curve.Series.Clear()
        LBL_GraphTransitionNote.Visible = False
        ' The entered density is converted to lbm/ft3. When the box is blank, 62.375 lbm/ft3 is
        ' used instead, matching the water-density warning text.
        If Not String.IsNullOrEmpty(LocalSystemPropertiesForm.TXT_Density.Text) Then
            LBL_DensityWarning.Visible = False

            RhoSlurry = CSingle(LocalSystemPropertiesForm.TXT_Density.Text, False, False) * UNITS.Convert_To_lbm_ft3(LocalSystemPropertiesForm.CMB_DensityUnits.Text)
        Else
            LBL_DensityWarning.Visible = True

            RhoSlurry = 62.375
            LBL_DensityWarning.Text = "Density not entered on System Properties. Water density assumed."
        End If
        ' This runs after the density branch, so the constant-density notice replaces the
        ' blank-density warning text or appears on its own.
        If GetOption(LocalSystemPropertiesForm.FRM_Constant, -1) >= 1 Then
            LBL_DensityWarning.Visible = True

            LBL_DensityWarning.Text = "Density assumed to be constant for all curves"
        End If
        ' CurveID counts curves: 1 for the measured data plus one per scale-up diameter. It later
        ' sizes UnscaledNumDataPoints.
        CurveID = 1
        ' The test diameter is held in feet, the same unit as the entries of UniqueDiameters.
        UnscaledPipeID = CSingle(TXT_InnerDiameter.Text, False, False) * UNITS.Convert_To_Feet(CMB_InnerDiameterUnits.Text)
        NumUniqueDiameters = 0

        If CHK_ScaleupPlots.Checked Then
            If OPT_PlotScaleUp_Single.Checked Then
                ' A zero or negative scale-up diameter only warns. NumUniqueDiameters stays 0, so
                ' the scale-up plotting below is skipped while the measured curve is still drawn.
                If CSingle(TXT_GraphID.Text, False, False) <= 0 Then
                    ShowMessage("Data not entered for Scale-up Diameter. No Scale-up data plotted.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)

                Else
                    Incr(CurveID)
                    NumUniqueDiameters = 1
                    ' UniqueDiameters is used 1-based, so ReDim to 1 gives the single usable slot
                    ' at index 1.
                    ReDim UniqueDiameters(NumUniqueDiameters)
                    UniqueDiameters(NumUniqueDiameters) = CSingle(TXT_GraphID.Text, False, False) * UNITS.Convert_To_Feet(CMB_GraphIDUnits.Text)
                End If
            ElseIf OPT_PlotScaleUp_Multiple.Checked Then
                ' The count this leaves in NumUniqueDiameters is added to CurveID, so every scaled
                ' curve gets a slot in UnscaledNumDataPoints.
                Call SetupUniqueDiameters()

                CurveID = CurveID + NumUniqueDiameters
            End If
        End If

        'Check if InnerDiameter Exists...
        If UnscaledPipeID <= 0 Then
            ' This check runs after the scale-up setup but before any plotting. The user is taken
            ' to the raw data tab and, when possible, to the diameter box.
            ShowMessage("Data not entered for Test Pipe Diameter. Cannot create graph.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)

            TAB_Data.SelectedTab = TAB_RawData
            With TXT_InnerDiameter
                If .Visible And .Enabled Then
                    .Focus()
                End If
            End With


            Exit Sub
        End If
        With GRA_Curve
            .Series.Clear()
        End With

        ' The call fills every argument: the raw points with their regime flags and Ystar2, a
        ' flagged-point count returned as NumLaminar, and XPoints/YPoints, which later feed the
        ' scale-up data set.
        Call CalculateRawDataGraphPoints(RawNumDataPoints, RawXPoints, RawYPoints, Ystar2, RawLaminarTurbulentFlag, NumLaminar, XPoints, YPoints)


        'Make sure there are data points...
        If RawNumDataPoints <= 1 Then
            ShowMessage("At least two valid data points are needed for scaled data. Cannot create graph.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)

            TAB_Data.SelectedTab = TAB_RawData

            Exit Sub
        End If
        ' NumTurbulent takes the count the helper returned in NumLaminar, and NumDataPoints is the
        ' rest. In the mixed case the transition slot is placed right after the first
        ' NumDataPoints points.
        NumTurbulent = NumLaminar

        NumDataPoints = RawNumDataPoints - NumTurbulent

        ' Select Case takes the first matching case, so with 2 points and a count of 1 the Case 1
        ' message wins over the Case (RawNumDataPoints - 1) one. Rejecting 1 and RawNumDataPoints
        ' - 1 guarantees that, in the mixed case, both groups hold at least two points, which the
        ' four-point interpolation below needs.
        Select Case NumTurbulent
            Case 1
                ShowMessage("Cannot have a single turbulent data point because turbulent interpolation cannot be performed with a single point. Either add more turbulent data points are make the turbulent point laminar.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)


                Exit Sub

            Case (RawNumDataPoints - 1)
                ShowMessage("Cannot have a single laminar data point because laminar interpolation cannot be performed with a single point. Either add more laminar data points are make the laminar point turbulent.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)


                Exit Sub

            Case 0
                LaminarOnly = True
                TurbulentOnly = False

            Case RawNumDataPoints
                LaminarOnly = False
                TurbulentOnly = True

            Case Else
                LaminarOnly = False
                TurbulentOnly = False

                ' The note is shown only in the mixed case, the one case that inserts a computed
                ' transition point.
                LBL_GraphTransitionNote.Visible = True
        End Select
        ' Slot 1 holds the measured curve's point count and slots 2 onward hold each scaled
        ' curve's count, so the size must be 1 plus NumUniqueDiameters.
        ReDim UnscaledNumDataPoints(CurveID)

        UnscaledNumDataPoints(1) = RawNumDataPoints


        If Not LaminarOnly And Not TurbulentOnly Then
            ' The graph arrays are one slot longer than the raw data to make room for the inserted
            ' transition point.
            ReDim NstarGraph(RawNumDataPoints + 1), YstarGraph(RawNumDataPoints + 1), XgraphTrans(RawNumDataPoints + 1), GraphLT(RawNumDataPoints + 1)

            For I = 1 To RawNumDataPoints


                'If not Transition Point then add to the array...
                If RawLaminarTurbulentFlag(I) = 0 Then
                    NstarGraph(I) = RawXPoints(I)
                    YstarGraph(I) = RawYPoints(I)
                Else
                    'Assign the points to the array.
                    NstarGraph(I + 1) = RawXPoints(I)
                    YstarGraph(I + 1) = RawYPoints(I)
                    XgraphTrans(I + 1) = Ystar2(I)
                    GraphLT(I + 1) = RawLaminarTurbulentFlag(I)


                    'If it is transitional then the pervious two and the next two points must
                    'be assigned for the calculation.  Therefore the assignment is one less the index due to the transitional
                    'point not being populated.
                    If I = NumDataPoints + 1 Then
                        ' Indices I - 2 to I + 1 are the last two flag-0 points and the first two
                        ' flagged ones. InterpolateTwoLineIntersection writes its result from
                        ' these pairs into NstarGraph(I) and YstarGraph(I), the gap left by the
                        ' shift.
                        Nstar(1) = RawXPoints(I - 2)
                        Nstar(2) = RawXPoints(I - 1)
                        Nstar(3) = RawXPoints(I)
                        Nstar(4) = RawXPoints(I + 1)
                        Ystar(1) = RawYPoints(I - 2)
                        Ystar(2) = RawYPoints(I - 1)
                        Ystar(3) = RawYPoints(I)
                        Ystar(4) = RawYPoints(I + 1)


                        'Call the Transitional calculations...
                        Call InterpolateTwoLineIntersection(Nstar(1), Nstar(2), Nstar(3), Nstar(4), Ystar(1), Ystar(2), Ystar(3), Ystar(4), NstarGraph(I), YstarGraph(I))


                        'Flag the graph point with -1 which denotes that it is the transition point.
                        XgraphTrans(I) = 0
                        ' The -1 flag marks the inserted point. The annotation loops and the flag
                        ' column of the scale-up data set test for this value.
                        GraphLT(I) = -1

                    End If
                End If
            Next I

            'Add A Data Point
            UnscaledNumDataPoints(1) = RawNumDataPoints + 1

            ' A plain ReDim discards the old raw arrays, which are then refilled from the graph
            ' arrays, now one point longer.
            ReDim RawXPoints(UnscaledNumDataPoints(1)), RawYPoints(UnscaledNumDataPoints(1)), Ystar2(UnscaledNumDataPoints(1)), RawLaminarTurbulentFlag(UnscaledNumDataPoints(1))

            ' Preserve keeps the current XPoints/YPoints values, which then get the same one-slot
            ' insertion below.
            ReDim Preserve XPoints(UnscaledNumDataPoints(1)), YPoints(UnscaledNumDataPoints(1))

            For I = 1 To UnscaledNumDataPoints(1)
                RawXPoints(I) = NstarGraph(I)
                RawYPoints(I) = YstarGraph(I)
                Ystar2(I) = XgraphTrans(I)
                RawLaminarTurbulentFlag(I) = GraphLT(I)
            Next I

            ' Walking down from the top moves each value before it is overwritten. The old slots
            ' NumDataPoints + 1 to RawNumDataPoints end up one higher, and slot NumDataPoints + 1
            ' holds a copy of slot NumDataPoints until the interpolation overwrites it.
            For I = UnscaledNumDataPoints(1) To (NumDataPoints + 1) Step -1
                XPoints(I) = XPoints(I - 1)
                YPoints(I) = YPoints(I - 1)

            Next I


            ' The four neighbours skip the gap at NumDataPoints + 1, taking two slots below and
            ' two above, for example slots 2, 3, 5 and 6 when NumDataPoints is 3.
            Nstar(1) = XPoints(NumDataPoints - 1)
            Nstar(2) = XPoints(NumDataPoints)
            Nstar(3) = XPoints(NumDataPoints + 2)
            Nstar(4) = XPoints(NumDataPoints + 3)
            Ystar(1) = YPoints(NumDataPoints - 1)
            Ystar(2) = YPoints(NumDataPoints)
            Ystar(3) = YPoints(NumDataPoints + 2)
            Ystar(4) = YPoints(NumDataPoints + 3)
            'Call the Transitional calculations...
            Call InterpolateTwoLineIntersection(Nstar(1), Nstar(2), Nstar(3), Nstar(4), Ystar(1), Ystar(2), Ystar(3), Ystar(4), XPoints(NumDataPoints + 1), YPoints(NumDataPoints + 1))
        End If

        ' The measured curve is the first series added to the cleared chart, so its index is the
        ' lowest.
        NewSeries = New Series("New", ViewType.Line)

        'Add data ponts to series
        For I = 1 To UnscaledNumDataPoints(1)
            NewSeries.Points.Add(New SeriesPoint(CDbl(RawXPoints(I)), CDbl(RawYPoints(I))))
        Next

        'Add series to graph
        Ind = GRA_Curve.Series.Add(NewSeries)


        ' Square markers get a transparent fill and a border in the series colour. The final loop
        ' applies the same style again to every non-correlation series.
        GRA_Curve(Ind).LineMarkerOptions.Kind = MarkerKind.Square
        GRA_Curve(Ind).LineMarkerOptions.BorderColor = GRA_Curve(Ind).Color
        GRA_Curve(Ind).LineMarkerOptions.FillStyle.FillMode = FillMode.Solid
        GRA_Curve(Ind).LineMarkerOptions.Color = System.Drawing.Color.Transparent
        GRA_Curve(Ind).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True


        For I = 1 To UnscaledNumDataPoints(1)
            ' Only the -1 transition point gets an "X" label, placed at angle 90 on a tail
            ' connector of length 24.
            If RawLaminarTurbulentFlag(I) = -1 Then
                Dim ZeroShearPointAnnot As TextAnnotation
                ZeroShearPointAnnot = NewSeries.Points(I - 1).Annotations.AddTextAnnotation("X", "X")
                ZeroShearPointAnnot.ConnectorStyle = AnnotationConnectorStyle.Tail
                ZeroShearPointAnnot.Padding.All = 1
                ZeroShearPointAnnot.ShapeKind = ShapeKind.Rectangle
                ZeroShearPointAnnot.Border.Visibility = DevExpress.Utils.DefaultBoolean.True
                ZeroShearPointAnnot.Border.Thickness = 1
                ZeroShearPointAnnot.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.True

                ZeroShearPointAnnot.ShapePosition = New DevExpress.XtraCharts.RelativePosition()
                ' TryCast gives typed access to the RelativePosition just assigned, so its angle
                ' and connector length can be set.
                RP = TryCast(ZeroShearPointAnnot.ShapePosition, RelativePosition)


                RP.Angle = 90
                RP.ConnectorLength = 24
            End If
        Next I

        'Populate the Legends for int he case of multiple curves.
        If OPT_CrossPlotCorrelation_Power.Checked Or OPT_CrossPlotCorrelation_Bingham.Checked Or CHK_ScaleupPlots.Checked Then
            ' The measured curve is named from the test diameter as entered, in its own units.
            With GRA_Curve
                .Legend.Visible = True
                XDiam = CSingle(TXT_InnerDiameter.Text, False, False)
                .Series(Ind).Name = FormattedNumber(XDiam, XDiam, XDiam, 3) + " " + CMB_InnerDiameterUnits.Text
            End With
        End If


        'Determine the other plots
        If (OPT_PlotScaleUp_Multiple.Checked Or OPT_PlotScaleUp_Single.Checked) And NumUniqueDiameters > 0 Then
            ' NumUniqueDiameters is reset to 0 earlier and set only when CHK_ScaleupPlots is
            ' checked, so this block runs only for an enabled scale-up with at least one diameter.
            RawDataSet = New CRawDataSet
            ReDim UnscaledDataSets(NumUniqueDiameters)

            With RawDataSet
                ' Group 1 holds the pressure values and group 2 the regime flags, so the -1
                ' transition marker travels with each point into the scaled data.
                .ResetNumYGroups(2)
                .XUnits = "feet/sec"
                .YUnits(1) = "ft/100 ft"
                .YUnits(2) = "None"
            End With

            'Add the Points from the Lam Turb Transition to the Raw DataData
            With RawDataSet
                For I = 1 To UnscaledNumDataPoints(1)
                    ' XPoints/YPoints already include the inserted transition point in the mixed
                    ' case. Y is multiplied by 100 to match the ft/100 ft units declared for group
                    ' 1, and the flag is added with the column returned for the same point.
                    Column = .AddXYData(XPoints(I), YPoints(I) * 100, 1, 0, False)
                    Column = .AddXYData(XPoints(I), CSng(RawLaminarTurbulentFlag(I)), 2, Column, False)
                Next
            End With

            ' The set is converted once and shared by every diameter in the loop below.
            RawDataSet.SetupArraysInSolverUnits(-1, -1, -1)

            For I = 1 To NumUniqueDiameters
                NewSeries = New Series("New", ViewType.Line)

                ' Scales the measured set from UnscaledPipeID to this diameter at RhoSlurry and
                ' returns the result in UnscaledDataSets(I).
                Call NSLCalcScaledCurve(UnscaledPipeID, RawDataSet, UniqueDiameters(I), UnscaledDataSets(I), RhoSlurry)


                ' The count goes in slot I + 1 because slot 1 belongs to the measured curve.
                UnscaledNumDataPoints(I + 1) = UnscaledDataSets(I).NumDataPoints

                'Add data ponts to series
                For J = 1 To UnscaledDataSets(I).NumDataPoints
                    ' The scaled values are in solver units (velocity and Jm), so each one is
                    ' converted back to the user's flow and pressure parameters using this curve's
                    ' diameter and the slurry density.
                    xUnscaled = GetUserFlowFromVelocity(UnscaledDataSets(I).XValueSolverUnits(J), UniqueDiameters(I), RhoSlurry)
                    yUnscaled = GetUserPressureFromJm(UnscaledDataSets(I).YValueSolverUnits(J, 1), UniqueDiameters(I), RhoSlurry)

                    NewSeries.Points.Add(New SeriesPoint(CDbl(xUnscaled), CDbl(yUnscaled)))
                Next

                'Add series to graph
                IndSeries = GRA_Curve.Series.Add(NewSeries)

                GRA_Curve(IndSeries).LineMarkerOptions.Kind = MarkerKind.Square
                GRA_Curve(IndSeries).LineMarkerOptions.BorderColor = GRA_Curve(IndSeries).Color
                GRA_Curve(IndSeries).LineMarkerOptions.FillStyle.FillMode = FillMode.Solid
                GRA_Curve(IndSeries).LineMarkerOptions.Color = System.Drawing.Color.Transparent
                GRA_Curve(IndSeries).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True


                For J = 1 To UnscaledDataSets(I).NumDataPoints
                    ' Group 2 of the scaled set is read back as flags, so the -1 transition point
                    ' is marked on each scaled curve as well.
                    If CInt(UnscaledDataSets(I).YValue(J, 2)) = -1 Then
                        NewCurveAnnot = GRA_Curve.Series(IndSeries).Points(J - 1).Annotations.AddTextAnnotation("X", "X")
                        NewCurveAnnot.ConnectorStyle = AnnotationConnectorStyle.Tail
                        NewCurveAnnot.Padding.All = 1
                        NewCurveAnnot.ShapeKind = ShapeKind.Rectangle
                        NewCurveAnnot.Border.Visibility = DevExpress.Utils.DefaultBoolean.True
                        NewCurveAnnot.Border.Thickness = 1
                        NewCurveAnnot.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.True

                        NewCurveAnnot.ShapePosition = New DevExpress.XtraCharts.RelativePosition()
                        RP = TryCast(NewCurveAnnot.ShapePosition, RelativePosition)


                        RP.Angle = 90
                        RP.ConnectorLength = 24
                    End If
                Next

                'Populate the Legends for in the case of multiple curves.
                If OPT_PlotScaleUp_Single.Checked Then
                    With GRA_Curve
                        .Legend.Visible = True
                        XDiam = CSingle(TXT_GraphID.Text, False, False)
                        .Series(IndSeries).Name = FormattedNumber(XDiam, XDiam, XDiam, 3) + " " + CMB_GraphIDUnits.Text
                    End With
                Else
                    With GRA_Curve
                        .Legend.Visible = True
                        XDiam = CSingle(CStr(UniqueDiameters(I) * UNITS.Convert_From_Feet(CMB_InnerDiameterUnits.Text)), False, False)
                        .Series(IndSeries).Name = FormattedNumber(XDiam, XDiam, XDiam, 3) + " " + CMB_InnerDiameterUnits.Text
                    End With
                End If

            Next I
        End If
        'Find the Correlation Points
        If CHK_CrossPlotCorrelation.Checked Then
            ' Both helpers overwrite RawXPoints and RawYPoints and set NumElements. The measured
            ' points are already in the first series, so reusing the arrays removes nothing from
            ' the chart. If neither option is selected, NumElements stays 0 and an empty series is
            ' added.
            If (OPT_CrossPlotCorrelation_Power.Checked) Then
                'Need the Number of Points for the Correlation
                Call CalculatePowerLawGraphPoints(NumElements, RawXPoints, RawYPoints)

            ElseIf OPT_CrossPlotCorrelation_Bingham.Checked Then
                'Need the Number of Points for the Correlation
                Call CalculateBinghamPlasticGraphPoints(NumElements, RawXPoints, RawYPoints)

            End If
            'Add the Correlation Data
            NewCorrelation = New Series("New", ViewType.Line)

            'Add data ponts to series
            For I = 1 To NumElements
                NewCorrelation.Points.Add(New SeriesPoint(CDbl(RawXPoints(I)), CDbl(RawYPoints(I))))
            Next

            'Add series to graph
            IndCorrel = GRA_Curve.Series.Add(NewCorrelation)


            ' The correlation is drawn as a plain line with no markers.
            GRA_Curve(IndCorrel).MarkerVisibility = DevExpress.Utils.DefaultBoolean.False
        End If

        ' The last series is the correlation only when CHK_CrossPlotCorrelation is checked, and
        ' the names below are applied only in that case.
        CorrelationCurve = GRA_Curve.Series.Count - 1

        If CHK_CrossPlotCorrelation.Checked And OPT_CrossPlotCorrelation_Power.Checked Then
            GRA_Curve.Series(CorrelationCurve).Name = "Power Law"
        ElseIf CHK_CrossPlotCorrelation.Checked And OPT_CrossPlotCorrelation_Bingham.Checked Then
            Call CalculateBinghamPlasticGraphPoints(NumElements, RawXPoints, RawYPoints)
            GRA_Curve.Series(CorrelationCurve).Name = "Bingham Plastic"
        End If

        'Input Graph Data
        GRA_Curve.SetDefaultStyle(False, Nothing, Nothing)


        With GRA_Curve

            ' The selected graph tab picks the scale: index 0 is linear and index 1 is log-log.
            Select Case GetOption(TAB_Graph, -1)
                Case 0
                    'Normal Graph
                    .AxisX.Logarithmic = False
                    .AxisY.Logarithmic = False
                    .AxisX.NumericScaleOptions.MinGridSpacingLength = 20
                    .AxisY.NumericScaleOptions.MinGridSpacingLength = 30
                    ' Side margins are 10% of the current range on each axis. For example, an X
                    ' range from 0 to 50 gives a margin of 5.
                    .AxisX.WholeRange.SideMarginsValue = (.AxisX.WholeRange.MaxValue - .AxisX.WholeRange.MinValue) * 0.1
                    .AxisY.WholeRange.SideMarginsValue = (.AxisY.WholeRange.MaxValue - .AxisY.WholeRange.MinValue) * 0.1

                Case 1
                    'Log-Log Graph
                    .AxisX.Logarithmic = True
                    .AxisY.Logarithmic = True
                    ' The log-log view uses a fixed range of 1 to 100 on both axes, ten minor
                    ' ticks, and tick marks that cross the axis.
                    .AxisY.WholeRange.MaxValue = 100
                    .AxisY.WholeRange.MinValue = 1
                    .AxisX.WholeRange.MaxValue = 100
                    .AxisX.WholeRange.MinValue = 1
                    .AxisX.NumericScaleOptions.AutoGrid = True
                    .AxisY.NumericScaleOptions.AutoGrid = True
                    .AxisX.MinorCount = 10
                    .AxisY.MinorCount = 10
                    .AxisX.Tickmarks.Length = 4
                    .AxisY.Tickmarks.Length = 4
                    .AxisX.Tickmarks.CrossAxis = True
                    .AxisY.MinorCount = 10
            End Select

            'Determine the parameter type for each axis
            'also need to determine units type that will be on that axis
            'X Label.. Add units type
            .AxisX.Title.Text = FlowParameterText(GetFlowTypeFromText(CMB_SlurryFlowParameter.Text), 0) + " " + AddParen(CMB_XUnits.Text, False)
            'y Label... AddUnitsType
            .AxisY.Title.Text = PressureParameterText(GetPressureTypeFromText(CMB_SlurryPressureParameter.Text), 2, 0, False) + " " + AddParen(CMB_YUnits.Text, False)
        End With

        ' Styles are applied again to every series after SetDefaultStyle. When the correlation box
        ' is checked, the last series becomes a thick red line without markers, and every other
        ' series gets the square marker style.
        For I = 0 To GRA_Curve.Series.Count - 1


            If CHK_CrossPlotCorrelation.Checked And I = (GRA_Curve.Series.Count - 1) Then
                GRA_Curve(I).Color = System.Drawing.Color.Red
                GRA_Curve(I).LineStyle.Thickness = 2
                GRA_Curve(I).MarkerVisibility = DevExpress.Utils.DefaultBoolean.False
            Else
                GRA_Curve(I).LineMarkerOptions.Kind = MarkerKind.Square
                GRA_Curve(I).LineMarkerOptions.BorderColor = GRA_Curve(I).Color
                GRA_Curve(I).LineMarkerOptions.FillStyle.FillMode = FillMode.Solid
                GRA_Curve(I).LineMarkerOptions.Color = System.Drawing.Color.Transparent
                GRA_Curve(I).MarkerVisibility = DevExpress.Utils.DefaultBoolean.True

            End If


        Next

    End Sub

End Class
