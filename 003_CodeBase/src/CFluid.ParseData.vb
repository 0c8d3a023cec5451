' Loads a fluid definition from a delimited data string or from a database file, resets every
' property to defaults when an instance is built, and evaluates temperature-dependent fluid
' properties. ParseData reads the leading type field once, rewinds its cursor to the start of the
' string, and hands the string to a type-specific parser. Fields are consumed in order through the
' shared Pos cursor, which READMOD calls advance, so the optional NSL scale block is read from
' wherever that parser stopped. Each property getter picks a formula from FluidType and that
' property's curve fit type, then may apply GetSolidEffect. When GlobalMod.EXE_Mode is set, each
' routine continues past runtime errors instead of raising them.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Math

Partial Friend Class CFluid

    '********************************************************************************
    'File clsFluid.cls
    'Contains the CFluid class module
    'Contains fluid properties and enumerated types

    'CAUTION!!! NOT STACK SAFE OR THREAD SAFE

    '********************************************************************************


    'Arrays of constants used in fluid property equations

    'Special properties associated with fluids from RefProp, CoolProp
    'Molecular weight of the fluid
    'Compressibility factor for ideal gasses
    'Critical temperature
    'Critical pressure
    'Acentric factor
    'State model for this fluid

    Friend RefPropComposition(20) As Double

    ''' <summary>
    ''' Reads fields in a fixed order from DataString, with Pos as the 1-based read cursor passed by
    ''' reference through every READMOD call. ExcludeSolidData keeps the solid settings already held
    ''' by this object, and ExcludeNSLData skips the trailing scale block entirely.
    ''' </summary>
    Friend Sub ParseData(ByRef DataString As String, Optional ByRef ExcludeSolidData As Boolean = False, Optional ByVal ExcludeNSLData As Boolean = False)
        If GlobalMod.EXE_Mode Then On Error Resume Next

        ' Mixture state is cleared before any field is read.
        ClearAllMixtures()

        Dim ErrFlag As Integer
        Dim Pos As Integer = 1
        Dim NumSolids As Integer
        Dim SepType As Integer = 0
        Dim SolidPos As Integer
        Dim TempStr As String

        ' This first read only skips past the name to reach the integer type, and TempStr is
        ' discarded. Pos is then reset to 1, so each branch below reads the string again from the
        ' beginning, name included.
        READMOD.GetStringData(DataString, Pos, SepType, TempStr, ErrFlag, True)
        READMOD.GetIntegerData(DataString, Pos, SepType, FluidType, ErrFlag)
        Pos = 1

        Select Case FluidType
            ' Types 0, 4 and -1 read only name, type and alias here, and type 4 then adds a solid
            ' block.
            Case 0
                READMOD.GetStringData(DataString, Pos, SepType, FluidName, ErrFlag, True)
                READMOD.GetIntegerData(DataString, Pos, SepType, FluidType, ErrFlag)
                READMOD.GetStringData(DataString, Pos, SepType, FluidNameAlias, ErrFlag, True)
            Case 1
                ParseStandardFluidString(DataString, Pos, ExcludeSolidData)
            Case 2, 3
                ParseCPFluidString(DataString, Pos, ExcludeSolidData)
            Case 4
                READMOD.GetStringData(DataString, Pos, SepType, FluidName, ErrFlag, True)
                READMOD.GetIntegerData(DataString, Pos, SepType, FluidType, ErrFlag)
                READMOD.GetStringData(DataString, Pos, SepType, FluidNameAlias, ErrFlag, True)
                NumSolids = 0
                READMOD.GetIntegerData(DataString, Pos, SepType, NumSolids, ErrFlag)
                ' A count of zero or less means no solid block follows, so nothing more is read
                ' for type 4.
                If NumSolids >= 1 Then
                    ' The current solid settings are saved as a string first. The incoming block
                    ' is then parsed only to move Pos past it, and the saved string is parsed from
                    ' position 2 to restore the earlier values.
                    If ExcludeSolidData Then
                        TempStr = BuildSolidInfoString()
                        ParseSolidInfoString(NumSolids, DataString, Pos)
                        SolidPos = 2
                        ParseSolidInfoString(NumSolids, TempStr, SolidPos)
                    Else
                        ParseSolidInfoString(NumSolids, DataString, Pos)
                    End If
                End If
            Case 5
                ' Bayer units are set before the Bayer fields are parsed.
                SetBayerUnits()
                ParseBayerFluidString(DataString, Pos)
            Case 6, 7
                ParseRPFluidString(DataString, Pos, ExcludeSolidData)
            Case -1
                Pos = 1
                READMOD.GetStringData(DataString, Pos, SepType, FluidName, ErrFlag, True)
                READMOD.GetIntegerData(DataString, Pos, SepType, FluidType, ErrFlag)
                READMOD.GetStringData(DataString, Pos, SepType, FluidNameAlias, ErrFlag, True)
        End Select

        ' Reset to 0 first, so the flag stays off when ExcludeNSLData skips the block or when a
        ' zero is read.
        NSLScaleDataUsed = 0
        If Not ExcludeNSLData Then
            READMOD.GetIntegerData(DataString, Pos, SepType, NSLScaleDataUsed, ErrFlag)
            ' A nonzero flag means the string carries material, size, material type, a
            ' single-precision ID with its units, and then an XY data set, in that order.
            If NSLScaleDataUsed <> 0 Then
                READMOD.GetStringData(DataString, Pos, SepType, NSLScaleMaterial, ErrFlag, True)
                READMOD.GetStringData(DataString, Pos, SepType, NSLScaleSize, ErrFlag, True)
                READMOD.GetStringData(DataString, Pos, SepType, NSLScaleMaterialType, ErrFlag, True)
                READMOD.GetSingleData(DataString, Pos, SepType, mvarNSLScaleID, ErrFlag)
                READMOD.GetStringData(DataString, Pos, SepType, mvarNSLScaleIDUnits, ErrFlag, True)
                NSLScaleData.ClearAllXYData()
                NSLScaleData.ParseDataSetData(DataString, Pos, True)
                ' Called last, after both the ID with its units and the data set have been loaded.
                NSLScaleIDChange()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up this fluid by FluidName in the database file of DBSourceNum and parses the first
    ''' matching line. ErrFlag is 0 on success, 1 when no line matches, and otherwise whatever
    ''' READMOD reported when the heading or the item count could not be read.
    ''' </summary>
    Friend Sub SetUpCustomData(ByRef ErrFlag As Integer)
        If GlobalMod.EXE_Mode Then On Error Resume Next

        ErrFlag = 0

        Dim DBFileName As String
        Dim FileNum, I, Pos, NumItems As Integer
        Dim SepType As Integer = 0

        ' The file name comes from DatabaseObj(DBSourceNum), while the section header comes from
        ' DatabaseObj(1).
        DBFileName = COMPDATA.DatabaseObj(DBSourceNum).FileName
        FileNum = FreeFile()
        FileOpen(FileNum, DBFileName, OpenMode.Input, , OpenShare.Shared)

        Dim TempName As String
        Dim TempType As Integer
        Dim LineStr As String

        ' On failure the file is closed and ErrFlag keeps the value set by READMOD.
        READMOD.FindHeading(FileNum, COMPDATA.DatabaseObj(1).GetDBSectionHeader(1, False), ErrFlag, False, False)
        If ErrFlag <> 0 Then
            FileClose(FileNum)
            Exit Sub
        End If

        READMOD.ReadNumberOfItems(FileNum, "Number", NumItems, ErrFlag, False)
        If ErrFlag <> 0 Then
            FileClose(FileNum)
            Exit Sub
        End If

        ' Reads at most NumItems lines after the count. The first field of each line is the fluid
        ' name, and only an exact match is parsed.
        For I = 1 To NumItems
            Pos = 1
            LineStr = LineInput(FileNum)
            READMOD.GetStringData(LineStr, Pos, SepType, TempName, ErrFlag, True)
            If TempName = FluidName Then
                READMOD.GetIntegerData(LineStr, Pos, SepType, TempType, ErrFlag)
                ' Type 5 lines go to the Bayer parser and every other type goes to the standard
                ' parser. Both continue from Pos, which is now past the name and the type.
                If TempType = 5 Then
                    ParseBayerFluidString(LineStr, Pos)
                Else
                    Me.ParseStandardFluidString(LineStr, Pos, False)
                End If
                FileClose(FileNum)
                Exit Sub
            End If
        Next I

        ' Reached only when no line matched, so ErrFlag becomes 1.
        FileClose(FileNum)
        ErrFlag = 1
    End Sub

    ''' <summary>
    ''' Sets every property to a default. Units and equations are set to "None", and each curve fit
    ''' type is set to -3, which the getters treat as a polynomial in temperature.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        If GlobalMod.EXE_Mode Then On Error Resume Next

        FluidType = 1
        FluidName = "None"
        FluidNameAlias = FluidName
        TemperatureUnits = "None"
        MaxTemp = 0
        MinTemp = 0
        IndependentVariableType = 0
        ViscosityUnits = "None"
        ViscosityEquation = "None"
        SpecificHeatUnits = "None"
        SpecificHeatEquation = "None"
        ThermalConductivityUnits = "None"
        ThermalConductivityEquation = "None"
        DensityUnits = "None"
        DensityEquation = "None"
        VaporPressureUnits = "None"
        VaporPressureEquation = "None"
        EnthalpyUnits = "None"
        Pressure_EnthalpyUnits = "None"
        DensityTableUnits = "None"
        Pressure_DensityUnits = "None"
        RigidityCoefUnits = "None"
        YieldStressUnits = "None"
        BulkModulusUnits = "None"

        DensityCurveFitType = -3
        ViscosityCurveFitType = -3
        VaporPressureCurveFitType = -3
        SpecificHeatCurveFitType = -3
        ThermalConductivityCurveFitType = -3
        EnthalpyCurveFitType = -3
        RigidityCoefCurveFitType = -3
        YieldStressCurveFitType = -3
        BulkModulusCurveFitType = -3
        DensityTableCurveFitType = -3

        ' Each array is sized with its constant count as the upper bound, which gives indices 0 to
        ' N. The loops below zero indices 0 to N-1.
        ReDim mvarDensityConstant(mvarNumDensityCurveFitConstants)
        ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
        ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
        ReDim mvarSpecificHeatConstant(NumSpecificHeatCurveFitConstants)
        ReDim mvarThermalConductivityConstant(NumThermalConductivityCurveFitConstants)
        ReDim mvarEnthalpyConstant(NumPressure_EnthalpyCurves, NumEnthalpyCurveFitConstants)
        ReDim mvarRigidityCoefConstant(NumRigidityCoefCurveFitConstants)
        ReDim mvarYieldStressConstant(NumYieldStressCurveFitConstants)
        ReDim mvarBulkModulusConstant(NumBulkModulusCurveFitConstants)
        ReDim mvarDensityTableConstant(NumPressure_DensityCurves, NumDensityTableCurveFitConstants)

        MolecularWeight = 0
        Z = 0
        TcUnits = "None"
        PcUnits = "None"
        AcentricFactor = 0
        StateModel_NOTUSED = 0
        EnthalpyModel_NOTUSED = 0

        Dim I, J As Integer

        For J = 0 To mvarNumDensityCurveFitConstants - 1
            mvarDensityConstant(J) = 0
        Next J
        For J = 0 To mvarNumViscosityCurveFitConstants - 1
            mvarViscosityConstant(J) = 0
        Next J
        For J = 0 To mvarNumVaporPressureCurveFitConstants - 1
            mvarVaporPressureConstant(J) = 0
        Next J
        For J = 0 To mvarNumSpecificHeatCurveFitConstants - 1
            mvarSpecificHeatConstant(J) = 0
        Next J
        For J = 0 To mvarNumThermalConductivityCurveFitConstants - 1
            mvarThermalConductivityConstant(J) = 0
        Next J
        For I = 0 To mvarNumPressure_EnthalpyCurves - 1
            For J = 0 To mvarNumEnthalpyCurveFitConstants - 1
                mvarEnthalpyConstant(I, J) = 0
            Next J
        Next I
        For I = 0 To mvarNumPressure_DensityCurves - 1
            For J = 0 To mvarNumDensityTableCurveFitConstants - 1
                mvarDensityTableConstant(I, J) = 0
            Next J
        Next I
        For J = 0 To mvarNumRigidityCoefCurveFitConstants - 1
            mvarRigidityCoefConstant(J) = 0
        Next J
        For J = 0 To mvarNumYieldStressCurveFitConstants - 1
            mvarYieldStressConstant(J) = 0
        Next J
        For J = 0 To mvarNumBulkModulusCurveFitConstants - 1
            mvarBulkModulusConstant(J) = 0
        Next J

        ' Uses -99999 rather than 0 as the initial reference temperature.
        RefTemp = -99999
        RefEnthalpy = 0
        RefEnthalpyUnits = "None"
        FileName = "None"

        mvarCPNumFluidsInMixture = 0
        CPFluid_IR = 0
        CPMixtureNumber = 1

        mvarNumRawDataSets = 0

        NSLScaleDataUsed = 0
        ' Creates the scale data set with two Y groups before ParseData can fill it.
        NSLScaleData = New CRawDataSet
        NSLScaleData.ResetNumYGroups(2)
        NSLScaleIDUnits = "None"

        ' All four version fields start at 6.
        FluidVersion = 6
        StmCalcDataVersion = 6
        CPDataVersion = 6
        RPDataVersion = 6

        BayerLiquorUnits = "gram/liter"
        BayerTA = 0
        BayerTC = 0
        BayerA = 0
        BayerCl = 0
        BayerSO4 = 0
        BayerTOC = 0

        NumSolidsAdded = 0
        FluidSolidSource = GlobalMod.solidsourceEnum.solidsourceNone
        ' A fresh solids object is created. Both solid fractions are set to 0 below, so density,
        ' specific heat and conductivity skip the solid effect until those fractions are set.
        mvarFluidSolid = New CSolids
        SolidConcentrationType = conctypeEnum.conctypeGramsPerLiter
        SolidConcentration = 0
        SolidConcentrationUnits = "None"
        OverrideViscosity = 0
        NewViscosityUnits = "None"
        OverrideSolidDensity = 0
        NewSolidDensityUnits = "None"
        OverrideD50 = 0
        NewD50Units = "None"
        OverrideD85 = 0
        NewD85Units = "None"
        OverrideSolidBulkModulus = 0
        NewSolidBulkModulusUnits = "None"
        OverrideVoVs = 0
        OverrideMExponent = 0
        ' These two values start at -1 rather than 0.
        NewMExponentValue = -1
        VsmValue = -1
        VsmUnits = "None"
        Mu_s = 0
        BedCb = 0
        BedCbUnits = "None"
        SolidMassFraction = 0
        SolidVolFraction = 0
    End Sub

    ''' <summary>
    ''' Every new instance runs the full default setup.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Bayer fluids use CalcBayerDensity. Otherwise curve fit type -3 sums c(i)*T^i with T in the
    ''' fluid's TemperatureUnits, and type 2 interpolates column 0 of the raw data set. Any other
    ''' type leaves the result at 0. For example, constants 1000 and -0.5 at T = 20 give 1000 - 10 =
    ''' 990.
    ''' </summary>
    Friend Function GetDensityValue(ByRef Temperature As Single, Optional ByRef IncludeSolids As Boolean = True) As Single
        If GlobalMod.EXE_Mode Then On Error Resume Next

        Dim I As Integer

        If FluidType = FluidTypeEnum.fluidtypeBayer Then
            GetDensityValue = CalcBayerDensity(Temperature)
        Else
            Select Case DensityCurveFitType
                Case -3
                    GetDensityValue = 0
                    For I = 0 To mvarNumDensityCurveFitConstants - 1
                        ' Here 0^0 evaluates to 1, so at T = 0 the sum is just c(0).
                        GetDensityValue = GetDensityValue + mvarDensityConstant(I) * Temperature ^ I
                    Next I
                Case 2
                    GetDensityValue = mvarRawDataSet.GetInterpolatedValue(Temperature, Me.InterpolatedColumn(0), True, False, 0)
            End Select
        End If

        ' The solid effect is applied only when solids are requested and the mass fraction is
        ' positive.
        If IncludeSolids And SolidMassFraction > 0 Then
            GetDensityValue = Me.GetSolidEffect(GlobalMod.fluidPropertyTypeEnum.fluidPropertyDensity, GetDensityValue, DensityUnits, Temperature, TemperatureUnits)
        End If
    End Function

    ''' <summary>
    ''' Uses the Bayer formula, the polynomial (-3), interpolation of column 1 (2), or the form -6,
    ''' where log10 of viscosity is c0 + c1/T + c2*T + c3*T^2 with T in kelvin. For example, c0 =
    ''' -2, c1 = 500 and T = 250 K give -2 + 2 = 0, so the result is 1.
    ''' </summary>
    Friend Function GetViscosityValue(ByRef Temperature As Single, Optional ByRef IncludeSolids As Boolean = True) As Single
        If GlobalMod.EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim TempK As Single

        If FluidType = FluidTypeEnum.fluidtypeBayer Then
            GetViscosityValue = CalcBayerViscosity(Temperature)
        Else
            Select Case ViscosityCurveFitType
                Case -3
                    GetViscosityValue = 0
                    For I = 0 To mvarNumViscosityCurveFitConstants - 1
                        GetViscosityValue = GetViscosityValue + mvarViscosityConstant(I) * Temperature ^ I
                    Next I
                Case 2
                    GetViscosityValue = mvarRawDataSet.GetInterpolatedValue(Temperature, Me.InterpolatedColumn(1), True, False, 0)
                Case -6
                    ' The units string must match "deg. K" exactly, or the temperature is
                    ' converted.
                    If TemperatureUnits <> "deg. K" Then
                        TempK = UNITS.ConvertTemperature(Temperature, TemperatureUnits, "deg. K")
                    Else
                        TempK = Temperature
                    End If
                    ' A temperature at or below 0 K returns 0, which also keeps c1/T from dividing
                    ' by zero.
                    If TempK > 0 Then
                        GetViscosityValue = mvarViscosityConstant(0) + mvarViscosityConstant(1) / TempK + mvarViscosityConstant(2) * TempK + mvarViscosityConstant(3) * TempK ^ 2
                        GetViscosityValue = 10 ^ GetViscosityValue
                    Else
                        GetViscosityValue = 0
                    End If
            End Select
        End If

        ' Unlike the density getter, this calls GetSolidEffect whenever IncludeSolids is True,
        ' whatever the solid fractions are.
        If IncludeSolids Then
            GetViscosityValue = Me.GetSolidEffect(GlobalMod.fluidPropertyTypeEnum.fluidPropertyViscosity, GetViscosityValue, ViscosityUnits, Temperature, TemperatureUnits)
        End If
    End Function

    ''' <summary>
    ''' Bayer fluids return at once. Otherwise the value is built in a Double and narrowed to Single
    ''' on return, and no solid effect is applied. Type 2 interpolates column 4.
    ''' </summary>
    Friend Function GetVaporPressureValue(ByRef Temperature As Single) As Single
        If GlobalMod.EXE_Mode Then On Error Resume Next

        If FluidType = FluidTypeEnum.fluidtypeBayer Then
            GetVaporPressureValue = CalcBayerVaporPressure(Temperature)
            Exit Function
        End If

        Dim I As Integer
        Dim Value As Double
        Dim TempK As Single

        Select Case VaporPressureCurveFitType
            Case -3
                Value = 0
                For I = 0 To mvarNumVaporPressureCurveFitConstants - 1
                    Value += mvarVaporPressureConstant(I) * Temperature ^ I
                Next I
            Case 2
                Value = mvarRawDataSet.GetInterpolatedValue(Temperature, Me.InterpolatedColumn(4), True, False, 0)
            ' Form -5 gives log10 P = c0 + c1/T + 0.434294*c2*ln T + c3*T, with T in kelvin. The
            ' factor is 1/ln 10, so the c2 term equals c2*log10 T. For example, c0 = 5, c1 = -1000
            ' and T = 500 give 5 - 2 = 3, so P = 1000.
            Case -5
                If TemperatureUnits <> "deg. K" Then
                    TempK = UNITS.ConvertTemperature(Temperature, TemperatureUnits, "deg. K")
                Else
                    TempK = Temperature
                End If
                If TempK > 0 Then
                    Value = mvarVaporPressureConstant(0) + mvarVaporPressureConstant(1) / TempK + 0.434294 * mvarVaporPressureConstant(2) * Log(TempK) + mvarVaporPressureConstant(3) * TempK
                    ' The squared term is added only when exactly five constants are defined.
                    If NumVaporPressureCurveFitConstants = 5 Then
                        Value += mvarVaporPressureConstant(4) * TempK ^ 2
                    End If
                    Value = 10 ^ Value
                Else
                    Value = 0
                End If
        End Select

        GetVaporPressureValue = Value
    End Function

    ''' <summary>
    ''' Uses the Bayer formula, the polynomial (-3), or interpolation of column 2 (2), and any other
    ''' fit type returns 0. Solids are included only when the mass fraction is positive.
    ''' </summary>
    Friend Function GetSpecificHeatValue(ByRef Temperature As Single, Optional ByRef IncludeSolids As Boolean = True) As Single
        If GlobalMod.EXE_Mode Then On Error Resume Next

        Dim I As Integer

        If FluidType = FluidTypeEnum.fluidtypeBayer Then
            GetSpecificHeatValue = CalcBayerSpecificHeat(Temperature)
        Else
            Select Case SpecificHeatCurveFitType
                Case -3
                    GetSpecificHeatValue = 0
                    For I = 0 To mvarNumSpecificHeatCurveFitConstants - 1
                        GetSpecificHeatValue = GetSpecificHeatValue + mvarSpecificHeatConstant(I) * Temperature ^ I
                    Next I
                Case 2
                    GetSpecificHeatValue = mvarRawDataSet.GetInterpolatedValue(Temperature, Me.InterpolatedColumn(2), True, False, 0)
            End Select
        End If

        If IncludeSolids And SolidMassFraction > 0 Then
            GetSpecificHeatValue = Me.GetSolidEffect(GlobalMod.fluidPropertyTypeEnum.fluidPropertySpecificHeat, GetSpecificHeatValue, SpecificHeatUnits, Temperature, TemperatureUnits)
        End If
    End Function

    ''' <summary>
    ''' Uses the Bayer formula, the polynomial (-3), or interpolation of column 3 (2), and any other
    ''' fit type returns 0.
    ''' </summary>
    Friend Function GetThermalConductivityValue(ByRef Temperature As Single, Optional ByRef IncludeSolids As Boolean = True) As Single
        If GlobalMod.EXE_Mode Then On Error Resume Next

        Dim I As Integer

        If FluidType = FluidTypeEnum.fluidtypeBayer Then
            GetThermalConductivityValue = CalcBayerThermalConductivity(Temperature)
        Else
            Select Case ThermalConductivityCurveFitType
                Case -3
                    GetThermalConductivityValue = 0
                    For I = 0 To mvarNumThermalConductivityCurveFitConstants - 1
                        GetThermalConductivityValue = GetThermalConductivityValue + mvarThermalConductivityConstant(I) * Temperature ^ I
                    Next I
                Case 2
                    GetThermalConductivityValue = mvarRawDataSet.GetInterpolatedValue(Temperature, Me.InterpolatedColumn(3), True, False, 0)
            End Select
        End If

        ' Solids are included based on the volume fraction here, whereas density and specific heat
        ' check the mass fraction.
        If IncludeSolids And SolidVolFraction > 0 Then
            GetThermalConductivityValue = Me.GetSolidEffect(GlobalMod.fluidPropertyTypeEnum.fluidPropertyConductivity, GetThermalConductivityValue, ThermalConductivityUnits, Temperature, TemperatureUnits)
        End If
    End Function

End Class
