''' <summary>
''' The range graph: a range output graphed in GraphPropertiesForm as the main window opens it, and
''' saved as an image.
''' </summary>
Public Class GraphTests

    Public Sub New()
        Viewer.Start()
        Viewer.SelectPureFluid("water", 1)
    End Sub

    <Fact>
    Public Sub Graph_WaterOverATemperatureRange_SavesTheCurveAsAnImage()
        Viewer.SetInputs(inputmodeEnum.inputmode2ndRange, propertyEnum.propertyPressure, {"1"},
                         propertyEnum.propertyTemperature, {"200", "300", "25"})
        MainForm.CMB_Property1Units.Text = "MPa"
        MainForm.CMB_Property2Units.Text = "deg. C"
        Viewer.Calculate()

        Dim Graph As New GraphPropertiesForm
        MainForm.LoadGraphSelections(Graph)
        Graph.Show()
        Dim FileName As String = Path.Combine(Viewer.Folder, "graph.png")
        Using Viewer.FileDialogAnswer(FileName)
            Graph.SaveGraphDialog()
        End Using

        'The image has the chart's size and shows the curve in its colour (red)
        Using Image As New Drawing.Bitmap(FileName)
            Assert.Equal(Graph.GRA_Curve.Size, Image.Size)
            Dim Curve As Integer = 0
            For x As Integer = 0 To Image.Width - 1
                For y As Integer = 0 To Image.Height - 1
                    Dim Pixel As Drawing.Color = Image.GetPixel(x, y)
                    If Pixel.R > 200 AndAlso Pixel.G < 120 AndAlso Pixel.B < 120 Then Curve += 1
                Next
            Next
            Assert.InRange(Curve, 200, Image.Width * Image.Height \ 10)
        End Using
        Graph.Close()
    End Sub

End Class
