Imports EGIS.ShapeFileLib
Imports DevExpress.XtraSpreadsheet.Utils.Commands.Internal
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class NSLScalingForm
    Inherits System.Windows.Forms.Form

    'These variables set up specific arrays to facilitate multiple passes through the data.
    'This is the "unscaled" pipe ID, used for declaring Reynolds numbers and the modifed velocity.

    ''' <summary>
    ''' Builds a 1-based list of distinct pipe IDs, leaving index 0 unused. IDs near UnscaledPipeID
    ''' and pipes without a diameter (zero or less) are never added.
    ''' </summary>
    Private Sub SetupUniqueDiameters()
        NumUniqueDiameters = 0
        Erase UniqueDiameters
        For nPipes = 1 To MaxPipeIndex
            Dim Found = False
            Dim idTemp As Single
            idTemp = PipeObj(nPipes).IDFeet(diaChangeEnum.diaSolverReduced)
            If PipeObj(nPipes).IDFeet(diaChangeEnum.diaSolverReduced) <= 0 OrElse NearRealNumbers(PipeObj(nPipes).IDFeet(diaChangeEnum.diaSolverReduced), UnscaledPipeID, 0.99999) Then
                Found = True
            Else
                For i = 1 To NumUniqueDiameters
                    If PipeObj(nPipes).IDFeet(diaChangeEnum.diaSolverReduced) > 0 And NearRealNumbers(PipeObj(nPipes).IDFeet(diaChangeEnum.diaSolverReduced), UniqueDiameters(i), 0.99999) Then
                        'I've already got this diameter in my arraylist
                        Found = True
                        Exit For
                    End If
                Next i
            End If
            If Found Then
                'do nothing more
            Else
                'put this diameter into my arraylist
                Incr(NumUniqueDiameters)
                ReDim Preserve UniqueDiameters(NumUniqueDiameters)
                UniqueDiameters(NumUniqueDiameters) = idTemp
            End If
            ' The list is capped at 10 diameters, and pipes past that point are not examined.
            If NumUniqueDiameters >= 10 Then Exit For
        Next
    End Sub

    Private Sub CalculateRawDataGraphPoints(ByRef NumPoints As Integer, ByRef x() As Single, ByRef Y() As Single _
        , ByRef UMod() As Single, ByRef Regime() As Integer, ByRef NumTurbLocal As Integer, ByRef Velocity() As Single, ByRef Jm() As Single)
        Dim StartRow, j As Integer
        Dim i As Integer
        Dim msg As String
        Dim long_j As Long

        With GRD_Data
            NumPoints = 0
            ' Data rows start at 3 because rows 1 and 2 hold the parameter type and units. Rows -
            ' 3 slots cover every data row with 1-based indexing.
            ReDim x(.Rows - 3)
            ReDim Y(.Rows - 3)
            ReDim UMod(.Rows - 3)
            ReDim Regime(.Rows - 3)
            ReDim Velocity(.Rows - 3)
            ReDim Jm(.Rows - 3)
            For long_j = 3 To .Rows - 1
                ' A row needs both flow and pressure text to count as a point.
                If .TextMatrix(long_j, DataColumns.colFlow) <> vbNullString And .TextMatrix(long_j, DataColumns.colPressureHead) <> vbNullString Then
                    Incr(NumPoints)
                    x(NumPoints) = CSingle(.TextMatrix(long_j, DataColumns.colFlow), False, False)
                    Y(NumPoints) = CSingle(.TextMatrix(long_j, DataColumns.colPressureHead), False, False)
                    Select Case .TextMatrix(long_j, DataColumns.colFlowRegime)
                        Case "Laminar" : Regime(NumPoints) = 0
                        Case "Turbulent" : Regime(NumPoints) = 1
                        ' Any text other than "Turbulent" counts as laminar.
                        Case Else : Regime(NumPoints) = 0
                    End Select

                    Dim tau As Single
                    tau = CalcTauForUserDataPoint(long_j)
                    ' A negative tau makes the square root NaN. The result is treated as a
                    ' velocity and converted into the same x-axis units as the flow.
                    UMod(NumPoints) = CSng((tau / RhoSlurry / 0.0002158399718807119) ^ 0.5)
                    UMod(NumPoints) = GetUserFlowFromVelocity(UMod(NumPoints), UnscaledPipeID, RhoSlurry)

                    Velocity(NumPoints) = CalcVelocityForUserDataPoint(long_j)
                    x(NumPoints) = GetUserFlowFromVelocity(Velocity(NumPoints), UnscaledPipeID, RhoSlurry)

                    Jm(NumPoints) = CalcJmForUserDataPoint(long_j)
                    Y(NumPoints) = GetUserPressureFromJm(Jm(NumPoints), UnscaledPipeID, RhoSlurry)
                End If
            Next
        End With

        ' With no points, the arrays keep their grid size and nothing is sorted, deduplicated or
        ' flagged.
        If NumPoints < 1 Then
            'We've either got no points, or we've got some messed up data.
        Else
            ReDim Preserve x(NumPoints)
            ReDim Preserve Y(NumPoints)
            ReDim Preserve UMod(NumPoints)
            ReDim Preserve Regime(NumPoints)
            ReDim Preserve Velocity(NumPoints)
            ReDim Preserve Jm(NumPoints)

            'Sort them just in case they were entered out of order.
            Dim iSort(NumPoints) As Integer
            For i = 1 To NumPoints
                iSort(i) = i
                x(i) = -x(i)
            Next i
            'We sort x for getting rid of duplicate values.
            SortSingleArrayWithIntegerDescending(x, iSort, NumPoints)
            For i = 1 To NumPoints
                x(i) = -x(i)
            Next i

            Dim uTemp(NumPoints) As Single
            For i = 1 To NumPoints
                uTemp(i) = Velocity(iSort(i))
            Next i
            ' Index 0 is copied too, so the length is NumPoints + 1.
            Array.Copy(uTemp, Velocity, NumPoints + 1) 'overwrite the original array.
            ReDim uTemp(NumPoints)
            For i = 1 To NumPoints
                uTemp(i) = Y(iSort(i))
            Next i
            Array.Copy(uTemp, Y, NumPoints + 1) 'overwrite the original array.

            ReDim uTemp(NumPoints)
            For i = 1 To NumPoints
                uTemp(i) = Jm(iSort(i))
            Next i
            Array.Copy(uTemp, Jm, NumPoints + 1) 'overwrite the original array.

            ReDim uTemp(NumPoints)
            For i = 1 To NumPoints
                uTemp(i) = UMod(iSort(i))
            Next i
            Array.Copy(uTemp, UMod, NumPoints + 1) 'overwrite the original array.

            Dim iTemp(NumPoints) As Integer
            For i = 1 To NumPoints
                iTemp(i) = Regime(iSort(i))
            Next i
            Array.Copy(iTemp, Regime, NumPoints + 1) 'overwrite the original array.

            'We now get rid of any duplicate x-values (caused by multiple TS tests, for example).
            For i = NumPoints - 1 To 1 Step -1
                If x(i) = x(i + 1) Then
                    For j = i + 1 To NumPoints - 1
                        x(j) = x(j + 1)
                        Y(j) = Y(j + 1)
                        UMod(j) = UMod(j + 1)
                        Regime(j) = Regime(j + 1)
                        Velocity(j) = Velocity(j + 1)
                        Jm(j) = Jm(j + 1)
                    Next j
                    NumPoints = NumPoints - 1
                End If
            Next i

            NumTurbLocal = 0
            ' If no point is turbulent, StartRow is past the end, the next loop does not run, and
            ' NumTurbLocal stays 0.
            StartRow = NumPoints + 1
            For i = 1 To NumPoints
                If Regime(i) = 1 Then
                    StartRow = i
                    NumTurbLocal = 1
                    Exit For
                End If
            Next
            ' Since x is sorted smallest first, this forces every point after the first turbulent
            ' one in array order to turbulent. The message appears once for each laminar point
            ' that gets overridden.
            For i = StartRow + 1 To NumPoints
                If Regime(i) = 0 Then
                    msg = "All data points with higher flows than the first turbulent data point are treated as turbulent."
                    ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                End If
                Regime(i) = 1
                NumTurbLocal += 1
            Next
        End If

    End Sub

    Private Sub CalculateBinghamPlasticGraphPoints(ByRef NumPoints As Integer, ByRef x() As Single _
        , ByRef Y() As Single)
        Dim mPrime, Tauy As Single
        Dim uMin, uMax, uTemp As Single
        Dim xx(), yy() As Single
        Dim i As Integer
        Dim Coeffs(1) As Single
        Dim j As Long
        Dim x8VD, tauW As Single
        Dim ReBP, HeBP As Double
        Dim slope, intercept As Double
        Dim PressureMultiplier As Single
        Dim FlowMultiplier As Single
        Dim k As Integer

        With GRD_Data
            NumPoints = 0
            ReDim x(.Rows - 3)
            ReDim Y(.Rows - 3)
            ReDim xx(.Rows - 3)
            ReDim yy(.Rows - 3)
        End With
        uMin = 1.0E+30! : uMax = -uMin
        'We need to get umin and umax for these data points, in order to extrapolate
        'down to a velocity of zero.
        For j = 3 To GRD_Data.Rows - 1
            If GRD_Data.TextMatrix(j, DataColumns.colFlow) <> vbNullString And GRD_Data.TextMatrix(j, DataColumns.colPressureHead) <> vbNullString Then
                uTemp = Calc8VDForUserDataPoint(j)
                ' Only points with positive 8V/D are kept, because log10 is taken of x below.
                If uTemp > 0 Then
                    Incr(NumPoints)
                    x(NumPoints) = uTemp
                    uTemp = CalcVelocityForUserDataPoint(j)
                    uMin = Minimum(uTemp, uMin)
                    uMax = Maximum(uTemp, uMax)
                    'This calculates the wall shear stress, in
                    ' PSIA, but scaled to 2g12inch pipe ("standard tau").
                    Y(NumPoints) = CalcTauForUserDataPoint(j)
                    'Note that we're converting from psia to Pascals to do the actual curve fitting
                    Y(NumPoints) = Y(NumPoints) * GetConversionFactor(UNIT_TYPE_PRES_ABS, "psia", "Pascals")
                End If
            End If
        Next
        For i = 1 To NumPoints
            xx(i) = log10(x(i))
            yy(i) = log10(Y(i))
        Next i
        'We now fit a polynomcurve to the log-scaled values to get the C and n values.
        PolyCurveFit(xx, yy, NumPoints, 1, Coeffs)
        mPrime = Coeffs(1)
        'Now fit the data again, by plotting against (8VD/4)/((1+(3m'))/m') in order to
        'get the yield stress (tauw = yield stress) or tauw-tauy
        'and the Bingham plastic viscosity.
        For i = 1 To NumPoints
            'Note that tauy is in Pascals.
            xx(i) = x(i) * (1.0! + 3.0! * mPrime) / (4.0! * mPrime)
            yy(i) = Y(i)
        Next i
        PolyCurveFit(xx, yy, NumPoints, 1, Coeffs)
        intercept = Coeffs(0)
        'First we convert tau y from Pascals to psia.
        Tauy = ConvertPressure(CSng(intercept), "Pascals", "psia", -1)
        ' Tauy was converted to psia above, while the slope is still in Pa-sec until the next
        ' conversion.
        slope = Coeffs(1)
        'defining these for ease of use below
        Dim HeB As Single
        'Use the conversion from PSIA to get to Pa-sec,then back to lbm/ft-sec
        'This currently presumes ft-sec for the lbm_ft_sec unit.
        HeB = CSng(slope * Convert_To_lbm_p_sec_ft("Pa-sec"))
        ' These multipliers must match the conversions in GetUserFlowFromVelocity and
        ' GetUserPressureFromJm, or the fitted curve will not line up with the raw points. If no
        ' case matches, a multiplier stays 0 and every curve point plots at 0.
        Select Case GetFlowTypeFromText(CMB_SlurryFlowParameter.Text)
            Case ParameterEnum.MassFlowRate
                FlowMultiplier = CSng(RhoSlurry * (0.785398175 * UnscaledPipeID ^ 2) * Convert_from_lbm_s(CMB_XUnits.Text))
            Case ParameterEnum.FlowVelocity
                FlowMultiplier = Convert_From_FPS(CMB_XUnits.Text)
            Case ParameterEnum.VolumetricFlowrate
                FlowMultiplier = CSng(0.785398175 * UnscaledPipeID ^ 2 * Convert_From_CFS(CMB_XUnits.Text))
            Case ParameterEnum.ReducedVelocity
                FlowMultiplier = 8.0! / UnscaledPipeID * Convert_From_inverseseconds(CMB_XUnits.Text)
        End Select
        Select Case GetPressureTypeFromText(CMB_SlurryPressureParameter.Text)
            Case ParameterEnum.Head_Gradient
                PressureMultiplier = CSng(1.0# / (RhoSlurry * 0.0069444438888889) * Convert_From_FtPerFt(CMB_YUnits.Text))
            Case ParameterEnum.Pressure_Gradient
                PressureMultiplier = Convert_From_psiaPerFt(CMB_YUnits.Text)
            Case ParameterEnum.Pressure_Absolute
                PressureMultiplier = UnscaledPipeID / 4.0! * GetConversionFactor(UNIT_TYPE_PRES_ABS, "psia", CMB_YUnits.Text)
        End Select
        'We now create the graph points.
        NumPoints = 50
        ReDim x(NumPoints)
        ReDim Y(NumPoints)
        For k = 1 To NumPoints
            ' The interpolated value lies between the smallest and largest measured velocity
            ' (uMin..uMax), not 8V/D, and it is multiplied by FlowMultiplier as a velocity.
            x8VD = CSng(Interpolate_Y(k, 1, NumPoints, uMin, uMax))
            x(k) = x8VD * FlowMultiplier
            ' A zero fitted slope makes HeB zero. Single and Double division then gives infinity
            ' rather than an exception.
            ReBP = UnscaledPipeID * x8VD * RhoSlurry / HeB
            HeBP = UnscaledPipeID ^ 2 * RhoSlurry * (Tauy / 0.0002158399718807119) / HeB ^ 2
            'Transform into the wall shear stress, in psia.
            tauW = CSng(Solver3.fBinghamPlasticCalc(ReBP, HeBP) / UnscaledPipeID * 0.5 * RhoSlurry * x8VD ^ 2 * 0.0002158399718807119)
            Y(k) = tauW * PressureMultiplier
        Next k
    End Sub

    Friend Sub CalculatePowerLawGraphPoints(ByRef NumPoints As Integer, ByRef x() As Single, ByRef Y() As Single)
        Dim FlowMultiplier As Single
        Dim nPrime As Single
        Dim i As Integer
        Dim Coeffs(1) As Single
        Dim PressureMultiplier As Single
        Dim x8VD, ReBP As Single
        Dim j As Long
        Dim t1, xx(), yy() As Single
        Dim uMin, uMax As Single

        With GRD_Data
            NumPoints = 0
            ReDim x(.Rows - 3)
            ReDim Y(.Rows - 3)
            ReDim xx(.Rows - 3)
            ReDim yy(.Rows - 3)
        End With
        uMin = 1.0E+30! : uMax = -uMin
        'We need to get umin and umax for these data points, in order to extrapolate
        'down to a velocity of zero.
        For j = 3 To GRD_Data.Rows - 1
            If GRD_Data.TextMatrix(j, DataColumns.colFlow) <> vbNullString And GRD_Data.TextMatrix(j, DataColumns.colPressureHead) <> vbNullString Then
                t1 = Calc8VDForUserDataPoint(j)
                If t1 > 0 Then
                    Incr(NumPoints)
                    x(NumPoints) = t1
                    Dim Velocity As Single
                    Velocity = CalcVelocityForUserDataPoint(j)
                    uMin = Minimum(Velocity, uMin)
                    uMax = Maximum(Velocity, uMax)
                    'This calculates the wall shear stress, in
                    ' PSIA, but scaled to 2g12inch pipe ("standard tau").
                    Y(NumPoints) = CalcTauForUserDataPoint(j)
                    'Note that we're converting from psia to Pascals to do the actual curve fitting
                    Y(NumPoints) = Y(NumPoints) * GetConversionFactor(UNIT_TYPE_PRES_ABS, "psia", "Pascals")
                End If
            End If
        Next

        For i = 1 To NumPoints
            xx(i) = log10(x(i))
            yy(i) = log10(Y(i))
        Next i
        'We now fit a polynomcurve to the log-scaled values to get the C and n values.
        PolyCurveFit(xx, yy, NumPoints, 1, Coeffs)
        nPrime = Coeffs(1)
        'Now fit the log-scaled data again, plotted against (8VD/4)/((1+(3n'))/n').
        For i = 1 To NumPoints
            xx(i) = x(i) * (1.0! + 3.0! * nPrime) / (4.0! * nPrime)
            yy(i) = Y(i)
            xx(i) = log10(xx(i))
            yy(i) = log10(yy(i))
        Next i
        PolyCurveFit(xx, yy, NumPoints, 1, Coeffs)
        'This value is in Pa-sec^n
        Dim kSlurry As Double
        ' The second fit is log-log, so the intercept is log10 K. An intercept of -1 gives K = 0.1
        ' Pa-sec^n.
        kSlurry = 10.0 ^ Coeffs(0)
        'Use the conversion from PSIA to get to Pa-sec^n, then back to lbm-sec^n/ft
        'This currently presumes ft-sec for the lbm_ft_sec unit.
        Dim AHL As Double
        AHL = kSlurry * Convert_To_lbm_p_sec_ft("Pa-sec")
        'We have to be careful, in the graph, that we convert to the
        'correct flow rate or 4du/d units.
        Select Case GetFlowTypeFromText(CMB_SlurryFlowParameter.Text)
            Case ParameterEnum.MassFlowRate
                FlowMultiplier = CSng(RhoSlurry * (0.785398175 * UnscaledPipeID ^ 2) * Convert_from_lbm_s(CMB_XUnits.Text))
            Case ParameterEnum.FlowVelocity
                FlowMultiplier = Convert_From_FPS(CMB_XUnits.Text)
            Case ParameterEnum.VolumetricFlowrate
                FlowMultiplier = CSng(0.785398175 * UnscaledPipeID ^ 2 * Convert_From_CFS(CMB_XUnits.Text))
            Case ParameterEnum.ReducedVelocity
                FlowMultiplier = 8.0! / UnscaledPipeID * Convert_From_inverseseconds(CMB_XUnits.Text)
        End Select
        Select Case GetPressureTypeFromText(CMB_SlurryPressureParameter.Text)
            Case ParameterEnum.Head_Gradient
                PressureMultiplier = CSng(1.0# / (RhoSlurry * 0.0069444438888889) * Convert_From_FtPerFt(CMB_YUnits.Text))
            Case ParameterEnum.Pressure_Gradient
                PressureMultiplier = Convert_From_psiaPerFt(CMB_YUnits.Text)
            Case ParameterEnum.Pressure_Absolute
                PressureMultiplier = UnscaledPipeID / 4.0! * GetConversionFactor(UNIT_TYPE_PRES_ABS, "psia", CMB_YUnits.Text)
        End Select
        'We now create the graph lines.
        NumPoints = 50
        ReDim x(NumPoints)
        ReDim Y(NumPoints)
        For i = 1 To NumPoints
            x8VD = CSng(Interpolate_Y(i, 1, NumPoints, uMin, uMax))
            x(i) = x8VD * FlowMultiplier
            ' This Reynolds number reduces to D*V*rho/K at n' = 1, since 8/(2*4/1)^1 = 1. n' = 0
            ' divides by zero.
            ReBP = CSng(8 * UnscaledPipeID ^ nPrime * x8VD ^ (2.0! - nPrime) * RhoSlurry / (AHL * (2.0! * (3.0! * nPrime + 1.0!) / nPrime) ^ nPrime))
            'Transform into the shear stress, at 4d/d standard units.
            Dim tauw As Single
            tauw = CSng(Solver3.fPowerLawCalc(ReBP, nPrime) / UnscaledPipeID * 0.5 * RhoSlurry * x8VD ^ 2 * 0.0002158399718807119)
            Y(i) = tauw * PressureMultiplier
        Next i
    End Sub

    Private Function CalcVelocityForUserDataPoint(ByVal nRow As Long) As Single
        Dim x As Single
        Dim temp As String

        With GRD_Data
            temp = .TextMatrix(nRow, DataColumns.colFlow)
            x = CSingle(temp, False, False)
            ' Input type and units are read from grid header rows 1 and 2, while the output
            ' functions use the combo boxes. This is what lets data entered in one set of units be
            ' plotted in another.
            Select Case GetFlowTypeFromText(.TextMatrix(DataRows.rowParameter, DataColumns.colFlow))
                Case ParameterEnum.MassFlowRate
                    x *= Convert_To_lbm_s(.TextMatrix(DataRows.rowParameterUnits, DataColumns.colFlow))
                    'Use average velocity.
                    x = CSng(x / RhoSlurry / (0.785398175 * UnscaledPipeID ^ 2))
                Case ParameterEnum.FlowVelocity
                    x *= Convert_To_FPS(.TextMatrix(DataRows.rowParameterUnits, DataColumns.colFlow))
                    'Use average velocity.
                Case ParameterEnum.VolumetricFlowrate
                    x = CSng(x * Convert_To_CFS(.TextMatrix(DataRows.rowParameterUnits, DataColumns.colFlow)))
                    'Use average velocity.
                    x = CSng(x / (0.785398175 * UnscaledPipeID ^ 2))
                Case ParameterEnum.ReducedVelocity
                    x = CSng(x * Convert_To_inverseseconds(.TextMatrix(DataRows.rowParameterUnits, DataColumns.colFlow)))
                    'Use average velocity.
                    x = x / 8.0! * UnscaledPipeID
            End Select
        End With

        CalcVelocityForUserDataPoint = x

    End Function

    Private Function CalcJmForUserDataPoint(ByVal nRow As Long) As Single
        Dim Y As Single
        Dim temp As String

        With GRD_Data
            temp = .TextMatrix(nRow, DataColumns.colPressureHead)
            Y = CSingle(temp, False, False)
            ' An unrecognized pressure type returns the grid value unconverted.
            Select Case GetPressureTypeFromText(.TextMatrix(DataRows.rowParameter, DataColumns.colPressureHead))
                Case ParameterEnum.Head_Gradient
                    Y *= Convert_To_FtPerFt(.TextMatrix(DataRows.rowParameterUnits, DataColumns.colPressureHead))
                Case ParameterEnum.Pressure_Gradient
                    'we wish to keep the Y value in "feet of slurry per foot of pipe",
                    'so we get the deltaP first in terms of feet, rho in lbm/ft3.
                    Y = Y * Convert_To_PsiaPerFt(.TextMatrix(DataRows.rowParameterUnits, DataColumns.colPressureHead))
                    Y = CSng(Y / RhoSlurry / 0.0069444438888889)
                Case ParameterEnum.Pressure_Absolute
                    Y = Y * GetConversionFactor(UNIT_TYPE_PRES_ABS, .TextMatrix(DataRows.rowParameterUnits, DataColumns.colPressureHead), "psia")
                    ' Sx is a wall stress, so 4*Sx/D turns it into a gradient. For example, 0.25
                    ' psia with D = 1 ft gives 1 psia per foot.
                    Y = (4 * Y) / UnscaledPipeID
                    Y = CSng(Y / RhoSlurry / 0.0069444438888889)
            End Select
        End With

        CalcJmForUserDataPoint = Y

    End Function

    Private Function CalcTauForUserDataPoint(ByVal nRow As Long) As Single
        Dim jmTemp As Single

        'Get this in terms of Dp.
        jmTemp = CalcJmForUserDataPoint(nRow)
        ' This reverses the Jm conversion and multiplies by D/4, which matches the Sx_Fix_D0 case
        ' in reverse.
        jmTemp = CSng(jmTemp * RhoSlurry * 0.0069444438888889)
        'then multiply by D/4.
        jmTemp = jmTemp * UnscaledPipeID / 4.0!

        CalcTauForUserDataPoint = jmTemp
    End Function

    Private Function Calc8VDForUserDataPoint(ByVal nRow As Long) As Single
        Dim x, VavTemp As Single
        'Get the average velocity here.
        VavTemp = CalcVelocityForUserDataPoint(nRow)
        ' For example, V = 5 ft/s and D = 0.5 ft give 80 1/s. A zero UnscaledPipeID gives
        ' infinity.
        x = VavTemp * 8 / UnscaledPipeID
        Calc8VDForUserDataPoint = x

    End Function

    Private Function GetUserFlowFromVelocity(ByVal Velocity As Single, ByVal diameter As Single, ByVal Density As Single) As Single
        'This returns the user flow rate in the units that the user has chosen for flow on the x-axis.
        Dim x As Single

        ' The diameter and density passed in are used, not the form fields. An unrecognized flow
        ' type returns 0.
        Select Case GetFlowTypeFromText(CMB_SlurryFlowParameter.Text)
            Case ParameterEnum.MassFlowRate
                'The parameter "diameter" may actually be the original, unscaled pipe ID.
                'But in any case, Rho should be the slurry density.
                'First we get Q flow, in POUNDS PER SECOND
                x = CSng(Velocity * Density * (0.785398175 * diameter ^ 2))
                'Then we scale to the user-requested range.
                x = x * Convert_from_lbm_s(CMB_XUnits.Text)
            Case ParameterEnum.FlowVelocity
                'Then we scale to the user-requested range.
                x = CSng(Velocity * Convert_From_FPS(CMB_XUnits.Text))
            Case ParameterEnum.VolumetricFlowrate
                'We first get back to Q, in cubic feet per second.
                x = CSng(Velocity * (0.785398175 * diameter ^ 2))
                'Then we scale to the user-requested range.
                x = x * Convert_From_CFS(CMB_XUnits.Text)
            Case ParameterEnum.ReducedVelocity
                'We actually use 8u/d, and measure in inverse seconds.
                x = Velocity * 8.0! / diameter
                'Then we scale to the user-requested range.
                x = x * Convert_From_inverseseconds(CMB_XUnits.Text)
        End Select

        GetUserFlowFromVelocity = x

    End Function

    Private Function GetUserPressureFromJm(ByVal Jm As Single, ByVal diameter As Single, ByVal Density As Single) As Single
        'This returns the user pressure in the units that the user has chosen for pressure on the y-axis.
        Dim YMod As Single
        ' An unrecognized pressure type returns 0.
        Select Case GetPressureTypeFromText(CMB_SlurryPressureParameter.Text)
            Case ParameterEnum.Head_Gradient
                'We wish to keep the Y value in "feet of slurry per foot of pipe",
                'so we get the deltaP first in terms of feet.
                YMod = CSng(Jm * Convert_From_FtPerFt(CMB_YUnits.Text))
            Case ParameterEnum.Pressure_Gradient
                'We get the deltaP first in terms of psi.
                YMod = CSng(Jm * Density * 0.0069444438888889)
                YMod = YMod * Convert_From_psiaPerFt(CMB_YUnits.Text)
            Case ParameterEnum.Pressure_Absolute
                'Delta p =jm*rho*0.0069*D/4 here.
                YMod = CSng(Jm * Density * 0.0069444438888889)
                YMod = YMod * diameter / 4.0!
                YMod = YMod * GetConversionFactor(UNIT_TYPE_PRES_ABS, "psia", CMB_YUnits.Text)
        End Select
        GetUserPressureFromJm = YMod
    End Function

End Class
