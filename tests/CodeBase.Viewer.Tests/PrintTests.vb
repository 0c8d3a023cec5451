Imports System.Drawing.Printing

''' <summary>
''' Print and print preview of the output (File > Print, Print Preview): the program's print
''' document over the output grid, printed with a preview controller as the preview window does.
''' Printing needs a printer: .ci/run sets up a virtual one (CUPS-PDF).
''' </summary>
Public Class PrintTests

    Public Sub New()
        Viewer.Start()
        Viewer.SelectPureFluid("water", 1)
    End Sub

    Private Function PrintPreviewPages() As PreviewPageInfo()
        Dim Document As New DataGridViewPrintDoc(MainForm.GRD_Output)
        Dim Controller As New PreviewPrintController
        Document.PrintController = Controller
        Document.Print()
        Assert.True(Document.DonePrinting)
        Return Controller.GetPreviewPageInfo()
    End Function

    'Dark pixels of a page (every other pixel across and down)
    Private Function Ink(ByVal Page As PreviewPageInfo) As Integer
        Dim Image As New Drawing.Bitmap(Page.Image)
        For x As Integer = 0 To Image.Width - 1 Step 2
            For y As Integer = 0 To Image.Height - 1 Step 2
                If Image.GetPixel(x, y).GetBrightness() < 0.5 Then Ink += 1
            Next
        Next
    End Function

    <Fact>
    Public Sub PrintPreview_CalculatedOutput_GivesPagesAndStartsEachSectionOnANewPageWhenAsked()
        Viewer.SetInputs(inputmodeEnum.inputmodeTwoPoints, propertyEnum.propertyPressure, {"1", "1"},
                         propertyEnum.propertyTemperature, {"250", "300"})
        MainForm.CMB_Property1Units.Text = "MPa"
        MainForm.CMB_Property2Units.Text = "deg. C"
        Viewer.Calculate()

        'Input data and results on one page, then each section on a page of its own, each page
        'holding more than the page header that a print of no section gives
        Dim HeaderOnly, Sections As PreviewPageInfo()
        Assert.Single(PrintPreviewPages())
        MainForm.PrintSectionsOnNewPages = True
        Try
            Sections = PrintPreviewPages()
            MainForm.PrintFormats(0).Use = False
            MainForm.PrintFormats(1).Use = False
            HeaderOnly = PrintPreviewPages()
        Finally
            MainForm.PrintSectionsOnNewPages = False
            MainForm.PrintFormats(0).Use = True
            MainForm.PrintFormats(1).Use = True
        End Try
        Assert.Equal(2, Sections.Length)
        Assert.All(Sections, Sub(Page) Assert.True(Ink(Page) > Ink(HeaderOnly(0))))
    End Sub

End Class
