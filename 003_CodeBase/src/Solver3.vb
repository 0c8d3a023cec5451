''' <summary>
''' The solver's friction factors for non-Newtonian slurries, as the NSL scaling dialog draws its
''' fitted curves with them, and the message for an error of the fluid-data (Tornevia) calls.
''' The friction factors are Darcy factors (four times the Fanning factor): Bingham plastic after
''' Buckingham-Reiner (laminar) and Darby-Melson (turbulent), power law after Darby's combined
''' laminar/transition/turbulent correlation.
''' </summary>
Friend Module Solver3

    ''' <summary>Darcy friction factor of a Bingham plastic at Reynolds number Re and Hedstrom number He.</summary>
    Friend Function fBinghamPlasticCalc(ByVal Re As Double, ByVal He As Double) As Double
        If Re <= 0 Then Return 0
        Dim fLaminar As Double = BuckinghamReinerFanning(Re, He)
        Dim fTurbulent As Double = 10 ^ (-1.47 * (1 + 0.146 * Math.Exp(-0.000029 * He))) * Re ^ -0.193
        Dim m As Double = 1.7 + 40000 / Re
        Return 4 * (fLaminar ^ m + fTurbulent ^ m) ^ (1 / m)
    End Function

    ''' <summary>
    ''' Laminar Fanning factor of a Bingham plastic: the root of
    ''' f = 16/Re (1 + He/(6 Re) - He^4/(3 f^3 Re^7)), found by Newton's method from the root
    ''' without the last term, which lies above it.
    ''' </summary>
    Private Function BuckinghamReinerFanning(ByVal Re As Double, ByVal He As Double) As Double
        Dim a As Double = 16 / Re * (1 + He / (6 * Re))
        Dim b As Double = 16 * He ^ 4 / (3 * Re ^ 8)
        Dim f As Double = a
        For Iteration As Integer = 1 To 100
            ' g(f) = f^4 - a f^3 + b
            Dim g As Double = f ^ 4 - a * f ^ 3 + b
            Dim dg As Double = 4 * f ^ 3 - 3 * a * f ^ 2
            If dg = 0 Then Exit For
            Dim Change As Double = g / dg
            f -= Change
            If Math.Abs(Change) <= 0.000000001 * Math.Abs(f) Then Exit For
        Next
        Return f
    End Function

    ''' <summary>Darcy friction factor of a power-law fluid at Metzner-Reed Reynolds number Re and flow index n.</summary>
    Friend Function fPowerLawCalc(ByVal Re As Single, ByVal n As Single) As Double
        If Re <= 0 Or n <= 0 Then Return 0
        Dim fLaminar As Double = 16 / Re
        Dim fTurbulent As Double = 0.0682 * n ^ -0.5 / Re ^ (1 / (1.87 + 2.39 * n))
        Dim fTransition As Double = 0.000179 * Math.Exp(-5.24 * n) * Re ^ (0.414 + 0.757 * n)
        Dim ReCritical As Double = 2100 + 875 * (1 - n)
        Dim Alpha As Double = 1 / (1 + 4 ^ -Math.Max(-500, Math.Min(500, Re - ReCritical)))
        Return 4 * ((1 - Alpha) * fLaminar + Alpha / (fTurbulent ^ -8 + fTransition ^ -8) ^ 0.125)
    End Function

    ''' <summary>
    ''' The message for error ErrorCode of a fluid-data property call (1 pressure, 2 temperature or
    ''' above the critical point, 3 no data for the phase), put in ErrorMessage; shown when ShowIt.
    ''' </summary>
    Friend Sub TorneviaError(ByVal ErrorCode As Integer, ByRef ErrorMessage As String, ByVal ShowIt As Boolean)
        Select Case ErrorCode
            Case 1
                ErrorMessage = "The pressure is outside the range of the fluid data."
            Case 2
                ErrorMessage = "The temperature is outside the range of the fluid data."
            Case 3
                ErrorMessage = "The property is not available for the phase of the fluid."
            Case Else
                ErrorMessage = "The fluid property calculation failed (error " & ErrorCode & ")."
        End Select
        If ShowIt Then MsgBox(ErrorMessage, MsgBoxStyle.Exclamation, "Fluid Properties")
    End Sub

    ''' <summary>
    ''' Scales the NSL test curve of RawData (velocity, head gradient Jm and the regime flag 0 laminar,
    ''' 1 turbulent, -1 the transition point, in solver units), measured in a pipe of diameter
    ''' TestDiameter, to a pipe of diameter NewDiameter (feet), into ScaledData. Laminar points keep
    ''' their wall shear stress (Density g Jm D/4) at the same 8V/D; turbulent points keep their
    ''' velocity and follow the smooth-pipe law Jm ~ V^1.75 D^-1.25. The transition point moves to
    ''' where the two scaled branches (their segments nearest it) cross.
    ''' </summary>
    Friend Sub NSLCalcScaledCurve(ByVal TestDiameter As Single, ByVal RawData As CRawDataSet, ByVal NewDiameter As Single, ByRef ScaledData As CRawDataSet, ByVal Density As Single)
        Dim Ratio As Single = NewDiameter / TestDiameter
        Dim Laminar As New List(Of PointF), Turbulent As New List(Of PointF), Transition As New List(Of PointF)
        For Row As Integer = 1 To RawData.NumDataPoints
            Dim Velocity As Single = RawData.XValueSolverUnits(Row)
            Dim Jm As Single = RawData.YValueSolverUnits(Row, 1)
            Dim Regime As Single = RawData.YValue(Row, 2)
            If Regime = 1 Then
                Turbulent.Add(New PointF(Velocity, CSng(Jm * Ratio ^ -1.25)))
            Else
                Dim WallShearStress As Single = Density * Jm * TestDiameter / 4
                Dim Branch As List(Of PointF) = If(Regime = 0, Laminar, Transition)
                Branch.Add(New PointF(Velocity * Ratio, 4 * WallShearStress / (Density * NewDiameter)))
            End If
        Next
        If Laminar.Count >= 2 And Turbulent.Count >= 2 Then
            Dim CrossX, CrossY As Single
            Dim L1 As PointF = Laminar(Laminar.Count - 2), L2 As PointF = Laminar(Laminar.Count - 1), T1 As PointF = Turbulent(0), T2 As PointF = Turbulent(1)
            InterpolateTwoLineIntersection(L1.X, L2.X, T1.X, T2.X, L1.Y, L2.Y, T1.Y, T2.Y, CrossX, CrossY)
            Laminar.RemoveAll(Function(Point) Point.X >= CrossX)
            Turbulent.RemoveAll(Function(Point) Point.X <= CrossX)
            Transition.Clear()
            Transition.Add(New PointF(CrossX, CrossY))
        End If
        Dim Points As New List(Of KeyValuePair(Of PointF, Single))
        For Each Point As PointF In Laminar : Points.Add(New KeyValuePair(Of PointF, Single)(Point, 0)) : Next
        For Each Point As PointF In Transition : Points.Add(New KeyValuePair(Of PointF, Single)(Point, -1)) : Next
        For Each Point As PointF In Turbulent : Points.Add(New KeyValuePair(Of PointF, Single)(Point, 1)) : Next

        ScaledData = New CRawDataSet
        ScaledData.ResetNumYGroups(2)
        ScaledData.XUnits = "feet/sec"
        ScaledData.YUnits(1) = "ft/ft"
        ScaledData.YUnits(2) = "None"
        For Each Point As KeyValuePair(Of PointF, Single) In Points
            Dim Column As Integer = ScaledData.AddXYData(Point.Key.X, Point.Key.Y, 1, 0, False)
            ScaledData.AddXYData(Point.Key.X, Point.Value, 2, Column, False)
        Next
        ScaledData.SetupArraysInSolverUnits(-1, -1, -1)
    End Sub

End Module
