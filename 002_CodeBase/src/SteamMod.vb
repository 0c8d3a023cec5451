' Computes water and steam properties from two given properties and keeps the results in
' module-level fields for later lookup. CalcSteamProps first passes each input through SetInProp,
' which converts it into the units StmProp works in and stores it in the shared fields. It then
' builds a combination code, calls StmProp to fill both the main and liquid-side fields, and turns
' any error code into a message. GetPropertyResults reads those same fields back by property index
' and phase, so its values reflect the most recent CalcSteamProps call.
Option Strict Off
Option Explicit On

Module SteamMod

    Friend ResultsMatrix As Double(,)

    ''' <summary>
    ''' Pres through DVisc hold the inputs and the main (vapor-side) results shared by every routine
    ''' here; fields not set by an input keep their value from the previous call.
    ''' </summary>
    Private Pres As Double
    Private Temp As Double
    Private Enth As Double
    Private Rho As Double
    Private Entrop As Double
    Private Energy As Double
    Private Qual As Double
    Private Gibbs As Double
    Private Cp As Double
    Private Cv As Double
    Private Sound As Double
    Private TCond As Double
    Private DVisc As Double
    ''' <summary>
    ''' Fields ending in L hold liquid-side results, which GetPropertyResults returns when state 0
    ''' is requested.
    ''' </summary>
    Private EnthL As Double
    Private RhoL As Double
    Private EntL As Double
    Private EnrgL As Double
    Private CpL As Double
    Private CvL As Double
    Private SoundL As Double
    Private TCondL As Double
    Private DViscL As Double

    Friend Sub CalcSteamProps(ByVal Property1Type As Integer, ByVal Property1Value As Double, ByVal Property1Units As String, ByVal Property2Type As Integer, ByVal Property2Value As Double, ByVal Property2Units As String, ByRef CancelOp As Boolean)

        ' Both inputs go through the same routine, so if both have the same type the second value
        ' overwrites the first.
        SetInProp(Property1Type, Property1Value, Property1Units, Pres, Temp, Enth, Rho, Entrop, Qual)
        SetInProp(Property2Type, Property2Value, Property2Units, Pres, Temp, Enth, Rho, Entrop, Qual)

        Dim ISat As Integer
        ' Types 9 and 10 are the saturated phase selectors, and their codes differ only in sign:
        ' pressure (1) with 9 gives -10, pressure with 10 gives 10, and pressure with temperature
        ' (2) gives 12.
        If Property2Type = 9 Then
            ISat = (0 - Property1Type) * 10
        ElseIf Property2Type = 10 Then
            ISat = Property1Type * 10
        Else
            ISat = Property1Type * 10 + Property2Type
        End If

        ' Err stays 0 unless StmProp sets it, so if an exception is thrown the check below may
        ' show no second message.
        Dim Err As Integer = 0
        Dim Iter As Integer = 1
        Dim ErrMessage As String
        Try
            StmProp(ISat, Iter, Pres, Temp, Enth, Rho, Entrop, Energy, Qual, Gibbs, Cp, Cv, Sound, TCond, DVisc, EnthL, RhoL, EntL, EnrgL, CpL, CvL, SoundL, TCondL, DViscL, Err)
        Catch ex As Exception
            ' The exception is reported and the operation cancelled, but execution still falls
            ' through to the Err check.
            ShowErrorMessage(ex, "SteamMod", "CalcSteamProps")
            CancelOp = True
        End Try

        If Err <> 0 Then
            ' Any nonzero code cancels the operation; codes not listed here show a generic
            ' message.
            Select Case Err
                Case -1 : ErrMessage = "Invalid Property Combination"
                Case 1 : ErrMessage = "Failed to Converge"
                Case 2 : ErrMessage = "Indeterminate"
                Case 3 : ErrMessage = "Cannot Determine Saturation Properties"
                Case 4 : ErrMessage = "1st Input Property Out Of Range"
                Case 5 : ErrMessage = "2nd Input Property Out Of Range"
                Case Else : ErrMessage = "Unknown Error"
            End Select
            CancelOp = True
            MsgBox(ErrMessage, MsgBoxStyle.Exclamation, AFTAppName)
        End If

    End Sub

    ''' <summary>
    ''' State 0 returns liquid-side fields for enthalpy, density, volume, entropy, energy and the
    ''' transport and heat-capacity properties; pressure, temperature and quality are shared by both
    ''' states. A PropIndex outside 1 to 17 leaves ResultValue at its default of 0.
    ''' </summary>
    Private Function GetPropertyResults(ByVal PropIndex As Integer, ByVal StateSaturation As Integer) As Double

        ' Errors are suppressed only when EXE_Mode is set; otherwise they propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        Dim ResultValue As Double
        'State 0 is liquid, 1 is vapor
        If StateSaturation = 0 Then
            Select Case PropIndex
                Case 1 'Pressure
                    ResultValue = Pres
                Case 2 'Temperature
                    ResultValue = Temp
                Case 3 'Enthalpy
                    ResultValue = EnthL
                Case 4 'Density
                    ResultValue = RhoL
                Case 5 'Volume
                    ' Zero density returns 0 instead of the infinity that Double division would
                    ' give.
                    If RhoL <> 0 Then
                        ResultValue = 1 / RhoL
                    Else
                        ResultValue = 0
                    End If
                Case 6 'Entropy
                    ResultValue = EntL
                Case 7 'Energy
                    ResultValue = EnrgL
                Case 8 'Quality
                    ' Quality outside 0 to 1 means the state is not two-phase, so the flag from
                    ' GetSpecialOutputFlags is returned instead of the raw value.
                    If Qual < 0 Or Qual > 1 Then
                        ResultValue = GetSpecialOutputFlags(3, False)
                    Else
                        ResultValue = Qual
                    End If
                Case 9, 10  'Sat. Vapor/Liquid Phase selector
                    ResultValue = 0
                Case 11 'Phase, given by the quality
                    ' Unlike case 8, this returns the raw quality even when it lies outside 0 to
                    ' 1.
                    ResultValue = Qual
                Case 12  'ThermalConductivity
                    ResultValue = TCondL
                Case 13 'DynamicViscosity
                    ResultValue = DViscL
                Case 14 'Cp
                    ResultValue = CpL
                Case 15 'Cv
                    ResultValue = CvL
                Case 16 'Sound Speed
                    ResultValue = SoundL
                Case 17 'Ratio of Specific Ht.
                    ' This is plain Double division, so a zero CvL yields infinity or NaN rather
                    ' than an error.
                    ResultValue = CpL / CvL
            End Select
        Else
            Select Case PropIndex
                Case 1 'Pressure
                    ResultValue = Pres
                Case 2 'Temperature
                    ResultValue = Temp
                Case 3 'Enthalpy
                    ResultValue = Enth
                Case 4 'Density
                    ResultValue = Rho
                Case 5 'Volume
                    If Rho <> 0 Then
                        ResultValue = 1 / Rho
                    Else
                        ResultValue = 0
                    End If
                Case 6 'Entropy
                    ResultValue = Entrop
                Case 7 'Energy
                    ResultValue = Energy
                Case 8 'Quality
                    If Qual < 0 Or Qual > 1 Then
                        ResultValue = GetSpecialOutputFlags(3, False)
                    Else
                        ResultValue = Qual
                    End If
                Case 9, 10   'Sat. Vapor/Liquid Phase selector
                    ResultValue = 0
                Case 11 'Phase, given by the quality
                    ResultValue = Qual
                Case 12 'ThermalConductivity
                    ResultValue = TCond
                Case 13 'DynamicViscosity
                    ResultValue = DVisc
                Case 14 'Cp
                    ResultValue = Cp
                Case 15 'Cv
                    ResultValue = Cv
                Case 16 'Sound Speed
                    ResultValue = Sound
                Case 17  'Ratio of Specific Ht.
                    ResultValue = Cp / Cv
            End Select
        End If

        Return ResultValue

    End Function
    ''' <summary>
    ''' Converts one input to MPa, K, kJ/kg, g/cm3 or kJ/kg-K, passing through English units where
    ''' needed. An IFlag not listed here, such as the selectors 9 and 10, changes nothing.
    ''' </summary>
    Private Sub SetInProp(ByVal IFlag As Integer, ByVal InValue As Double, ByVal InUnits As String, ByRef Pres As Double, ByRef Temp As Double, ByRef Enth As Double, ByRef Rho As Double, ByRef Entrop As Double, ByRef Qual As Double)

        If EXE_Mode Then On Error Resume Next

        Select Case IFlag
            Case 1  'Pressure
                Pres = ConvertPressure(InValue, InUnits, "MPa")
            Case 2  'Temperature
                Temp = ConvertTemperature(InValue, InUnits, "deg. K", False)
            Case 3  'Enthalpy
                Enth = InValue * Convert_To_Btu_p_lbm(InUnits) * Convert_From_Btu_p_lbm("kJ/kg")
            Case 4  'Density
                Rho = InValue * Convert_To_lbm_ft3(InUnits) * Convert_From_lbm_ft3("gram/cm3")
            Case 5  'Volume
                ' Specific volume is converted to ft3/lbm and inverted to lbm/ft3; for example, 2
                ' ft3/lbm becomes 0.5 before the g/cm3 factor is applied.
                Rho = InValue * Convert_To_ft3_lbm(InUnits)
                Rho = 1 / Rho * Convert_From_lbm_ft3("gram/cm3")
            Case 6  'Entropy
                Entrop = InValue * Convert_To_Btu_p_lbm_R(InUnits) * Convert_From_Btu_p_lbm_R("kJ/kg-K")
            Case 8  'Quality
                ' Quality is scaled by its unit factor, keeping it on the 0 to 1 scale that
                ' GetPropertyResults checks.
                Qual = InValue * Convert_To_Decimal(InUnits)
        End Select

    End Sub

End Module
