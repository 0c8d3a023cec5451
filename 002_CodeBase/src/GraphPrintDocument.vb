' Prints a chart on a single landscape page. OnBeginPrint sets the orientation, margins and job
' state. OnPrintPage draws a boxed header band with the title and date, renders the chart to an
' in-memory bitmap and stretches it over the area below the header. The page is always the last
' one, so DonePrinting becomes True after it.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization.Charting
Public Class GraphPrintDocument
    Inherits PrintDocument
    Private CurrentDate As Date
    Private CurrentPoint As Point
    Private Font As Font
    Private Graph As Chart
    Private Origin As Point
    Private PageMargin As Integer
    Private PrintPreview As Boolean
    Private RealMarginBounds As Rectangle
    Private WorkspaceBounds As Rectangle
    Private WorkspaceMargin As Integer

    ''' <summary>
    ''' Builds the print font from the shared font settings by adding style flags, each at most
    ''' once.
    ''' </summary>
    Public Sub New(ByVal Graph As Chart)
        MyBase.New()
        Me.Graph = Graph

        Dim FontStyles As FontStyle = New FontStyle
        If PrintFontBold Then
            FontStyles += FontStyle.Bold
        End If
        If PrintFontItalic Then
            FontStyles += FontStyle.Italic
        End If
        Font = New Font(PrintFontName, PrintFontSize, FontStyles)
    End Sub
    Public ReadOnly Property PageCount As Integer
        Get
            Return mPageCount
        End Get
    End Property
    Private mPageCount As Integer
    Public ReadOnly Property DonePrinting As Boolean
        Get
            Return mDonePrinting
        End Get
    End Property
    Private mDonePrinting As Boolean
    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(e)

        OriginAtMargins = False
        ' Each job uses landscape orientation and 50-unit margins on every side.
        Me.DefaultPageSettings.Landscape = True

        If e.PrintAction = Printing.PrintAction.PrintToPreview Then PrintPreview = True Else PrintPreview = False

        PageMargin = 50
        WorkspaceMargin = 15
        Me.DefaultPageSettings.Margins = New Printing.Margins(PageMargin, PageMargin, PageMargin, PageMargin)
        CurrentDate = Date.Now
        mPageCount = 0
        mDonePrinting = False
    End Sub

    Protected Overrides Sub OnPrintPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        MyBase.OnPrintPage(e)

        mPageCount += 1

        ' On a printer the graphics origin is the hard-margin corner, so the hard margins are
        ' subtracted to keep the margin box where it belongs on the paper.
        If PrintPreview Then
            RealMarginBounds = New Rectangle(e.MarginBounds.X, e.MarginBounds.Y, e.MarginBounds.Width, e.MarginBounds.Height)
        Else
            RealMarginBounds = New Rectangle(e.MarginBounds.X - e.PageSettings.HardMarginX, e.MarginBounds.Y - e.PageSettings.HardMarginY, e.MarginBounds.Width, e.MarginBounds.Height)
        End If

        WorkspaceBounds = New Rectangle(RealMarginBounds.X + WorkspaceMargin, RealMarginBounds.Y + WorkspaceMargin, RealMarginBounds.Width - (WorkspaceMargin * 2), RealMarginBounds.Height - (WorkspaceMargin * 2))
        Origin = WorkspaceBounds.Location
        CurrentPoint = Origin

        e.Graphics.DrawRectangle(Pens.Black, RealMarginBounds)

        Dim Text As String
        Dim stf As StringFormat

        Text = AFTAppNameVer & " Results"
        e.Graphics.DrawString(Text, Font, Brushes.Black, CurrentPoint)

        Text = CurrentDate.ToString
        stf = New StringFormat
        stf.Alignment = StringAlignment.Far
        ' The date is right-aligned against the margin box's right edge, inset by WorkspaceMargin.
        e.Graphics.DrawString(Text, Font, Brushes.Black, New Point(RealMarginBounds.X + RealMarginBounds.Width - WorkspaceMargin, CurrentPoint.Y), stf)

        Dim H As Single = e.Graphics.MeasureString(Text, Font).Height
        ' The header band is 5/3 of a line tall, and one more line of space follows it before the
        ' chart.
        CurrentPoint.Y += H * (5 / 3)

        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(RealMarginBounds.X, RealMarginBounds.Y, RealMarginBounds.Width, CurrentPoint.Y - RealMarginBounds.Y))

        CurrentPoint.Y += H

        ' The chart is saved as a BMP into a memory stream and reloaded as a Bitmap so DrawImage
        ' can scale it to the target rectangle. Both the bitmap and the stream are disposed after
        ' drawing.
        Dim mstream As System.IO.MemoryStream = New System.IO.MemoryStream
        Graph.SaveImage(mstream, System.Drawing.Imaging.ImageFormat.Bmp)
        Dim ChartImage As Bitmap = New Bitmap(mstream)
        ' For example, margin bounds at X 50, 1000 wide and 750 tall put the image at X 80, 935
        ' wide, ending 15 above the bottom margin.
        e.Graphics.DrawImage(ChartImage, New Rectangle(CurrentPoint.X + WorkspaceMargin, CurrentPoint.Y + WorkspaceMargin, RealMarginBounds.Width - CurrentPoint.X, RealMarginBounds.Y + RealMarginBounds.Height - CurrentPoint.Y - (WorkspaceMargin * 2)))
        ChartImage.Dispose()
        mstream.Dispose()

        ' The chart always fits on one page, so the job ends here.
        e.HasMorePages = False
        mDonePrinting = Not e.HasMorePages

    End Sub

End Class
