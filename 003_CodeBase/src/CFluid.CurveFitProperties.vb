' Computes Bayer liquor density and vapor pressure from the class's composition fields, and holds
' the curve-fit coefficient arrays for the fluid's physical properties. Each calculation follows
' one of two paths. It either evaluates a built-in correlation or, when UseOldJalbeliaProps is
' false, passes Double copies of the inputs to BayerDensity_F or BayerPH2O_F and can log them. The
' built-in vapor-pressure path calls CalcBayerDensity at 25 °C. Each coefficient family pairs a
' CurveFitType setter with a read-only count and an indexer. On certain type codes the setter sets
' that count and reallocates the array, and the indexer checks its index against the count, so the
' type must be set before constants are written.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Diagnostics
Imports DevExpress.Spreadsheet
Imports System.Math

Partial Friend Class CFluid

    'density variables
    'viscosity variables
    'vapor pressure variables
    'specific heat variables
    'thermal conductivity variables
    'solid variables

    'density properties
    'viscosity properties
    'vapor pressure properties
    'specific heat properties
    'thermal conductivity properties
    'enthalpy properties
    'solid properties
    'table curve property
    'density properties
    'viscosity properties
    'vapor pressure properties
    'specific heat properties
    'thermal conductivity properties
    'solid properties


    ''' <summary>
    ''' Returns the liquor density in kg/m3 at TempDegC from the Bayer composition fields.
    ''' UseOldJalbeliaProps selects the built-in polynomial in temperature and g/L concentrations;
    ''' otherwise BayerDensity_F is called. TempDegC is ByRef but is not changed here.
    ''' </summary>
    Private Function CalcBayerDensity(ByRef TempDegC As Single) As Single

        ' On any exception ShowMessage is called and the function returns whatever value it held
        ' at that point, which is 0 if nothing had been assigned yet.
        Try
            If UseOldJalbeliaProps Then
                Dim TC_A As Single
                ' TC_A is the TA minus TC difference. It enters the polynomial as a linear term, a
                ' squared term and a cross term with BayerA.
                TC_A = BayerTA - BayerTC


                ' The polynomial builds a value near 1, and the shared multiply by 1000 after both
                ' branches turns it into kg/m3. At 25 °C with every concentration 0 the
                ' temperature terms alone give 1.0001 − 0.003506 + 0.000270 − 0.000012 ≈ 0.996852,
                ' so about 996.9 kg/m3 is returned. There is no linear temperature term.
                CalcBayerDensity = 1.0001!
                CalcBayerDensity = CalcBayerDensity - 5.61E-06 * (TempDegC ^ 2)
                CalcBayerDensity = CalcBayerDensity + 1.728E-08 * (TempDegC ^ 3)
                CalcBayerDensity = CalcBayerDensity - 3.08E-11 * (TempDegC ^ 4)
                CalcBayerDensity = CalcBayerDensity + 0.000797 * (BayerTC)
                CalcBayerDensity = CalcBayerDensity - 3.087E-07 * (BayerTC ^ 2)
                ' This is the only term that couples temperature with composition: TC and TempDegC
                ' are multiplied together.
                CalcBayerDensity = CalcBayerDensity - 4.082E-07 * BayerTC * TempDegC
                CalcBayerDensity = CalcBayerDensity + 0.0006455 * BayerA
                CalcBayerDensity = CalcBayerDensity + 9.582E-07 * (BayerA ^ 2)
                CalcBayerDensity = CalcBayerDensity - 6.208E-07 * BayerA * BayerTC
                CalcBayerDensity = CalcBayerDensity + 0.001008 * TC_A
                CalcBayerDensity = CalcBayerDensity - 5.589E-07 * (TC_A ^ 2)
                CalcBayerDensity = CalcBayerDensity - 1.759E-06 * BayerA * TC_A
                ' Chloride, sulphate and TOC enter only linearly, with no squared or cross terms.
                CalcBayerDensity = CalcBayerDensity + 0.000554 * BayerCl
                CalcBayerDensity = CalcBayerDensity + 0.00052 * BayerSO4
                CalcBayerDensity = CalcBayerDensity + 0.00167 * BayerTOC
            Else
                Dim s As String = ""
                Dim UnitsStr As String
                Dim Density As Double

                ' Only these Double locals are passed to BayerDensity_F, so anything it does to
                ' its arguments touches the locals and not the Single fields or TempDegC.
                Dim mlTempDegC As Double = TempDegC
                Dim mlBayerTA As Double = BayerTA
                Dim mlBayerTC As Double = BayerTC
                Dim mlBayerA As Double = BayerA
                Dim mlBayerTOC As Double = BayerTOC
                Dim mlBayerSO4 As Double = BayerSO4
                Dim mlBayerCl As Double = BayerCl

                ' The inputs are logged only when GeneralDebugFlag equals gendebugJalbeliaProps.
                If GeneralDebugFlag = gendebugEnum.gendebugJalbeliaProps Then
                    s = s & vbCrLf & "*** Calling Density DLL ***"
                    s = s & vbCrLf & "  TempC     = " & ToSTR(mlTempDegC)
                    s = s & vbCrLf & "  TAgpL     = " & ToSTR(mlBayerTA)
                    s = s & vbCrLf & "  TCgpL     = " & ToSTR(mlBayerTC)
                    s = s & vbCrLf & "  Al2O3gpL  = " & ToSTR(mlBayerA)
                    s = s & vbCrLf & "  TOCgpL    = " & ToSTR(mlBayerTOC)
                    s = s & vbCrLf & "  Na2SO4gpL = " & ToSTR(mlBayerSO4)
                    s = s & vbCrLf & "  NaClgpL   = " & ToSTR(mlBayerCl)
                    WriteDebugLineToFile(s, 0, "Jalbelia Property Debug.txt", 7, 0, False)
                End If

                ' UnitsStr is filled with 20 spaces before the call. Afterwards it is used only in
                ' the debug text, not in the result.
                UnitsStr = "".PadLeft(20)
                BayerDensity_F(mlTempDegC, mlBayerTA, mlBayerTC, mlBayerA, mlBayerTOC, mlBayerSO4, mlBayerCl, Density, UnitsStr)

                If GeneralDebugFlag = gendebugEnum.gendebugJalbeliaProps Then
                    s = "Returned"
                    s = s & vbCrLf & "  Density = " & ToSTR(Density) & " " & UnitsStr
                    WriteDebugLineToFile(s, 0, "Jalbelia Property Debug.txt", 7, 0, False)
                End If

                ' The Double result reaches Single by going through ToSTR text and then the
                ' three-argument CSingle, so the returned value is whatever that text round trip
                ' yields.
                CalcBayerDensity = CSingle(ToSTR(Density), False, False)
            End If

            ' Both branches reach this line, so the value from BayerDensity_F is multiplied by
            ' 1000 exactly like the polynomial result.
            CalcBayerDensity = CalcBayerDensity * 1000!     'kg/m3

        Catch ex As Exception
            ' The exception is reported here rather than rethrown, so callers get a number and no
            ' error.
            ShowMessage(ex, Nothing, "")
        End Try


    End Function

    ''' <summary>
    ''' Returns the liquor vapor pressure at TempDegC, which is ByRef but not changed. The built-in
    ''' path multiplies a pure-water term Pr by (1 − Cm) and by a composition factor PR0. The other
    ''' path returns the BayerPH2O_F result as is, with no scaling. For zero concentrations Cm is 0
    ''' and PR0 is 1, so the result equals Pr.
    ''' </summary>
    Private Function CalcBayerVaporPressure(ByRef TempDegC As Single) As Single

        Try
            If UseOldJalbeliaProps Then

                Dim TC_A As Single
                '
                TC_A = BayerTA - BayerTC
                Dim TempK As Single
                Dim Tr As Single
                Dim lnPr As Single
                Dim Pr As Single
                Dim PR0 As Single
                Dim gamma As Single
                ' Despite the names, Tr holds TempDegC converted to kelvin and TempK holds Tr
                ' divided by 647.3. The names are used as they stand.
                Tr = TempDegC + 273.15
                '
                TempK = Tr / 647.3
                ' TempK is clamped into the 0.0001–0.9999 range so that Log(TempK) stays finite. A
                ' value of exactly 1 passes through. At 400 °C the ratio is about 1.04 and becomes
                ' 0.9999. At −273.15 °C or below it becomes 0.0001.
                If TempK > 1 Then TempK = 0.9999
                If TempK < 0.0001 Then TempK = 0.0001
                ' At 25 °C, TempK ≈ 0.4606 and the sum is 16.1805 + 4.845 + 14.913 − 34.786 ≈
                ' 1.152. Exp then gives Pr ≈ 3.17, close to the known 3.17 kPa for water at that
                ' temperature.
                lnPr = 16.1805
                lnPr = lnPr + 10.518 * TempK
                lnPr = lnPr - 19.237 * Log(TempK)
                lnPr = lnPr - 17.329 / (TempK + 0.03756)
                Pr = Exp(lnPr)
                Dim Density25 As Single
                ' Density is always taken at 25 °C, whatever TempDegC is. In kg/m3 it equals g/L,
                ' the same unit as the concentrations subtracted from it. With UseOldJalbeliaProps
                ' true, as it is here, this uses the built-in correlation.
                Density25 = CalcBayerDensity(25)
                ' From here lnPr is reused as a plain accumulator, not a logarithm. These steps
                ' add up a mass-per-volume total of dissolved species from the g/L fields, and
                ' Density25 minus that total feeds Mw.
                lnPr = 79.994 * (BayerTC / 105.988 - BayerA / 101.961)
                lnPr = lnPr + BayerA * 163.94 / 101.961
                lnPr = lnPr + TC_A
                ' The TOC terms are added only when BayerTOC is positive. A zero or negative TOC
                ' contributes nothing, even though the expression inside would be defined.
                If BayerTOC > 0 Then
                    lnPr = lnPr + 0.0125 * BayerTA
                    lnPr = lnPr + 3.16 * (BayerTOC - 0.0125 * BayerTA * 24.022 / 133.998)
                End If
                ' The extra TA term needs all three of TOC, SO4 and Cl to be positive. If any one
                ' is zero or negative, the term is skipped.
                If BayerTOC > 0 And BayerSO4 > 0 And BayerCl > 0 Then lnPr = lnPr + 0.0237 * BayerTA
                lnPr = lnPr + BayerSO4
                lnPr = lnPr + BayerCl
                Dim Mw As Single
                Dim Cm As Single
                Dim Wm As Single
                ' Mw is Density25 minus the solute total, divided by 18.015. It shrinks as the
                ' solute total approaches Density25.
                Mw = (Density25 - lnPr) / 18.015
                ' The assignment restarts lnPr for a second sum. This sum follows the first one
                ' term by term, with the same TOC and three-way conditions, but each concentration
                ' is divided by its own factor.
                lnPr = 2 * (BayerTC / 105.988 - BayerA / 101.961)
                lnPr = lnPr + BayerA * 163.94 / 8357.74317
                lnPr = lnPr + TC_A / 105.988
                If BayerTOC > 0 Then
                    lnPr = lnPr + 0.0125 * BayerTA / 133.998
                    lnPr = lnPr + 0.0158 * (BayerTOC - 0.0125 * BayerTA * 24.022 / 133.998)
                End If
                If BayerTOC > 0 And BayerSO4 > 0 And BayerCl > 0 Then lnPr = lnPr + 0.0003976510067114094 * BayerTA
                lnPr = lnPr + BayerSO4 / 142.042
                lnPr = lnPr + BayerCl / 58.443
                ' Wm is twice the second sum. Cm = Wm / (Wm + Mw) lies between 0 and 1 while both
                ' are positive. With no solutes, Wm = 0 and Cm = 0.
                Wm = 2 * lnPr
                Cm = Wm / (Wm + Mw)
                ' Gamma depends only on temperature. At 25 °C, (25/375.8 + 1)^5.17 ≈ 1.395, so
                ' gamma ≈ 3.3697 − 0.302 ≈ 3.068 and Exp(gamma) ≈ 21.5.
                gamma = 3.3697 - 0.2166 * ((TempDegC / 375.8 + 1) ^ 5.17)
                ' lnPr is reused a third time, now as the exponent applied to Cm. At 25 °C it is
                ' 2.961 + 0.0464 ≈ 3.007.
                lnPr = 2.961 + 0.001856 * TempDegC
                ' PR0 equals 1 when Cm is 0 and falls as Cm grows. At 25 °C with Cm = 0.1,
                ' Cm^3.007 ≈ 0.00098, times 21.5 gives ≈ 0.021, so PR0 ≈ 0.979.
                PR0 = Exp(-Exp(gamma) * (Cm ^ lnPr))
                ' Continuing the 25 °C example with Cm = 0.1: 3.165 × 0.9 × 0.979 ≈ 2.79, against
                ' 3.17 for pure water.
                CalcBayerVaporPressure = Pr * (1 - Cm) * PR0


            Else
                Dim s As String = ""
                Dim UnitsStr As String
                Dim VaporPressure As Double

                ' As in the density routine, only these Double copies go to BayerPH2O_F. The
                ' inputs are logged only under the same Jalbelia debug flag.
                Dim mlTempDegC As Double = TempDegC
                Dim mlBayerTA As Double = BayerTA
                Dim mlBayerTC As Double = BayerTC
                Dim mlBayerA As Double = BayerA
                Dim mlBayerTOC As Double = BayerTOC
                Dim mlBayerSO4 As Double = BayerSO4
                Dim mlBayerCl As Double = BayerCl

                If GeneralDebugFlag = gendebugEnum.gendebugJalbeliaProps Then
                    s = s & vbCrLf & "*** Calling Vapor Pressure DLL ***"
                    s = s & vbCrLf & "  TempC     = " & ToSTR(mlTempDegC)
                    s = s & vbCrLf & "  TAgpL     = " & ToSTR(mlBayerTA)
                    s = s & vbCrLf & "  TCgpL     = " & ToSTR(mlBayerTC)
                    s = s & vbCrLf & "  Al2O3gpL  = " & ToSTR(mlBayerA)
                    s = s & vbCrLf & "  TOCgpL    = " & ToSTR(mlBayerTOC)
                    s = s & vbCrLf & "  Na2SO4gpL = " & ToSTR(mlBayerSO4)
                    s = s & vbCrLf & "  NaClgpL   = " & ToSTR(mlBayerCl)
                    WriteDebugLineToFile(s, 0, "Jalbelia Property Debug.txt", 7, 0, False)
                End If

                UnitsStr = "".PadLeft(20)
                BayerPH2O_F(mlTempDegC, mlBayerTA, mlBayerTC, mlBayerA, mlBayerTOC, mlBayerSO4, mlBayerCl, VaporPressure, UnitsStr)

                If GeneralDebugFlag = gendebugEnum.gendebugJalbeliaProps Then
                    s = "Returned"
                    s = s & vbCrLf & "  Vapor Pressure = " & ToSTR(VaporPressure) & " " & UnitsStr
                    WriteDebugLineToFile(s, 0, "Jalbelia Property Debug.txt", 7, 0, False)
                End If

                ' Unlike the density routine, no factor is applied here. The value is returned on
                ' whatever scale BayerPH2O_F reports, after the same ToSTR and CSingle round trip.
                CalcBayerVaporPressure = CSingle(ToSTR(VaporPressure), False, False)

            End If
        Catch ex As Exception
            ' Errors are shown and swallowed. The caller receives the value held at that point,
            ' which is 0 if nothing was assigned.
            ShowMessage(ex, Nothing, "")
        End Try


    End Function

    ''' <summary>
    ''' The getter returns the stored solid, or Nothing when none has been set, because the return
    ''' value is left unassigned in that case.
    ''' </summary>
    Friend Property FluidSolid() As CSolids
        Get
            ' Error trapping is switched on only when EXE_Mode is true. In that mode, runtime
            ' errors in the accessor are skipped. Otherwise they propagate to the caller. Every
            ' indexer and reference accessor below follows this same pattern.
            If EXE_Mode Then On Error Resume Next
            If Not mvarFluidSolid Is Nothing Then
                FluidSolid = mvarFluidSolid
            End If
        End Get
        Set(ByVal Value As CSolids)
            If EXE_Mode Then On Error Resume Next
            mvarFluidSolid = Value
        End Set
    End Property

    Friend ReadOnly Property NumRawDataSets() As Integer
        Get
            NumRawDataSets = mvarNumRawDataSets
        End Get
    End Property

    ' The physical properties a fluid holds, indexes 0 to 9 (density, viscosity, ...).
    Friend Const NumFluidPhysProp As Integer = 10

    ''' <summary>
    ''' This is the class's default indexed property, so an instance can be indexed directly. With
    ''' IndependentVariableType = 2 the used set is {0, 1, 4, 6, 7}. With any other type it is {0,
    ''' 1, 2, 3, 4}. An index outside 0–9 returns False, because no case assigns a value.
    ''' </summary>
    Default Public ReadOnly Property PhysicalPropertyIsUsed(ByVal propertyIndex As Integer) As Boolean
        Get
            Select Case propertyIndex
                Case 0
                    PhysicalPropertyIsUsed = True
                Case 1
                    PhysicalPropertyIsUsed = True
                Case 2
                    ' Indexes 2 and 3 drop out only when IndependentVariableType is 2.
                    If IndependentVariableType <> 2 Then
                        PhysicalPropertyIsUsed = True
                    Else
                        PhysicalPropertyIsUsed = False
                    End If
                Case 3
                    If IndependentVariableType <> 2 Then
                        PhysicalPropertyIsUsed = True
                    Else
                        PhysicalPropertyIsUsed = False
                    End If
                ' Both branches give True, so index 4 counts as used whatever the variable type.
                Case 4
                    If IndependentVariableType <> 2 Then
                        PhysicalPropertyIsUsed = True
                    Else
                        PhysicalPropertyIsUsed = True
                    End If
                Case 5
                    PhysicalPropertyIsUsed = False
                Case 6
                    ' Indexes 6 and 7 are the reverse of 2 and 3: they count as used only when
                    ' IndependentVariableType is 2.
                    If IndependentVariableType = 2 Then
                        PhysicalPropertyIsUsed = True
                    Else
                        PhysicalPropertyIsUsed = False
                    End If
                Case 7
                    If IndependentVariableType = 2 Then
                        PhysicalPropertyIsUsed = True
                    Else
                        PhysicalPropertyIsUsed = False
                    End If
                Case 8
                    PhysicalPropertyIsUsed = False
                Case 9
                    PhysicalPropertyIsUsed = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike PhysicalPropertyIsUsed, this ignores IndependentVariableType. Indexes 0–4, 6 and 7
    ''' are True. Indexes 5, 8 and 9, and any index outside 0–9, give False.
    ''' </summary>
    Public ReadOnly Property PhysicalPropertyIsPolynomial(ByVal propertyIndex As Integer) As Boolean
        Get
            Select Case propertyIndex
                Case 0
                    PhysicalPropertyIsPolynomial = True
                Case 1
                    PhysicalPropertyIsPolynomial = True
                Case 2
                    PhysicalPropertyIsPolynomial = True
                Case 3
                    PhysicalPropertyIsPolynomial = True
                Case 4
                    PhysicalPropertyIsPolynomial = True
                Case 5
                    PhysicalPropertyIsPolynomial = False
                Case 6
                    PhysicalPropertyIsPolynomial = True
                Case 7
                    PhysicalPropertyIsPolynomial = True
                Case 8
                    PhysicalPropertyIsPolynomial = False
                Case 9
                    PhysicalPropertyIsPolynomial = False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This indexer and each one below it accept indexes 0 through count − 1. A read outside that
    ''' range gives 0 and a write is silently ignored. Because the CurveFitType setters ReDim with
    ''' the count as the upper bound, the array holds count + 1 slots and the last slot cannot be
    ''' reached through the indexer.
    ''' </summary>
    Friend Property DensityConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumDensityCurveFitConstants Then
                DensityConstant = mvarDensityConstant(Index)
            Else
                DensityConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumDensityCurveFitConstants Then
                mvarDensityConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter has no Else, but an out-of-range read still yields 0, because a Single property
    ''' that never assigns its return value returns 0.
    ''' </summary>
    Friend Property BulkModulusConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumBulkModulusCurveFitConstants Then
                BulkModulusConstant = mvarBulkModulusConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumBulkModulusCurveFitConstants Then
                mvarBulkModulusConstant(Index) = Value
            End If
        End Set
    End Property

    Friend Property SpecificHeatConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumSpecificHeatCurveFitConstants Then
                SpecificHeatConstant = mvarSpecificHeatConstant(Index)
            Else
                SpecificHeatConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumSpecificHeatCurveFitConstants Then
                mvarSpecificHeatConstant(Index) = Value
            End If
        End Set
    End Property

    Friend Property ThermalConductivityConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumThermalConductivityCurveFitConstants Then
                ThermalConductivityConstant = mvarThermalConductivityConstant(Index)
            Else
                ThermalConductivityConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumThermalConductivityCurveFitConstants Then
                mvarThermalConductivityConstant(Index) = Value
            End If
        End Set
    End Property

    Friend Property VaporPressureConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumVaporPressureCurveFitConstants Then
                VaporPressureConstant = mvarVaporPressureConstant(Index)
            Else
                VaporPressureConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumVaporPressureCurveFitConstants Then
                mvarVaporPressureConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' As with BulkModulusConstant, an out-of-range read returns the default 0 without an explicit
    ''' Else.
    ''' </summary>
    Friend Property ViscosityConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumViscosityCurveFitConstants Then
                ViscosityConstant = mvarViscosityConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumViscosityCurveFitConstants Then
                mvarViscosityConstant(Index) = Value
            End If
        End Set
    End Property

    Friend Property YieldStressConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumYieldStressCurveFitConstants Then
                YieldStressConstant = mvarYieldStressConstant(Index)
            Else
                YieldStressConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumYieldStressCurveFitConstants Then
                mvarYieldStressConstant(Index) = Value
            End If
        End Set
    End Property

    Friend Property RigidityCoefConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumRigidityCoefCurveFitConstants Then
                RigidityCoefConstant = mvarRigidityCoefConstant(Index)
            Else
                RigidityCoefConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumRigidityCoefCurveFitConstants Then
                mvarRigidityCoefConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The first index picks a pressure curve and the second picks a coefficient on it. A valid
    ''' curve with a bad coefficient index falls through without assignment, so both kinds of
    ''' out-of-range read give 0. Writes need both indexes in range.
    ''' </summary>
    Friend Property EnthalpyConstant(ByVal curveIndex As Integer, ByVal constantIndex As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_EnthalpyCurves Then
                If constantIndex >= 0 And constantIndex < NumEnthalpyCurveFitConstants Then
                    EnthalpyConstant = mvarEnthalpyConstant(curveIndex, constantIndex)
                End If
            Else
                EnthalpyConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_EnthalpyCurves Then
                If constantIndex >= 0 And constantIndex < NumEnthalpyCurveFitConstants Then
                    mvarEnthalpyConstant(curveIndex, constantIndex) = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The pressure value for each curve is kept in the same row as its coefficients, in the column
    ''' just past them (column NumEnthalpyCurveFitConstants). So the array needs that extra column,
    ''' and changing the coefficient count moves where the pressure is read.
    ''' </summary>
    Friend Property EnthalpyTablePressurePoint(ByVal curveIndex As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_EnthalpyCurves Then
                If NumEnthalpyCurveFitConstants >= 0 Then
                    EnthalpyTablePressurePoint = mvarEnthalpyConstant(curveIndex, NumEnthalpyCurveFitConstants)
                End If
            Else
                EnthalpyTablePressurePoint = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_EnthalpyCurves Then
                If NumEnthalpyCurveFitConstants >= 0 Then
                    mvarEnthalpyConstant(curveIndex, NumEnthalpyCurveFitConstants) = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This reads and writes the same element as DensityPressurePoint, the column after the last
    ''' density-table coefficient. Writing through either property changes what the other returns.
    ''' </summary>
    Friend Property DensityTablePressurePoint(ByVal curveIndex As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If NumDensityTableCurveFitConstants >= 0 Then
                    DensityTablePressurePoint = mvarDensityTableConstant(curveIndex, NumDensityTableCurveFitConstants)
                End If
            Else
                DensityTablePressurePoint = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If NumDensityTableCurveFitConstants >= 0 Then
                    mvarDensityTableConstant(curveIndex, NumDensityTableCurveFitConstants) = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no range check. With EXE_Mode false, a bad index raises an error. With it true, the
    ''' error is skipped, the getter returns Nothing and the setter stores nothing.
    ''' </summary>
    Friend Property CPMixture(ByVal Index As Integer) As CCPMixture
        Get
            If EXE_Mode Then On Error Resume Next
            CPMixture = mvarCPMixture(Index)
        End Get
        Set(ByVal Value As CCPMixture)
            If EXE_Mode Then On Error Resume Next
            ' The slot is cleared before the new value is stored, so if the assignment is skipped
            ' under EXE_Mode the slot is left as Nothing.
            mvarCPMixture(Index) = Nothing
            mvarCPMixture(Index) = Value
        End Set
    End Property

    Friend Property RawDataSet() As CRawDataSet
        Get
            If EXE_Mode Then On Error Resume Next
            RawDataSet = mvarRawDataSet
        End Get
        Set(ByVal Value As CRawDataSet)
            If EXE_Mode Then On Error Resume Next
            mvarRawDataSet = Value
        End Set
    End Property

    Friend ReadOnly Property CPNumFluidsInMixture() As Integer
        Get
            CPNumFluidsInMixture = mvarCPNumFluidsInMixture
        End Get
    End Property

    ''' <summary>
    ''' In this setter and the CurveFitType setters after it, the type code is always stored, but
    ''' only the listed codes change the count or the array. Other codes leave the previous count
    ''' and coefficients untouched.
    ''' </summary>
    Friend Property DensityCurveFitType() As Integer
        Get
            DensityCurveFitType = mvarDensityCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarDensityCurveFitType = Value
            Select Case mvarDensityCurveFitType
                Case -3
                    mvarNumDensityCurveFitConstants = 5
                    ' ReDim without Preserve discards every stored density constant. Code 5 gives
                    ' slots 0–5, of which the indexer reaches 0–4. Constants therefore have to be
                    ' written after the type is set.
                    ReDim mvarDensityConstant(mvarNumDensityCurveFitConstants)
                    DensityEquation = "None"
            End Select
        End Set
    End Property

    Friend Property BulkModulusCurveFitType() As Integer
        Get
            BulkModulusCurveFitType = mvarBulkModulusCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarBulkModulusCurveFitType = Value
            Select Case mvarBulkModulusCurveFitType
                Case -3
                    mvarNumBulkModulusCurveFitConstants = 5
                    ReDim mvarBulkModulusConstant(mvarNumBulkModulusCurveFitConstants)
            End Select
        End Set
    End Property

    Friend Property ViscosityCurveFitType() As Integer
        Get
            ViscosityCurveFitType = mvarViscosityCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarViscosityCurveFitType = Value
            Select Case mvarViscosityCurveFitType
                Case -3
                    mvarNumViscosityCurveFitConstants = 5
                    ' The count field is set on the line before, because this ReDim reads it back
                    ' through NumViscosityCurveFitConstants. Reversing the two lines would size
                    ' the array from the old count.
                    ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
                    ViscosityEquation = "None"
                ' Code −6 keeps four viscosity constants instead of five, and it likewise clears
                ' the array and sets the equation text to "None".
                Case -6
                    mvarNumViscosityCurveFitConstants = 4
                    ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
                    ViscosityEquation = "None"
            End Select
        End Set
    End Property

    Friend Property VaporPressureCurveFitType() As Integer
        Get
            VaporPressureCurveFitType = mvarVaporPressureCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarVaporPressureCurveFitType = Value
            Select Case mvarVaporPressureCurveFitType
                Case -3
                    mvarNumVaporPressureCurveFitConstants = 5
                    ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
                    VaporPressureEquation = "None"
                ' Code −5 is the four-constant vapor-pressure case. Like −3, it reallocates the
                ' array, discarding the old values.
                Case -5
                    mvarNumVaporPressureCurveFitConstants = 4
                    ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
                    VaporPressureEquation = "None"
            End Select
        End Set
    End Property

    Friend Property SpecificHeatCurveFitType() As Integer
        Get
            SpecificHeatCurveFitType = mvarSpecificHeatCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarSpecificHeatCurveFitType = Value
            Select Case mvarSpecificHeatCurveFitType
                Case -3
                    mvarNumSpecificHeatCurveFitConstants = 5
                    ReDim mvarSpecificHeatConstant(NumSpecificHeatCurveFitConstants)
                    SpecificHeatEquation = "None"
            End Select
        End Set
    End Property

    Friend Property RigidityCoefCurveFitType() As Integer
        Get
            RigidityCoefCurveFitType = mvarRigidityCoefCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarRigidityCoefCurveFitType = Value
            Select Case mvarRigidityCoefCurveFitType
                Case -3
                    mvarNumRigidityCoefCurveFitConstants = 5
                    ReDim mvarRigidityCoefConstant(mvarNumRigidityCoefCurveFitConstants)
            End Select
        End Set
    End Property

    Friend Property YieldStressCurveFitType() As Integer
        Get
            YieldStressCurveFitType = mvarYieldStressCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarYieldStressCurveFitType = Value
            Select Case mvarYieldStressCurveFitType
                Case -3
                    mvarNumYieldStressCurveFitConstants = 5
                    ReDim mvarYieldStressConstant(mvarNumYieldStressCurveFitConstants)
            End Select
        End Set
    End Property

    Friend Property ThermalConductivityCurveFitType() As Integer
        Get
            ThermalConductivityCurveFitType = mvarThermalConductivityCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarThermalConductivityCurveFitType = Value
            Select Case mvarThermalConductivityCurveFitType
                Case -3
                    mvarNumThermalConductivityCurveFitConstants = 5
                    ReDim mvarThermalConductivityConstant(NumThermalConductivityCurveFitConstants)
                    ThermalConductivityEquation = "None"
            End Select
        End Set
    End Property

    Friend Property EnthalpyCurveFitType() As Integer
        Get
            EnthalpyCurveFitType = mvarEnthalpyCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarEnthalpyCurveFitType = Value
            Select Case mvarEnthalpyCurveFitType
                ' Code −3 zeroes both the coefficient count and the curve count without touching
                ' the array. From then on, every EnthalpyConstant and EnthalpyTablePressurePoint
                ' read returns 0 and every write is ignored, because no curve index passes the
                ' range check.
                Case -3
                    mvarNumEnthalpyCurveFitConstants = 0
                    mvarNumPressure_EnthalpyCurves = 0
            End Select
        End Set
    End Property

    ''' <summary>
    ''' These read-only counts are the bounds the indexers check against. They change only through
    ''' the matching CurveFitType setter.
    ''' </summary>
    Friend ReadOnly Property NumDensityCurveFitConstants() As Integer
        Get
            NumDensityCurveFitConstants = mvarNumDensityCurveFitConstants
        End Get
    End Property

    Friend ReadOnly Property NumViscosityCurveFitConstants() As Integer
        Get
            NumViscosityCurveFitConstants = mvarNumViscosityCurveFitConstants
        End Get
    End Property

    Friend ReadOnly Property NumBulkModulusCurveFitConstants() As Integer
        Get
            NumBulkModulusCurveFitConstants = mvarNumBulkModulusCurveFitConstants
        End Get
    End Property

    Friend ReadOnly Property NumVaporPressureCurveFitConstants() As Integer
        Get
            NumVaporPressureCurveFitConstants = mvarNumVaporPressureCurveFitConstants
        End Get
    End Property

    Friend ReadOnly Property NumSpecificHeatCurveFitConstants() As Integer
        Get
            NumSpecificHeatCurveFitConstants = mvarNumSpecificHeatCurveFitConstants
        End Get
    End Property

    Friend ReadOnly Property NumRigidityCoefCurveFitConstants() As Integer
        Get
            NumRigidityCoefCurveFitConstants = mvarNumRigidityCoefCurveFitConstants
        End Get
    End Property

    Friend ReadOnly Property NumYieldStressCurveFitConstants() As Integer
        Get
            NumYieldStressCurveFitConstants = mvarNumYieldStressCurveFitConstants
        End Get
    End Property

    Friend ReadOnly Property NumThermalConductivityCurveFitConstants() As Integer
        Get
            NumThermalConductivityCurveFitConstants = mvarNumThermalConductivityCurveFitConstants
        End Get
    End Property

    Friend ReadOnly Property NumEnthalpyCurveFitConstants() As Integer
        Get
            NumEnthalpyCurveFitConstants = mvarNumEnthalpyCurveFitConstants
        End Get
    End Property

    Friend ReadOnly Property NumPressure_EnthalpyCurves() As Integer
        Get
            NumPressure_EnthalpyCurves = mvarNumPressure_EnthalpyCurves
        End Get
    End Property

    Friend Property DensityTableCurveFitType() As Integer
        Get
            DensityTableCurveFitType = mvarDensityTableCurveFitType
        End Get
        Set(ByVal Value As Integer)
            mvarDensityTableCurveFitType = Value
            Select Case mvarDensityTableCurveFitType
                ' As with enthalpy, code −3 zeroes both counts, which shuts out every
                ' density-table constant and pressure-point access until the counts become nonzero
                ' again.
                Case -3
                    mvarNumDensityTableCurveFitConstants = 0
                    mvarNumPressure_DensityCurves = 0
            End Select
        End Set
    End Property

    ''' <summary>
    ''' This uses the same two-level range check as EnthalpyConstant. A valid curve with a bad
    ''' coefficient index still returns 0, and writes need both indexes in range.
    ''' </summary>
    Friend Property DensityTableConstant(ByVal curveIndex As Integer, ByVal constantIndex As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If constantIndex >= 0 And constantIndex < NumDensityTableCurveFitConstants Then
                    DensityTableConstant = mvarDensityTableConstant(curveIndex, constantIndex)
                End If
            Else
                DensityTableConstant = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If constantIndex >= 0 And constantIndex < NumDensityTableCurveFitConstants Then
                    mvarDensityTableConstant(curveIndex, constantIndex) = Value
                End If
            End If
        End Set
    End Property

    Friend ReadOnly Property NumDensityTableCurveFitConstants() As Integer
        Get
            NumDensityTableCurveFitConstants = mvarNumDensityTableCurveFitConstants
        End Get
    End Property

    Friend Property DensityPressurePoint(ByVal curveIndex As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If NumDensityTableCurveFitConstants >= 0 Then
                    ' The same array element backs DensityTablePressurePoint, so these two
                    ' properties are interchangeable.
                    DensityPressurePoint = mvarDensityTableConstant(curveIndex, NumDensityTableCurveFitConstants)
                End If
            Else
                DensityPressurePoint = 0
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If curveIndex >= 0 And curveIndex < NumPressure_DensityCurves Then
                If NumDensityTableCurveFitConstants >= 0 Then
                    mvarDensityTableConstant(curveIndex, NumDensityTableCurveFitConstants) = Value
                End If
            End If
        End Set
    End Property

    Friend ReadOnly Property NumPressure_DensityCurves() As Integer
        Get
            NumPressure_DensityCurves = mvarNumPressure_DensityCurves
        End Get
    End Property


End Class
