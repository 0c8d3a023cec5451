Imports System.ComponentModel
Imports DevExpress.XtraCharts

''' <summary>
''' The program's graph: a chart with one XY diagram whose axes it exposes directly, and the
''' program's own default look (SetDefaultStyle, SetDefaultLinesStyle), axis scaling (ScaleMe) and
''' picture (GetBitmap). GRA_Curve(i) is the line view of series i.
''' </summary>
Friend Class RENVEVIAGraph
    Inherits ChartControl

#Region "Member Variables"
    ' The colours SetDefaultLinesStyle gives in turn, one for each line style number.
    Private Shared ReadOnly DefaultLineColors() As Color = {Color.DarkBlue, Color.Red, Color.Green, Color.Magenta, Color.DarkOrange, Color.Teal, Color.Black, Color.SaddleBrown}
#End Region

#Region "Custom Properties"
    <Browsable(False)> Friend ReadOnly Property AxisX() As Axis
        Get
            Return Diagram.AxisX
        End Get
    End Property
    '************************************
    <Browsable(False)> Friend ReadOnly Property AxisY() As Axis
        Get
            Return Diagram.AxisY
        End Get
    End Property
    '************************************
    <Browsable(False)> Friend ReadOnly Property AxisY2() As Axis
        Get
            Return Diagram.SecondaryAxisY
        End Get
    End Property
    '************************************
    ''' <summary>The line view of a series; Nothing for a point series.</summary>
    Default Friend ReadOnly Property Item(ByVal SeriesIndex As Integer) As LineSeriesView
        Get
            Return TryCast(Series(SeriesIndex).View, LineSeriesView)
        End Get
    End Property
    '************************************
    ''' <summary>The point view of a series, line or point.</summary>
    Friend ReadOnly Property SeriesPointView(ByVal SeriesIndex As Integer) As PointSeriesView
        Get
            Return CType(Series(SeriesIndex).View, PointSeriesView)
        End Get
    End Property
#End Region

    Public Sub New()
        MyBase.New()
        BackColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' The program's look: white back, Arial titles, axis titles shown. ShowTitles shows the chart
    ''' titles that have text, or hides them all. A font left Nothing keeps the default.
    ''' </summary>
    Friend Sub SetDefaultStyle(ByVal ShowTitles As Boolean, Optional ByVal TitleFont As Font = Nothing, Optional ByVal AxisFont As Font = Nothing)
        If TitleFont Is Nothing Then TitleFont = New Font("Arial", 12, FontStyle.Bold)
        If AxisFont Is Nothing Then AxisFont = New Font("Arial", 9)
        BackColor = Color.White
        Font = AxisFont
        For Each Title As ChartTitle In Titles
            Title.Font = TitleFont
            Title.Visible = ShowTitles
        Next
        For Each ThisAxis As Axis In New Axis() {AxisX, AxisY, AxisY2}
            ThisAxis.Title.Font = New Font(AxisFont, FontStyle.Bold)
            ThisAxis.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
        Next
        Invalidate()
    End Sub

    ''' <summary>
    ''' Gives series SeriesIndex (every series when -1) a solid line of thickness 2 in the default
    ''' colour for line style FirstStyle; with -1 each next series takes the next style.
    ''' </summary>
    Friend Sub SetDefaultLinesStyle(ByVal SeriesIndex As Integer, ByVal FirstStyle As Integer)
        Dim I As Integer
        For I = 0 To Series.Count - 1
            If SeriesIndex = -1 Or I = SeriesIndex Then
                Dim Style As Integer = FirstStyle + If(SeriesIndex = -1, I, 0)
                Series(I).View.Color = DefaultLineColors(Style Mod DefaultLineColors.Length)
                If Item(I) IsNot Nothing Then
                    Item(I).LineStyle.DashStyle = DashStyle.Solid
                    Item(I).LineStyle.Thickness = 2
                End If
            End If
        Next I
        Invalidate()
    End Sub

    ''' <summary>
    ''' Fixes each automatic axis to round bounds around its data: whole decades on a logarithmic
    ''' axis, multiples of a 1-2-5 step on a linear one. For data from 0.3 to 47 a linear axis gets 0
    ''' to 50 and a logarithmic one 0.1 to 100.
    ''' </summary>
    Friend Sub ScaleMe()
        For Each ThisAxis As Axis In New Axis() {AxisX, AxisY}
            If ThisAxis.WholeRange.Auto Then
                Dim Low As Double = ThisAxis.WholeRange.MinValue
                Dim High As Double = ThisAxis.WholeRange.MaxValue
                If ThisAxis.Logarithmic Then
                    Low = 10 ^ Math.Floor(Math.Log10(Low))
                    High = 10 ^ Math.Ceiling(Math.Log10(High))
                    If High <= Low Then High = Low * 10
                Else
                    If High <= Low Then
                        Low -= 1
                        High += 1
                    End If
                    Dim StepSize As Double = NiceStep((High - Low) / 5)
                    Low = Math.Floor(Low / StepSize) * StepSize
                    High = Math.Ceiling(High / StepSize) * StepSize
                End If
                ThisAxis.WholeRange.SetMinMaxValues(Low, High)
            End If
        Next
        Invalidate()
    End Sub

    ''' <summary>The least of 1, 2 or 5 times a power of ten that is not below Raw.</summary>
    Private Shared Function NiceStep(ByVal Raw As Double) As Double
        Dim Magnitude As Double = 10 ^ Math.Floor(Math.Log10(Raw))
        For Each Multiple As Double In New Double() {1, 2, 5}
            If Multiple * Magnitude >= Raw Then Return Multiple * Magnitude
        Next
        Return 10 * Magnitude
    End Function

    ''' <summary>The graph as it is drawn, in a bitmap of the control's size.</summary>
    Friend Function GetBitmap() As Bitmap
        Dim Picture As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
        Using G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Picture)
            DrawChart(G, Picture.Size)
        End Using
        Return Picture
    End Function
End Class
