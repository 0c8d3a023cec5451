' Holds one fluid's settings and, in the part shown, corrects fluid properties for suspended
' solids and writes or reads solid and Bayer-liquor settings as comma-separated text.
' GetSolidEffect takes a property value computed for the pure fluid and blends in the attached
' CSolids object by SolidVolFraction or SolidMassFraction, returning the input unchanged when no
' solid is present. BuildSolidInfoString and ParseSolidInfoString share one field order, so the
' parser advances IPos through exactly what the builder wrote, with later fields read only for
' newer data versions. BuildBayerFluidString writes its own layout, with the liquor composition
' ahead of the solid fields. Option Strict Off lets the Integer override flags act as Booleans and
' lets parsed integers go straight into enum fields.
Option Strict Off
Option Explicit On

Partial Friend Class CFluid

    Friend DBSourceNum As Integer 'ADO fluid database number
    Friend Duplicate As Boolean
    Friend FluidReadOnly As Boolean
    ''' <summary>
    ''' GetSolidEffect compares this with FluidTypeEnum.fluidtypeBayer, so a Bayer fluid gets the
    ''' slurry viscosity multiplier even when the slurry mode is not Jalbelia.
    ''' </summary>
    Friend FluidType As Integer

    Friend IndependentVariableType As Integer

    Friend TemperatureUnits As String
    Friend DensityUnits As String
    Friend ViscosityUnits As String
    Friend VaporPressureUnits As String
    Friend SpecificHeatUnits As String
    Friend ThermalConductivityUnits As String
    Friend RigidityCoefUnits As String
    Friend YieldStressUnits As String
    Friend BulkModulusUnits As String
    Friend DensityTableUnits As String

    Friend MaxTemp As Single
    Friend MinTemp As Single
    Private mvarDensityConstant() As Single
    Private mvarViscosityConstant() As Single
    Private mvarVaporPressureConstant() As Single
    Private mvarSpecificHeatConstant() As Single
    Private mvarThermalConductivityConstant() As Single
    Private mvarRigidityCoefConstant() As Single
    Private mvarYieldStressConstant() As Single
    Private mvarBulkModulusConstant() As Single

    Private mvarDensityCurveFitType As Integer
    Private mvarViscosityCurveFitType As Integer
    Private mvarVaporPressureCurveFitType As Integer
    Private mvarSpecificHeatCurveFitType As Integer
    Private mvarThermalConductivityCurveFitType As Integer
    Private mvarEnthalpyCurveFitType As Integer
    Private mvarRigidityCoefCurveFitType As Integer
    Private mvarYieldStressCurveFitType As Integer
    Private mvarBulkModulusCurveFitType As Integer
    Private mvarDensityTableCurveFitType As Integer

    Private mvarNumDensityCurveFitConstants As Integer
    Private mvarNumViscosityCurveFitConstants As Integer
    Private mvarNumVaporPressureCurveFitConstants As Integer
    Private mvarNumSpecificHeatCurveFitConstants As Integer
    Private mvarNumThermalConductivityCurveFitConstants As Integer
    Private mvarNumPressure_DensityCurves As Integer
    Private mvarNumPressure_EnthalpyCurves As Integer
    Private mvarNumEnthalpyCurveFitConstants As Integer
    Private mvarNumDensityTableCurveFitConstants As Integer
    Private mvarNumRigidityCoefCurveFitConstants As Integer
    Private mvarNumYieldStressCurveFitConstants As Integer
    Private mvarNumBulkModulusCurveFitConstants As Integer
    Friend DensityEquation, ViscosityEquation, VaporPressureEquation, SpecificHeatEquation, ThermalConductivityEquation As String
    Friend FileName As String
    Friend RefTemp, RefEnthalpy As Single
    Friend RefEnthalpyUnits, EnthalpyUnits, Pressure_EnthalpyUnits, Pressure_DensityUnits As String
    Private mvarEnthalpyConstant(,) As Single
    Private mvarDensityTableConstant(,) As Single
    Friend MolecularWeight, Z, TC As Single
    Friend TcUnits As String
    Friend PC As Single
    Friend PcUnits As String
    Friend AcentricFactor As Single


    Friend StateModel_NOTUSED As Integer
    Friend EnthalpyModel_NOTUSED As Integer
    Friend CPFluid_IR As Long
    Friend FluidName As String
    Friend FluidNameAlias As String
    Friend CPMixtureNumber As Integer
    Friend MixtureFractionType As Integer 'mixture fractions basis: 1 mass, 2 mole
    Private mvarCPNumFluidsInMixture As Integer
    Private mvarCPMixture() As CCPMixture 'if fluid is mixture then this stores pointers to fluids used to create mixture

    'the variables here manage the raw data (v3)
    Private mvarNumRawDataSets As Integer
    Private mvarRawDataSet As CRawDataSet 'pointers to the raw data sets

    'Version numbers
    Friend FluidVersion As Integer
    Private StmCalcDataVersion As Integer
    Private CPDataVersion As Integer
    Private RPDataVersion As Integer

    'Bayer related items
    Friend BayerLiquorUnits As String
    ''' <summary>
    ''' Liquor composition values that BuildBayerFluidString writes after BayerLiquorUnits in the
    ''' order TA, TC, A, Cl, SO4, TOC; anything reading that string back must take them in the same
    ''' order.
    ''' </summary>
    Friend BayerTA As Single
    Friend BayerTC As Single
    Friend BayerA As Single
    Friend BayerCl As Single
    Friend BayerSO4 As Single
    Friend BayerTOC As Single

    'solid related items
    Friend NumSolidsAdded As Integer 'how many solids are in this flow stream
    ''' <summary>
    ''' Solid attached to the stream. GetSolidEffect returns the pure-fluid value while this is
    ''' Nothing, and ParseSolidInfoString replaces it with a new CSolids whenever the parsed solid
    ''' count is above zero.
    ''' </summary>
    Private mvarFluidSolid As CSolids
    Friend FluidSolidSource As solidsourceEnum

    Friend SolidConcentrationType As conctypeEnum

    Friend SolidConcentration As Single
    Friend SolidConcentrationUnits As String

    ''' <summary>
    ''' Integer used as a flag, where nonzero means on. When set, GetSolidEffect returns
    ''' NewViscosity converted to the requested units in place of any computed viscosity, and both
    ''' builders write NewViscosity and its units right after the flag.
    ''' </summary>
    Friend OverrideViscosity As Integer
    Friend NewViscosity As Single
    Friend NewViscosityUnits As String
    ''' <summary>
    ''' Each override flag below controls whether its value (and units, where present) is written
    ''' and read. On parse the values are also copied into the solid object, except the viscosity
    ''' override, which only GetSolidEffect uses.
    ''' </summary>
    Friend OverrideSolidDensity As Integer
    Friend NewSolidDensityValue As Single
    Friend NewSolidDensityUnits As String
    Friend OverrideD50 As Integer
    Friend NewD50Value As Single
    Friend NewD50Units As String
    Friend OverrideD85 As Integer
    Friend NewD85Value As Single
    Friend NewD85Units As String
    ''' <summary>
    ''' Read back only when the data version is 6 or higher. BuildBayerFluidString never writes it
    ''' and puts a fixed 0 in its place.
    ''' </summary>
    Friend OverrideSolidBulkModulus As Integer
    Friend NewSolidBulkModulusValue As Single
    Friend NewSolidBulkModulusUnits As String
    Friend OverrideVoVs As Integer
    Friend NewVoVsValue As Single
    Friend OverrideMExponent As Integer
    Friend NewMExponentValue As Single
    ''' <summary>
    ''' VsmValue, VsmUnits and Mu_s are always written once solids are present, but
    ''' ParseSolidInfoString reads them only for data version 4 and up.
    ''' </summary>
    Friend VsmValue As Single
    Friend VsmUnits As String
    Friend Mu_s As Single

    ''' <summary>
    ''' BedCb and its units are read back only for data version 5 and up.
    ''' </summary>
    Friend BedCb As Single
    Friend BedCbUnits As String

    Friend Cd50 As Single
    Friend Cd85 As Single

    'these variables are used by HSP
    Friend SolidMassFraction As Single
    ''' <summary>
    ''' Weights density, conductivity and bulk modulus in GetSolidEffect. The viscosity multiplier
    ''' is applied only while it lies strictly between 0 and 0.4.
    ''' </summary>
    Friend SolidVolFraction As Single
    Friend DensityPureFluid As Single
    Friend DensitySolids As Single
    Friend DensityMixture As Single
    Friend ViscosityPureFluid As Single
    Friend Vt50, Vt85, w50, w85 As Single


    Friend NSLScaleDataUsed As Integer
    Friend NSLScaleData As CRawDataSet
    Friend NSLScaleMaterial As String
    Friend NSLScaleSize As String
    Friend NSLScaleMaterialType As String
    Private mvarNSLScaleID As Single
    Private mvarNSLScaleIDUnits As String
    Private mvarNSLScaleIDFeet As Single

    ' Units is passed as a C string: Mono does not marshal a Declare's ByRef String (an ANSI BSTR) back.
    Private Declare Sub BayerDensity_F Lib "AHEAProps.dll" (ByRef TempC As Double, ByRef TAgpL As Double, ByRef TCgpL As Double, ByRef Al2O3gpL As Double, ByRef TOCgpL As Double, ByRef Na2SO4gpL As Double, ByRef NaClgpL As Double, ByRef Value As Double, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByRef Units As String)
    Private Declare Sub BayerViscosity_F Lib "AHEAProps.dll" (ByRef TempC As Double, ByRef TAgpL As Double, ByRef TCgpL As Double, ByRef Al2O3gpL As Double, ByRef TOCgpL As Double, ByRef Na2SO4gpL As Double, ByRef NaClgpL As Double, ByRef Value As Double, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByRef Units As String)
    Private Declare Sub BayerSpecHeat_F Lib "AHEAProps.dll" (ByRef TempC As Double, ByRef TAgpL As Double, ByRef TCgpL As Double, ByRef Al2O3gpL As Double, ByRef TOCgpL As Double, ByRef Na2SO4gpL As Double, ByRef NaClgpL As Double, ByRef Value As Double, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByRef Units As String)
    Private Declare Sub BayerSpecEnth_F Lib "AHEAProps.dll" (ByRef TempC As Double, ByRef TAgpL As Double, ByRef TCgpL As Double, ByRef Al2O3gpL As Double, ByRef TOCgpL As Double, ByRef Na2SO4gpL As Double, ByRef NaClgpL As Double, ByRef Value As Double, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByRef Units As String)
    Private Declare Sub BayerThermCond_F Lib "AHEAProps.dll" (ByRef TempC As Double, ByRef TAgpL As Double, ByRef TCgpL As Double, ByRef Al2O3gpL As Double, ByRef TOCgpL As Double, ByRef Na2SO4gpL As Double, ByRef NaClgpL As Double, ByRef Value As Double, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByRef Units As String)
    Private Declare Sub BayerPH2O_F Lib "AHEAProps.dll" (ByRef TempC As Double, ByRef TAgpL As Double, ByRef TCgpL As Double, ByRef Al2O3gpL As Double, ByRef TOCgpL As Double, ByRef Na2SO4gpL As Double, ByRef NaClgpL As Double, ByRef Value As Double, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByRef Units As String)

    ''' <summary>
    ''' Takes a property already evaluated for the pure fluid, in LocalPropertyUnits at the given
    ''' fluid temperature, and returns it corrected for the attached solid. The solid's own property
    ''' comes from its curve fit at the same temperature and is converted into LocalPropertyUnits
    ''' before mixing. Property types with no rule below come back unchanged.
    ''' </summary>
    Friend Function GetSolidEffect(ByRef LocalPropertyType As fluidPropertyTypeEnum, ByRef NoSolidPropertyValue As Double, ByRef LocalPropertyUnits As String, ByRef FluidTemperature As Double, ByRef FluidTemperatureUnits As String) As Double
        ' The handler is installed only in EXE_Mode; otherwise errors go to the caller. After the
        ' message box the function returns 0, because the return value is assigned only on the
        ' success paths.
        If EXE_Mode Then On Error GoTo GetSolidEffect_Error

        ' These locals are Single, so the solid value, the conversion factor and the conductivity
        ' inputs lose precision before the result is stored in the Double TempVal.
        Dim TempSolidDens, ConversionFactor, Value1, Value2 As Single
        Dim TempVal As Double

        ' Both conditions are checked together so that a stream with a solid count but no mass
        ' fraction still returns the pure-fluid value.
        If NumSolidsAdded = 0 Or SolidMassFraction <= 0 Then
            GetSolidEffect = NoSolidPropertyValue
            Exit Function
        End If

        If mvarFluidSolid Is Nothing Then
            GetSolidEffect = NoSolidPropertyValue
            Exit Function
        End If

        Dim SolidTemperature As Single
        ' If the solid's curve-fit temperature units are unknown to UnitsExist, the fluid
        ' temperature is used as it stands rather than converted.
        If mvarFluidSolid.CurveFitTemperatureUnits = FluidTemperatureUnits Or UnitsExist(mvarFluidSolid.CurveFitTemperatureUnits) = False Then
            SolidTemperature = FluidTemperature
        Else
            SolidTemperature = ConvertTemperature(FluidTemperature, FluidTemperatureUnits, mvarFluidSolid.CurveFitTemperatureUnits)
        End If

        Select Case LocalPropertyType

            Case fluidPropertyTypeEnum.fluidPropertyDensity
                ' The factor converts the solid density from its own units to lbm/ft3 and then
                ' from lbm/ft3 to the requested units, so no separate unit match is needed.
                ConversionFactor = Convert_To_lbm_ft3(mvarFluidSolid.DensityUnits) * Convert_From_lbm_ft3(LocalPropertyUnits)
                ' Volume-weighted mix. For example, fluid 62.4 and solid 165 lbm/ft3 at
                ' SolidVolFraction 0.1 give 62.4*0.9 + 165*0.1 = 72.66 lbm/ft3.
                TempVal = NoSolidPropertyValue * (1 - SolidVolFraction) + mvarFluidSolid.GetDensityValue(SolidTemperature) * ConversionFactor * SolidVolFraction

            Case fluidPropertyTypeEnum.fluidPropertyViscosity

                'note that in ahfm9.5b there was a hack that needed to go here since components may have been doing IT twice.
                'this has been fixed here.
                'This issue here was including the mvarSolidEffect in the table while doing the graph.
                'the result is that curve having a slightly increasing viscosity at low temperatures.  That is cmp
                'was applying the SolidVisosity Effect twice.
                'The hack required the low temp viscosity be overridden with the new as if it were higher actually.

                If OverrideViscosity Then
                    ' The override replaces the value entirely. Neither the pure-fluid viscosity
                    ' nor the solid fraction enters the result.
                    TempVal = NewViscosity * Convert_To_lbm_p_sec_ft(NewViscosityUnits) * Convert_From_lbm_p_sec_ft(LocalPropertyUnits)
                ElseIf (SlurryMode() = slurrymodeEnum.slurrymodeJalbelia) Or (FluidType = FluidTypeEnum.fluidtypeBayer) Then
                    ' The range check keeps the denominator 0.46 - SolidVolFraction at 0.06 or
                    ' more. At 0.4 the multiplier peaks at 0.5/0.06, about 8.33, and outside the
                    ' range no correction is made at all.
                    If SolidVolFraction > 0 And SolidVolFraction < 0.4 Then
                        ' For example, SolidVolFraction 0.1 gives (0.46 + 0.01)/(0.36), about
                        ' 1.306, so a 1.0 cP fluid becomes about 1.306 cP.
                        TempVal = NoSolidPropertyValue * (0.46 + 0.1 * SolidVolFraction) / (0.46 - SolidVolFraction)
                    Else
                        TempVal = NoSolidPropertyValue
                    End If
                Else
                    'do default action
                    TempVal = NoSolidPropertyValue
                End If


            Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                ' Both unit strings must be recognised; otherwise the pure-fluid value is returned
                ' rather than mixing values in unknown units.
                If UnitsExist(mvarFluidSolid.SpecificHeatUnits) And UnitsExist(LocalPropertyUnits) Then
                    ConversionFactor = Convert_To_Btu_p_lbm_R(mvarFluidSolid.SpecificHeatUnits) * Convert_From_Btu_p_lbm_R(LocalPropertyUnits)
                    ' Mass-weighted mix. For example, fluid 1.0 and solid 0.2 Btu/lbm-R at
                    ' SolidMassFraction 0.3 give 0.7 + 0.06 = 0.76 Btu/lbm-R.
                    TempVal = NoSolidPropertyValue * (1 - SolidMassFraction) + mvarFluidSolid.GetSpecificHeatValue(SolidTemperature) * ConversionFactor * SolidMassFraction
                Else
                    TempVal = NoSolidPropertyValue
                End If
            Case fluidPropertyTypeEnum.fluidPropertyConductivity
                If UnitsExist(mvarFluidSolid.ThermalConductivityUnits) And UnitsExist(LocalPropertyUnits) Then
                    Value1 = NoSolidPropertyValue
                    Value2 = mvarFluidSolid.GetThermalConductivityValue(SolidTemperature)
                    Value2 = Value2 * Convert_To_Btu_p_hr_ft_R(mvarFluidSolid.ThermalConductivityUnits) * Convert_From_Btu_p_hr_ft_R(LocalPropertyUnits)
                    ' Maxwell's effective-conductivity form, with Value1 for the fluid and Value2
                    ' for the solid. For example, fluid 1, solid 3 and SolidVolFraction 0.2 give
                    ' 1*(2+3+0.8)/(5-0.4) = 5.8/4.6, about 1.261.
                    TempVal = Value1 * (2 * Value1 + Value2 - 2 * SolidVolFraction * (Value1 - Value2)) / (2 * Value1 + Value2 + SolidVolFraction * (Value1 - Value2))
                Else
                    TempVal = NoSolidPropertyValue
                End If

            Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                TempVal = NoSolidPropertyValue
                ' Only the solid's bulk-modulus units are checked here. Despite its name,
                ' TempSolidDens holds the solid bulk modulus, and a value of zero or less keeps
                ' the pure-fluid result.
                If UnitsExist(mvarFluidSolid.BulkModulusUnits) Then
                    TempSolidDens = mvarFluidSolid.GetBulkModulusValue(SolidTemperature)
                    If TempSolidDens > 0 Then
                        ' Volume-weighted sum of reciprocals, inverted on the next line. For
                        ' example, fluid 300,000 and solid 5,000,000 at SolidVolFraction 0.1 give
                        ' 0.9/300,000 + 0.1/5,000,000 = 3.02e-6, so about 331,100 in the same
                        ' units. A zero NoSolidPropertyValue here raises an error.
                        TempVal = (1 - SolidVolFraction) / NoSolidPropertyValue + SolidVolFraction / ConvertPressure(TempSolidDens, mvarFluidSolid.BulkModulusUnits, LocalPropertyUnits, -1)
                        TempVal = 1 / TempVal
                    End If
                End If
            ' Any other property type, such as vapor pressure, is returned without a solid
            ' correction.
            Case Else
                TempVal = NoSolidPropertyValue
        End Select

        GetSolidEffect = TempVal

        Exit Function

GetSolidEffect_Error:
        ' Reached only in EXE_Mode. The message is shown and the function then returns 0.
        MsgBox("Error occurred in the CFluid GetSolidEffect function.  The error message is:" & vbCrLf & Err.Description)

    End Function
    ''' <summary>
    ''' Writes the solid settings in the order ParseSolidInfoString reads them: count, source, the
    ''' CSolids string, concentration, then each override flag followed by its value only when set,
    ''' then Vsm, Mu_s, BedCb and the bulk-modulus override. The output always has the full layout
    ''' that version 6 data expects.
    ''' </summary>
    Private Function BuildSolidInfoString() As String
        If EXE_Mode Then On Error GoTo BuildSolidInfoString_Error

        Dim FluidString As String

        FluidString = ""

        ' Every field, including the first, is preceded by a comma, so the result can be appended
        ' directly after the caller's previous field. With no solids the result is just "," and
        ' the count 0.
        FluidString = FluidString & "," & CDecimalWrite(ToSTR(NumSolidsAdded))
        If NumSolidsAdded > 0 Then 'solid information is only added if a solid is present
            FluidString = FluidString & "," & CDecimalWrite(ToSTR(FluidSolidSource))
            'add the solid information
            FluidString = FluidString & "," & mvarFluidSolid.BuildSolidsString

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(SolidConcentrationType))

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(SolidConcentration))
            FluidString = FluidString & "," & SolidConcentrationUnits.Trim

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(OverrideViscosity))
            ' A value follows its flag only when the flag is nonzero. The parser reads the flag
            ' first and uses it to decide whether to read the value, so the two must stay in step.
            If OverrideViscosity Then
                FluidString = FluidString & "," & CDecimalWrite(ToSTR(NewViscosity))
                FluidString = FluidString & "," & NewViscosityUnits.Trim
            End If

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(OverrideSolidDensity))
            If OverrideSolidDensity Then
                FluidString = FluidString & "," & CDecimalWrite(ToSTR(NewSolidDensityValue))
                FluidString = FluidString & "," & NewSolidDensityUnits.Trim
            End If

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(OverrideD50))
            If OverrideD50 Then
                FluidString = FluidString & "," & CDecimalWrite(ToSTR(NewD50Value))
                FluidString = FluidString & "," & NewD50Units.Trim
            End If

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(OverrideD85))
            If OverrideD85 Then
                FluidString = FluidString & "," & CDecimalWrite(ToSTR(NewD85Value))
                FluidString = FluidString & "," & NewD85Units.Trim
            End If

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(OverrideVoVs))
            If OverrideVoVs Then
                FluidString = FluidString & "," & CDecimalWrite(ToSTR(NewVoVsValue))
            End If

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(OverrideMExponent))
            If OverrideMExponent Then
                FluidString = FluidString & "," & CDecimalWrite(ToSTR(NewMExponentValue))
            End If

            ' Vsm, Mu_s and BedCb are written unconditionally once solids are present. This
            ' matches the parser only for data versions that read them.
            FluidString = FluidString & "," & CDecimalWrite(ToSTR(VsmValue))
            FluidString = FluidString & "," & VsmUnits

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(Mu_s))

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(BedCb))
            FluidString = FluidString & "," & BedCbUnits

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(OverrideSolidBulkModulus))
            If OverrideSolidBulkModulus Then
                FluidString = FluidString & "," & CDecimalWrite(ToSTR(NewSolidBulkModulusValue))
                FluidString = FluidString & "," & NewSolidBulkModulusUnits.Trim
            End If
        End If

        'return the resulting string
        BuildSolidInfoString = FluidString
        Exit Function
BuildSolidInfoString_Error:
        ' Reached only in EXE_Mode, and the function then returns Nothing instead of a string.
        MsgBox("Error in BuildSolidInfoString:" & vbCrLf & Err.Description)
    End Function

    ''' <summary>
    ''' Reads back what BuildSolidInfoString wrote, advancing IPos through DataString. Fields added
    ''' later are read only when DataVersion is high enough: Vsm and Mu_s from 4, BedCb from 5, and
    ''' the bulk-modulus override from 6. Values arriving in ErrFound are not checked.
    ''' </summary>
    Private Sub ParseSolidInfoString(ByRef DataVersion As Integer, ByRef DataString As String, ByRef IPos As Integer)
        ' The count is cleared before reading. With a zero count no other field is read, and the
        ' existing solid object and override values are left as they were.
        NumSolidsAdded = 0
        Dim ErrFound As Integer
        Dim SepType As Integer
        GetIntegerData(DataString, IPos, SepType, NumSolidsAdded, ErrFound)
        Dim TempVar As Integer
        If NumSolidsAdded > 0 Then
            GetIntegerData(DataString, IPos, SepType, TempVar, ErrFound)
            FluidSolidSource = TempVar

            ' A fresh CSolids object is built for each parse, so solid data from an earlier parse
            ' does not carry over into this one.
            mvarFluidSolid = Nothing
            mvarFluidSolid = New CSolids
            mvarFluidSolid.ParseSolidsString(DataString, IPos)

            GetIntegerData(DataString, IPos, SepType, TempVar, ErrFound)
            SolidConcentrationType = TempVar

            GetSingleData(DataString, IPos, SepType, SolidConcentration, ErrFound)
            GetStringData(DataString, IPos, SepType, SolidConcentrationUnits, ErrFound, True)

            GetIntegerData(DataString, IPos, SepType, TempVar, ErrFound)
            OverrideViscosity = TempVar
            ' When a flag reads as zero, only the flag changes. The matching value and units
            ' fields keep whatever they held before.
            If OverrideViscosity Then
                GetSingleData(DataString, IPos, SepType, NewViscosity, ErrFound)
                GetStringData(DataString, IPos, SepType, NewViscosityUnits, ErrFound, True)
            End If

            GetIntegerData(DataString, IPos, SepType, TempVar, ErrFound)
            OverrideSolidDensity = TempVar
            If OverrideSolidDensity Then
                GetSingleData(DataString, IPos, SepType, NewSolidDensityValue, ErrFound)
                GetStringData(DataString, IPos, SepType, NewSolidDensityUnits, ErrFound, True)
                ' Overrides are pushed into the solid object after it has been built from its own
                ' string, so the solid carries the same overrides the fluid will later write out.
                mvarFluidSolid.OverrideDensityFlag = True
                mvarFluidSolid.OverrideDensityValue = NewSolidDensityValue
                mvarFluidSolid.OverrideDensityUnits = NewSolidDensityUnits
            End If

            GetIntegerData(DataString, IPos, SepType, TempVar, ErrFound)
            OverrideD50 = TempVar
            If OverrideD50 Then
                GetSingleData(DataString, IPos, SepType, NewD50Value, ErrFound)
                GetStringData(DataString, IPos, SepType, NewD50Units, ErrFound, True)
                mvarFluidSolid.OverrideD50Units = NewD50Units
                mvarFluidSolid.OverrideD50 = True
                mvarFluidSolid.d50 = NewD50Value
            End If

            GetIntegerData(DataString, IPos, SepType, TempVar, ErrFound)
            OverrideD85 = TempVar
            If OverrideD85 Then
                GetSingleData(DataString, IPos, SepType, NewD85Value, ErrFound)
                GetStringData(DataString, IPos, SepType, NewD85Units, ErrFound, True)
                mvarFluidSolid.OverrideD85Units = NewD85Units
                mvarFluidSolid.OverrideD85 = True
                mvarFluidSolid.d85 = NewD85Value
            End If

            GetIntegerData(DataString, IPos, SepType, TempVar, ErrFound)
            OverrideVoVs = TempVar
            If OverrideVoVs Then
                GetSingleData(DataString, IPos, SepType, NewVoVsValue, ErrFound)
                mvarFluidSolid.OverrideVoVs = True
                mvarFluidSolid.VoVs = NewVoVsValue
            End If

            GetIntegerData(DataString, IPos, SepType, TempVar, ErrFound)
            OverrideMExponent = TempVar
            If OverrideMExponent Then
                GetSingleData(DataString, IPos, SepType, NewMExponentValue, ErrFound)
                mvarFluidSolid.OverrideMExponent = True
                mvarFluidSolid.MExponent = NewMExponentValue
            End If
            ' Older data simply stops here. VsmValue, VsmUnits and Mu_s keep their previous values
            ' for versions below 4.
            If (DataVersion >= 4) Then
                GetSingleData(DataString, IPos, SepType, VsmValue, ErrFound)
                GetStringData(DataString, IPos, SepType, VsmUnits, ErrFound, True)
                GetSingleData(DataString, IPos, SepType, Mu_s, ErrFound)
            End If
            If (DataVersion >= 5) Then
                GetSingleData(DataString, IPos, SepType, BedCb, ErrFound)
                GetStringData(DataString, IPos, SepType, BedCbUnits, ErrFound, True)
            End If
            ' Below version 6 the OverrideSolidBulkModulus flag is not reset, so an earlier value
            ' remains.
            If (DataVersion >= 6) Then
                GetIntegerData(DataString, IPos, SepType, TempVar, ErrFound)
                OverrideSolidBulkModulus = TempVar
                If OverrideSolidBulkModulus Then
                    GetSingleData(DataString, IPos, SepType, NewSolidBulkModulusValue, ErrFound)
                    GetStringData(DataString, IPos, SepType, NewSolidBulkModulusUnits, ErrFound, True)
                    mvarFluidSolid.OverrideBulkModulusFlag = True
                    mvarFluidSolid.OverrideBulkModulusValue = NewSolidBulkModulusValue
                    mvarFluidSolid.OverrideBulkModulusUnits = NewSolidBulkModulusUnits
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Writes a Bayer fluid as one line: name, type, alias, version, liquor units and six
    ''' composition values, then the solid block when NumSolidsAdded is above zero. The solid
    ''' block's order differs from BuildSolidInfoString: the source comes after VoVs, there is no
    ''' solid-density override, and D50 and D85 have no units. A reader must therefore follow this
    ''' layout rather than ParseSolidInfoString.
    ''' </summary>
    Private Function BuildBayerFluidString() As String
        If EXE_Mode Then On Error GoTo BuildBayerFluidString_Error

        Dim FluidString As String
        Dim SepType As String
        SepType = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        ' The first field carries no leading separator, unlike BuildSolidInfoString.
        FluidString = RemoveFluidComma(FluidName, "", True) & SepType & CDecimalWrite(ToSTR(FluidType))
        FluidString = FluidString & SepType & RemoveFluidComma(FluidNameAlias, "", True)
        FluidString = FluidString & SepType & CDecimalWrite(ToSTR(FluidVersion))
        FluidString = FluidString & SepType & BayerLiquorUnits.Trim
        FluidString = FluidString & SepType & CDecimalWrite(ToSTR(BayerTA))
        FluidString = FluidString & SepType & CDecimalWrite(ToSTR(BayerTC))
        FluidString = FluidString & SepType & CDecimalWrite(ToSTR(BayerA))
        FluidString = FluidString & SepType & CDecimalWrite(ToSTR(BayerCl))
        FluidString = FluidString & SepType & CDecimalWrite(ToSTR(BayerSO4))
        FluidString = FluidString & SepType & CDecimalWrite(ToSTR(BayerTOC))

        ' With no solids the string ends at this count.
        FluidString = FluidString & SepType & CDecimalWrite(ToSTR(NumSolidsAdded))
        If NumSolidsAdded > 0 Then 'solid information is only added if a solid is present
            'add the solid information
            FluidString = FluidString & SepType & mvarFluidSolid.BuildSolidsString

            FluidString = FluidString & SepType & CDecimalWrite(ToSTR(SolidConcentrationType))

            FluidString = FluidString & SepType & CDecimalWrite(ToSTR(SolidConcentration))
            FluidString = FluidString & SepType & SolidConcentrationUnits.Trim

            FluidString = FluidString & SepType & CDecimalWrite(ToSTR(OverrideViscosity))
            If OverrideViscosity Then
                FluidString = FluidString & SepType & CDecimalWrite(ToSTR(NewViscosity))
                FluidString = FluidString & SepType & NewViscosityUnits.Trim
            End If

            ' Only the D50 and D85 values are written, not their units.
            FluidString = FluidString & SepType & CDecimalWrite(ToSTR(OverrideD50))
            If OverrideD50 Then
                FluidString = FluidString & SepType & CDecimalWrite(ToSTR(NewD50Value))
            End If

            FluidString = FluidString & SepType & CDecimalWrite(ToSTR(OverrideD85))
            If OverrideD85 Then
                FluidString = FluidString & SepType & CDecimalWrite(ToSTR(NewD85Value))
            End If

            FluidString = FluidString & SepType & CDecimalWrite(ToSTR(OverrideVoVs))
            If OverrideVoVs Then
                FluidString = FluidString & SepType & CDecimalWrite(ToSTR(NewVoVsValue))
            End If
            ' From the source field on, a literal comma is written rather than SepType.
            FluidString = FluidString & "," & CDecimalWrite(ToSTR(FluidSolidSource))

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(OverrideMExponent))
            If OverrideMExponent Then
                FluidString = FluidString & "," & CDecimalWrite(ToSTR(NewMExponentValue))
            End If

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(VsmValue))
            FluidString = FluidString & "," & VsmUnits

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(Mu_s))

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(BedCb))
            FluidString = FluidString & "," & BedCbUnits

            FluidString = FluidString & "," & CDecimalWrite(ToSTR(0)) 'leave this for now so that the data files import.
        End If


        'return the resulting string
        BuildBayerFluidString = FluidString
        Exit Function
BuildBayerFluidString_Error:
        ' Reached only in EXE_Mode, and the function then returns Nothing.
        MsgBox("Error in BuildBayerFluidString:" & vbCrLf & Err.Description)
    End Function


End Class
