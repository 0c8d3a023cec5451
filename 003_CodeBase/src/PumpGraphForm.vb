' Plots a pump's performance on the GRA_Curve chart and shows it as a modal dialog. The caller
' sets FormJctObj, LocalCustomJctObj, LocalPumpIndex and the operating flow and head, then calls
' ShowForm. ShowForm runs SetupPumpObjects to load the current configuration, pump and raw data,
' and then UpdateGraph builds the series. The series go in a fixed order: the head curve at index
' 0, the NPSH curve at index 1 when it exists, then the operating-point marker, with the
' efficiency curve added last. UpdateYAxis and MaxHeadInGraph depend on that order.
#Region "Directives"

Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.Utils

#End Region

Friend Class PumpGraphForm

  Friend FormJctObj As CJctCommon
  Friend LocalCustomJctObj As CCustomJct
  Friend LocalPumpIndex As Integer
  Private LocalConfig As CPumpConfiguration
  Private LocalPump As CJctPump
  Private RawDataObj As CRawDataSet
  Friend OperatingPressure As Single
  Friend OperatingHead As Single
  Friend OperatingFlow As Single
  Friend OperatingFlowType As Integer
  Friend OperatingDensity As Single
  Friend ParameterSource As Integer

#Region "Enums"

  ''' <summary>
  ''' Values passed to DrawXYDataOnGraph to choose which raw-data column to plot.
  ''' </summary>
  Private Enum dataTypeEnum
    dataTypePerformance = 1
    dataTypeNPSH =2
    dataTypeEfficiency = 3
  End Enum
  
#End Region

#Region "Update"

  ''' <summary>
  ''' Clears the chart and redraws every series from LocalConfig, so SetupPumpObjects must have run
  ''' first. When EXE_Mode is set, errors are skipped and the remaining steps still run.
  ''' </summary>
  Private Sub UpdateGraph(Optional ByRef DataType As Integer = dataTypeEnum.dataTypePerformance)

    If EXE_Mode = True Then On Error Resume Next
    Dim NumPts As Integer
    ' Each fitted curve is sampled at one more point than the table maximum.
    NumPts = COMPDATA.GeneralPref.MaxDataPointsInTables + 1

    'Get Runout Flow in valid units
    Dim RunoutFlow As Single
    ' The fit data is in the pump's own flow units, so runout flow and the X maximum are kept
    ' in those same units for plotting.
    RunoutFlow = LocalConfig.RunoutFlow

    'Set Maximum X to the input maximum
    Dim MaxXUsed As Single
    MaxXUsed = LocalConfig.MaxGraphX

    Dim Consts() As Single

    Dim strValue As String 

    ReDim Consts(LocalConfig.NumEffCurveFitConsts - 1)
    ReDim Consts(LocalConfig.NumNPSHCurveFitConsts - 1)

    'Head curve fit Constants
    ReDim Consts(LocalConfig.NumCurveFitConsts - 1)

    GRA_Curve.Series.Clear()

    Dim I As Integer
    ' A fit type of 1 draws from curve-fit constants and 2 draws from the raw data set. Any other
    ' value adds nothing here.
    Select Case LocalConfig.CurveFitType
      Case 1

        For I = 0 To LocalConfig.NumCurveFitConsts - 1
          Consts(I) = LocalConfig.CurveFitConstant(I)
        Next I
        GRAPHICS.DrawCurveOnGraph(GRA_Curve, GlobalMod.curvefittypeEnums.headcapacitycurve, LocalConfig.NumCurveFitConsts, Consts, MaxXUsed, 0, NumPts, False, RunoutFlow, "")

      Case 2
        GRAPHICS.DrawXYDataOnGraph(GRA_Curve, RawDataObj, PumpGraphForm.dataTypeEnum.dataTypePerformance, False, 1, 1, "")
    End Select

    'Remember series are accessed 0 based
    GRA_Curve(0).LineStyle.DashStyle = DashStyle.Solid
    GRA_Curve(0).LineStyle.Thickness = 2
    GRA_Curve(0).Color = System.Drawing.Color.Red

    If LocalConfig.NPSHDataExists = True Then
      Select Case LocalConfig.NPSHCurveFitType
        Case 1
          ' The array is resized to the NPSH constant count before it is filled, because the head
          ' constants used a different length.
          ReDim Consts(LocalConfig.NumNPSHCurveFitConsts - 1)
          For I = 0 To LocalConfig.NumNPSHCurveFitConsts - 1
            Consts(I) = LocalConfig.NPSHCurveFitConstant(I)
          Next I
          GRAPHICS.DrawCurveOnGraph(GRA_Curve, GlobalMod.curvefittypeEnums.headcapacitycurve, LocalConfig.NumNPSHCurveFitConsts, Consts, MaxXUsed, 0, NumPts, False, RunoutFlow, "")

        Case 2
          GRAPHICS.DrawXYDataOnGraph(GRA_Curve, RawDataObj, PumpGraphForm.dataTypeEnum.dataTypeNPSH, False, 1, 1, "")
      End Select
      'Remember series are accessed 0 based
      GRA_Curve(1).LineStyle.DashStyle = DashStyle.Solid
      GRA_Curve(1).LineStyle.Thickness = 2
      GRA_Curve(1).Color = System.Drawing.Color.Blue

    End If

    'Draw Operating Point and X-Y Planes
    Dim NewPointSeries As Series 
    NewPointSeries = New Series("New", ViewType.Line)


    Dim XValues(2) As Single
    Dim Values(2) As Single


    ' The marker is an L shape drawn through the operating point. For example, with RunoutFlow
    ' 100, flow 50, head 200 and a Y range of 0–400, the points are (47,200), (50,200) and
    ' (50,180). When there is no runout flow, the horizontal leg is 5% of the X range.
    If RunoutFlow > 0 Then
      XValues(0) = CDbl(OperatingFlow - 0.03 * RunoutFlow)
    Else
      XValues(0) = OperatingFlow - 0.05 * (GRA_Curve.AxisX.WholeRange.MaxValue - GRA_Curve.AxisX.WholeRange.MinValue)
    End If


    Values(0) = OperatingHead

    XValues(1) = OperatingFlow
    Values(1) = OperatingHead

    XValues(2) = OperatingFlow
    ' The axis ranges are read at this point, so the curves must already be on the chart for the
    ' marker legs to scale with them.
    Values(2) = OperatingHead - 0.05 * (GRA_Curve.AxisY.WholeRange.MaxValue - GRA_Curve.AxisY.WholeRange.MinValue)

    For I = 0 To XValues.Length - 1
      NewPointSeries.Points.Add(New SeriesPoint(XValues(I), New Double() {Values(I)}))
    Next I

    Dim dcNewSeriesIndex As Integer
    ' Series.Add returns the new index, which is 1 or 2 depending on whether an NPSH series was
    ' added.
    dcNewSeriesIndex = GRA_Curve.Series.Add(NewPointSeries)
    GRA_Curve(dcNewSeriesIndex).LineStyle.DashStyle = DashStyle.Solid
    GRA_Curve(dcNewSeriesIndex).LineStyle.Thickness = 2
    GRA_Curve(dcNewSeriesIndex).Color = System.Drawing.Color.Black
    GRA_Curve(dcNewSeriesIndex).MarkerVisibility = DefaultBoolean.False

    'Setup any efficiency data
    If LocalConfig.EfficiencyDataExists = True Then
      Select Case LocalConfig.EffCurveFitType
        Case 1
          ReDim Consts(LocalConfig.NumEffCurveFitConsts - 1)
          For I = 0 To LocalConfig.NumEffCurveFitConsts - 1
            Consts(I) = LocalConfig.EffCurveFitConstant(I)
          Next I
          ' Only the efficiency curve is passed True here; UpdateYAxis gives it the second Y-axis
          ' title.
          GRAPHICS.DrawCurveOnGraph(GRA_Curve, GlobalMod.curvefittypeEnums.headcapacitycurve, LocalConfig.NumEffCurveFitConsts, Consts, MaxXUsed, 0, NumPts, True, RunoutFlow, "")

        Case 2
          GRAPHICS.DrawXYDataOnGraph(GRA_Curve, RawDataObj, PumpGraphForm.dataTypeEnum.dataTypeEfficiency, True, 1, 1, "")

      End Select

      ' The efficiency series is styled through Series.Count - 1 because it is the last series
      ' added.
      GRA_Curve(GRA_Curve.Series.Count - 1).LineStyle.DashStyle = DashStyle.Dash
      GRA_Curve(GRA_Curve.Series.Count - 1).LineStyle.Thickness = 2
      GRA_Curve(GRA_Curve.Series.Count - 1).Color = System.Drawing.Color.Yellow
    End If
    Dim JunctionIndex As Integer
    JunctionIndex = LocalPumpIndex
    strValue = "Custom Pump: " & FormJctObj.CustomName
    Dim OperatingPumpText As String 
    OperatingPumpText = "Operating Pump: " & GlobalMod.JctObj(JunctionIndex).NumberAndName(True, 1, False)
    ' For example, a 30-character custom line plus a 40-character operating line gives 70, so both
    ' lines are shown. A 90-character custom line is cut to 80 characters. A 50-character custom
    ' line with a 40-character operating line shows only the custom line.
    If strValue.Length + OperatingPumpText.Length <= 80 Then
      strValue = strValue & vbLf & OperatingPumpText
    ElseIf strValue.Length > 80 Then
      strValue = strValue.Substring(0, 80)
    End If
    GRA_Curve.Titles(0).Text = strValue

    UpdateXAxis()
    UpdateYAxis()

  End Sub

  Private Sub UpdateXAxis()

    With GRA_Curve.AxisX
      ' The axis title comes from the pump's flow type, and the units are appended in parentheses
      ' only when UnitsExist reports them.
      .Title.Text = FlowParameterText(LocalPump.FlowType, 0)
      If UnitsExist(LocalPump.FlowUnits) = True Then .Title.Text = .Title.Text & " (" & LocalPump.FlowUnits & ")"
    End With

  End Sub

  Private Sub UpdateYAxis()

    With GRA_Curve

      .AxisY.Title.Text = PressureParameterText(LocalPump.PressureType, -1, 0, False) & " " & Common.AddParen(FormJctObj.JPump.PressureUnits, False)

      ' Series 0 and 1 are renamed for the legend only when an NPSH curve occupies index 1.
      If LocalConfig.NPSHDataExists = True Then
        .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
        .Series(0).Name = PressureParameterText(LocalPump.PressureType, 0, 1, False)
        .Series(1).Name = PressureParameterText(LocalPump.PressureType, -1, 1, True)
      End If
      'Label the second y-axis (efficiency if applicable)
      'Then set visibility
      If LocalConfig.EfficiencyDataExists = True Then
        .AxisY2.Title.Text = EfficiencyParameterText(LocalPump.PowerType, 0)
        .AxisY2.Title.Text = .AxisY2.Title.Text & " " & Common.AddParen(LocalPump.PowerUnits, False)
        ' The last series is the efficiency curve, matching the order used in UpdateGraph.
        .Series(.Series.Count - 1).Name = EfficiencyParameterText(LocalPump.PowerType, 1)
      End If

      .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True

    End With

  End Sub

#End Region

  Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
    Me.Close()
  End Sub

  Private Sub BTN_Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Copy.Click
    ' The chart is rendered to a bitmap and placed on the clipboard as an image.
    System.Windows.Forms.Clipboard.SetImage(GRA_Curve.GetBitmap)
  End Sub

  Private Sub BTN_CustomGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CustomGraph.Click
  End Sub

  Private Sub PumpGraphForm_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    SetFonts(Me)

    Me.Text = "Pump Curve"

  End Sub

  Private Sub PumpGraphForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    Dim KeyCode As Integer = eventArgs.KeyCode
    ' Integer division by &H10000 moves the Shift, Control and Alt flags of KeyData down to 1, 2
    ' and 4.
    Dim Shift As Integer = eventArgs.KeyData \ &H10000
    If EXE_Mode = True Then On Error Resume Next

    ' Both comparisons are evaluated before And, so the test matches K only when Control is the
    ' sole modifier.
    If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then

    End If

  End Sub

#Region "Common Control Operations"

  Private Sub BTN_PrintGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_PrintGraph.Click

    PrintGeneralGraph(GRA_Curve, PrinterMod.ExportEnum.none)

  End Sub

#End Region

#Region "Form Functions"

  Private Sub SetupPumpObjects()

    'Get a local copy of the configuration and pump objects.

    'Pump configuration data
    LocalConfig = Nothing
    LocalConfig = New CPumpConfiguration
    With FormJctObj.JPump
      ' LocalConfig takes whatever PumpConfig returns for the pump's CurrentConfig, replacing the
      ' object created just above.
      LocalConfig = .PumpConfig(.CurrentConfig)
    End With

    'Pump Junction Data
    LocalPump = Nothing
    LocalPump = New CJctPump
    LocalPump = FormJctObj.JPump

    'Setup the raw data if necessary
    If LocalConfig.CurveFitType = 2 Or LocalConfig.NPSHCurveFitType = 2 Or LocalConfig.EffCurveFitType = 2 Then
      RawDataObj = New CRawDataSet
      ' Raw data is indexed by the same CurrentConfig as LocalConfig, so both describe one
      ' configuration.
      RawDataObj = LocalCustomJctObj.CustomPumpRawDataObj(LocalPump.CurrentConfig)
    End If

  End Sub

  Friend Sub ShowForm()
    If EXE_Mode = True Then On Error Resume Next
    Dim ThisCursor As System.Windows.Forms.Cursor
    ThisCursor = System.Windows.Forms.Cursor.Current
    ' The wait cursor covers graph building and is restored before ShowDialog blocks until the
    ' form closes.
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    'Perform common form setup
    SetupPumpObjects()

    UpdateGraph()
    ' The default style is applied after UpdateGraph has added all the series.
    GRA_Curve.SetDefaultStyle(True, Nothing, Nothing)

    System.Windows.Forms.Cursor.Current = ThisCursor
    ShowDialog()

  End Sub

#End Region

#Region "Graph Functions"

  ''' <summary>
  ''' Returns the largest Y value found in series 0, the head curve. It returns 0 when no point
  ''' examined exceeds 0.
  ''' </summary>
  Private Function MaxHeadInGraph() As Single

    Dim I As Integer
    Dim MaxHead As Single
    MaxHead = 0

    With GRA_Curve.Series(0)
      For I = 1 To .Points.Count - 1
        If .Points(I).Values(0) > MaxHead Then MaxHead = CSng(.Points(I).Values(0))
      Next I
    End With 


    MaxHeadInGraph = MaxHead

  End Function

#End Region

End Class
