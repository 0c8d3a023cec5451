Imports CodeBase
Imports DevExpress.XtraCharts

Public Class GraphTests
    Private Shared Function CountPixels(ByVal Picture As Bitmap, ByVal Wanted As Color) As Integer
        Dim Count As Integer
        For X As Integer = 0 To Picture.Width - 1
            For Y As Integer = 0 To Picture.Height - 1
                Dim P As Color = Picture.GetPixel(X, Y)
                If Math.Abs(CInt(P.R) - Wanted.R) < 40 And Math.Abs(CInt(P.G) - Wanted.G) < 40 And Math.Abs(CInt(P.B) - Wanted.B) < 40 Then Count += 1
            Next
        Next
        Return Count
    End Function

    <Fact>
    Public Sub AGraphGivenPointsDrawsTheirLineInTheSeriesColour()
        Using Graph As New RENVEVIAGraph With {.Size = New Size(300, 200)}
            Graph.SetDefaultStyle(True)
            Assert.Equal(0, CountPixels(Graph.GetBitmap(), Color.Red))
            Dim Curve As New Series("Curve", ViewType.Line)
            For X As Integer = 0 To 10
                Curve.Points.Add(New SeriesPoint(X, X * X))
            Next
            Dim Index As Integer = Graph.Series.Add(Curve)
            Graph(Index).Color = Color.Red
            Graph(Index).LineStyle.Thickness = 2
            Assert.True(CountPixels(Graph.GetBitmap(), Color.Red) > 200)
        End Using
    End Sub

    <Fact>
    Public Sub ScaleMeRoundsEachAutomaticAxisAroundItsData()
        Using Graph As New RENVEVIAGraph
            Dim Data As New Series("Data", ViewType.Point)
            Data.Points.Add(New SeriesPoint(0.3, 2.0))
            Data.Points.Add(New SeriesPoint(47, 380.0))
            Graph.Series.Add(Data)
            Graph.AxisY.Logarithmic = True
            Graph.ScaleMe()
            Assert.Equal(0.0, Graph.AxisX.WholeRange.MinValue)
            Assert.Equal(50.0, Graph.AxisX.WholeRange.MaxValue)
            Assert.Equal(1.0, Graph.AxisY.WholeRange.MinValue, 9)
            Assert.Equal(1000.0, Graph.AxisY.WholeRange.MaxValue, 9)
            Assert.False(Graph.AxisX.WholeRange.Auto)
        End Using
    End Sub
End Class
