Imports DevExpress.XtraCharts

''' <summary>
''' Curves on the program's graph: a curve fit (polynomial constants from 0) or raw data points
''' as a line series, on the secondary Y axis where asked.
''' </summary>
Friend Module GRAPHICS

    ''' <summary>
    ''' Adds the curve y = Consts(0) + Consts(1) x + ... at NumPts points from MinX to MaxX (to
    ''' RunoutFlow where that is set and smaller, or where MaxX is not set).
    ''' </summary>
    Friend Sub DrawCurveOnGraph(ByVal Graph As RENVEVIAGraph, ByVal CurveType As curvefittypeEnums, ByVal NumConsts As Integer, ByVal Consts() As Single,
                                ByVal MaxX As Single, ByVal MinX As Single, ByVal NumPts As Integer, ByVal SecondaryAxis As Boolean, ByVal RunoutFlow As Single, ByVal Name As String)
        If RunoutFlow > 0 AndAlso (MaxX <= MinX OrElse RunoutFlow < MaxX) Then MaxX = RunoutFlow
        Dim Curve As New Series(Name, ViewType.Line)
        For i As Integer = 0 To NumPts - 1
            Dim X As Double = MinX + (MaxX - MinX) * i / Math.Max(1, NumPts - 1)
            Dim Y As Double = 0
            For k As Integer = NumConsts - 1 To 0 Step -1
                Y = Y * X + Consts(k)
            Next
            Curve.Points.Add(New SeriesPoint(X, New Double() {Y}))
        Next
        AddCurve(Graph, Curve, SecondaryAxis)
    End Sub

    ''' <summary>Adds the raw data points of DataType (1 performance, 2 NPSH, 3 efficiency) as a line, in order of flow.</summary>
    Friend Sub DrawXYDataOnGraph(ByVal Graph As RENVEVIAGraph, ByVal RawData As CRawDataSet, ByVal DataType As Integer, ByVal SecondaryAxis As Boolean, ByVal XFactor As Single, ByVal YFactor As Single, ByVal Name As String)
        Dim Curve As New Series(Name, ViewType.Line)
        Dim Points As New SortedList(Of Double, Double)
        For i As Integer = 1 To RawData.NumDataPoints
            Points(RawData.XValue(i) * XFactor) = RawData.YValue(i, DataType) * YFactor
        Next
        For Each Pair As KeyValuePair(Of Double, Double) In Points
            Curve.Points.Add(New SeriesPoint(Pair.Key, New Double() {Pair.Value}))
        Next
        AddCurve(Graph, Curve, SecondaryAxis)
    End Sub

    ''' <summary>
    ''' Clears the host's output windows (a stand-in: the pipe-network program's output windows are
    ''' absent, so there is nothing to clear and Cancelled stays as it is; the user is never asked).
    ''' </summary>
    Friend Sub ClearOutputWindows(ByVal Steady As Boolean, ByVal Transient As Boolean, ByVal Graphs As Boolean, ByRef Cancelled As Boolean, ByVal Ask As Boolean)
    End Sub

    ''' <summary>
    ''' Puts the graph's data on the clipboard as text: for each series its name, then a line of
    ''' X and Y, tab separated, for each point.
    ''' </summary>
    Friend Sub CopyGraphData(ByVal Graph As RENVEVIAGraph, ByVal Unused As Object)
        Dim Text As New System.Text.StringBuilder
        For Each Curve As Series In Graph.Series
            Text.AppendLine(Curve.Name)
            For Each Point As SeriesPoint In Curve.Points
                Text.Append(Point.Argument).Append(vbTab).AppendLine(CStr(Point.Values(0)))
            Next
        Next
        If Text.Length > 0 Then My.Computer.Clipboard.SetText(Text.ToString)
    End Sub

    Private Sub AddCurve(ByVal Graph As RENVEVIAGraph, ByVal Curve As Series, ByVal SecondaryAxis As Boolean)
        If SecondaryAxis Then
            CType(Curve.View, LineSeriesView).AxisY = Graph.AxisY2
        End If
        Graph.Series.Add(Curve)
    End Sub

End Module
