' Parses one delimited fluid definition string into the CFluid fields. Each value is read in a
' fixed order with GetStringData, GetIntegerData and GetSingleData, all of which advance the same
' position IPos. The read order is the string layout: the header and critical properties; one
' block each for density, viscosity, vapor pressure, specific heat, thermal conductivity and
' enthalpy; optional raw data handed to CRawDataSet; optional rheology and density-table blocks;
' and last the solid-phase section. Each curve block starts with a fit type that decides how many
' more fields belong to it, so a wrong count shifts every later read. Later sections check IError
' and fall back to defaults, so a shorter string still loads.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32.Registry
Imports System.runtime.InteropServices
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports EGIS.ShapeFileLib

Partial Friend Class CFluid

    '=========================================================================
    '=========================================================================

    '=========================================================================
    '=========================================================================



    Private Sub ParseStandardFluidString(ByRef DataString As String, ByRef IPos As Integer, Optional ByRef ExcludeSolidData As Boolean = False)
        Dim I, I1, d As Integer
        Dim IError, iSolidPos As Integer
        Dim Temp As Single
        Dim SolidInfoString As String

        Dim NotUsed, NumConstants, NumPressureCurves As Integer
        Dim SpecificHeatFormat As Boolean = False

        NotUsed = 0
        ' IPos is reset to 1 whatever the caller passed, so parsing always starts at the beginning
        ' of DataString. Because IPos is ByRef, the caller gets back the position just past the
        ' last field consumed.
        IPos = 1

        'Parse the string.
        GetStringData(DataString, IPos, NotUsed, FluidName, IError)
        GetIntegerData(DataString, IPos, NotUsed, FluidType, IError)
        GetStringData(DataString, IPos, NotUsed, FluidNameAlias, IError)
        FluidNameAlias = AddFluidComma(FluidNameAlias)
        GetIntegerData(DataString, IPos, NotUsed, IndependentVariableType, IError)
        GetStringData(DataString, IPos, NotUsed, TemperatureUnits, IError)
        GetSingleData(DataString, IPos, NotUsed, MaxTemp, IError)
        GetSingleData(DataString, IPos, NotUsed, MinTemp, IError)
        GetSingleData(DataString, IPos, NotUsed, MolecularWeight, IError)
        GetSingleData(DataString, IPos, NotUsed, Z, IError)
        ' TC and PC are each followed by their own units string, so each critical value and its
        ' units are read as a pair.
        GetSingleData(DataString, IPos, NotUsed, TC, IError)
        GetStringData(DataString, IPos, NotUsed, TcUnits, IError)
        GetSingleData(DataString, IPos, NotUsed, PC, IError)
        GetStringData(DataString, IPos, NotUsed, PcUnits, IError)
        GetSingleData(DataString, IPos, NotUsed, AcentricFactor, IError)
        ' Both _NOTUSED values are still read, because skipping them would misalign every field
        ' after them.
        GetIntegerData(DataString, IPos, NotUsed, StateModel_NOTUSED, IError)
        GetIntegerData(DataString, IPos, NotUsed, EnthalpyModel_NOTUSED, IError)

        'Density
        GetIntegerData(DataString, IPos, NotUsed, I, IError)
        DensityCurveFitType = I
        ' A stored fit type of 0 is treated as -3, the constant-list form, so both codes parse
        ' identically below.
        Select Case DensityCurveFitType
            Case 0
                DensityCurveFitType = -3
        End Select
        ' The units string comes right after the type code for every fit type, before any
        ' type-specific data.
        GetStringData(DataString, IPos, NotUsed, DensityUnits, IError)
        Select Case DensityCurveFitType

            Case -3
                ' In the -3 layout a count N is followed by N single values.
                GetIntegerData(DataString, IPos, NotUsed, I, IError)
                mvarNumDensityCurveFitConstants = I
                ' ReDim uses N as the upper bound, giving N+1 slots. For example, N = 4 fills
                ' indices 0 to 3 of a five-element array and leaves index 4 at 0.
                ReDim mvarDensityConstant(mvarNumDensityCurveFitConstants)
                For I = 0 To NumDensityCurveFitConstants - 1
                    GetSingleData(DataString, IPos, NotUsed, mvarDensityConstant(I), IError)
                Next I

            Case 1
                ' A type 1 block holds an equation string, which is read only to advance IPos and
                ' is then cleared. The block becomes a -3 fit with five zero constants, written
                ' into the existing array without a ReDim, so that array must already hold at
                ' least five elements.
                GetStringData(DataString, IPos, NotUsed, DensityEquation, IError)
                DensityEquation = ""
                DensityCurveFitType = -3
                mvarNumDensityCurveFitConstants = 5
                For I = 0 To NumDensityCurveFitConstants - 1
                    mvarDensityConstant(I) = 0.0
                Next I

            Case 2
                If SpecificHeatFormat = True Then
                    GetIntegerData(DataString, IPos, NotUsed, I, IError)
                    For I1 = 1 To I
                        GetSingleData(DataString, IPos, NotUsed, Temp, IError)
                    Next
                End If
        End Select

        'Viscosity
        GetIntegerData(DataString, IPos, NotUsed, I, IError)
        ViscosityCurveFitType = I
        Select Case ViscosityCurveFitType
            Case 0
                ViscosityCurveFitType = -3
        End Select
        GetStringData(DataString, IPos, NotUsed, ViscosityUnits, IError)
        Select Case ViscosityCurveFitType

            ' Viscosity uses the same count-then-values layout as density.
            Case -3
                GetIntegerData(DataString, IPos, NotUsed, I, IError)
                mvarNumViscosityCurveFitConstants = I
                ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
                For I = 0 To NumViscosityCurveFitConstants - 1
                    GetSingleData(DataString, IPos, NotUsed, mvarViscosityConstant(I), IError)
                Next I

            ' Type -6 has the same count-then-values layout as -3 but keeps its own type code
            ' instead of being converted.
            Case -6
                GetIntegerData(DataString, IPos, NotUsed, I, IError)
                mvarNumViscosityCurveFitConstants = I
                ReDim mvarViscosityConstant(NumViscosityCurveFitConstants)
                For I = 0 To NumViscosityCurveFitConstants - 1
                    GetSingleData(DataString, IPos, NotUsed, mvarViscosityConstant(I), IError)
                Next I

            Case 1
                ' As with density, the equation text is consumed and discarded, and five zeroed
                ' constants stand in for it under type -3.
                GetStringData(DataString, IPos, NotUsed, ViscosityEquation, IError)
                ViscosityEquation = ""
                ViscosityCurveFitType = -3
                mvarNumViscosityCurveFitConstants = 5
                For I = 0 To mvarNumViscosityCurveFitConstants - 1
                    mvarViscosityConstant(I) = 0.0
                Next I

            Case 2
                If SpecificHeatFormat = True Then
                    GetIntegerData(DataString, IPos, NotUsed, I, IError)
                    For I1 = 1 To I
                        GetSingleData(DataString, IPos, NotUsed, Temp, IError)
                    Next
                End If
        End Select

        'Vapor Pressure
        GetIntegerData(DataString, IPos, NotUsed, I, IError)
        VaporPressureCurveFitType = I
        Select Case VaporPressureCurveFitType
            Case 0
                VaporPressureCurveFitType = -3
        End Select
        GetStringData(DataString, IPos, NotUsed, VaporPressureUnits, IError)
        Select Case VaporPressureCurveFitType

            ' Vapor pressure repeats the density layout; the -5 case below differs from -3 only in
            ' the type code it keeps.
            Case -3
                GetIntegerData(DataString, IPos, NotUsed, I, IError)
                mvarNumVaporPressureCurveFitConstants = I
                ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
                For I = 0 To NumVaporPressureCurveFitConstants - 1
                    GetSingleData(DataString, IPos, NotUsed, mvarVaporPressureConstant(I), IError)
                Next I

            Case -5
                GetIntegerData(DataString, IPos, NotUsed, I, IError)
                mvarNumVaporPressureCurveFitConstants = I
                ReDim mvarVaporPressureConstant(NumVaporPressureCurveFitConstants)
                For I = 0 To NumVaporPressureCurveFitConstants - 1
                    GetSingleData(DataString, IPos, NotUsed, mvarVaporPressureConstant(I), IError)
                Next I

            Case 1
                ' The equation string is read to keep IPos aligned, then replaced by a -3 fit with
                ' five zero constants in the existing array.
                GetStringData(DataString, IPos, NotUsed, VaporPressureEquation, IError)
                VaporPressureEquation = ""
                VaporPressureCurveFitType = -3
                mvarNumVaporPressureCurveFitConstants = 5
                For I = 0 To mvarNumVaporPressureCurveFitConstants - 1
                    mvarVaporPressureConstant(I) = 0.0
                Next I

            Case 2
                If SpecificHeatFormat = True Then
                    GetIntegerData(DataString, IPos, NotUsed, I, IError)
                    For I1 = 1 To I
                        GetSingleData(DataString, IPos, NotUsed, Temp, IError)
                    Next
                End If
        End Select

        'Specific Heat
        GetIntegerData(DataString, IPos, NotUsed, I, IError)
        SpecificHeatCurveFitType = I
        Select Case SpecificHeatCurveFitType
            Case 0
                SpecificHeatCurveFitType = -3
        End Select

        GetStringData(DataString, IPos, NotUsed, SpecificHeatUnits, IError)
        Select Case SpecificHeatCurveFitType

            ' Specific heat uses the same -3 count-then-values layout.
            Case -3
                GetIntegerData(DataString, IPos, NotUsed, I, IError)
                mvarNumSpecificHeatCurveFitConstants = I
                ReDim mvarSpecificHeatConstant(NumSpecificHeatCurveFitConstants)
                For I = 0 To NumSpecificHeatCurveFitConstants - 1
                    GetSingleData(DataString, IPos, NotUsed, mvarSpecificHeatConstant(I), IError)
                Next I

            Case 1
                GetStringData(DataString, IPos, NotUsed, SpecificHeatEquation, IError)
                SpecificHeatEquation = ""
                SpecificHeatCurveFitType = -3
                mvarNumSpecificHeatCurveFitConstants = 5
                For I = 0 To mvarNumSpecificHeatCurveFitConstants - 1
                    mvarSpecificHeatConstant(I) = 0.0
                Next I

            Case 2
                If SpecificHeatFormat = True Then
                    GetIntegerData(DataString, IPos, NotUsed, I, IError)
                    For I1 = 1 To I
                        GetSingleData(DataString, IPos, NotUsed, Temp, IError)
                    Next
                End If
        End Select

        'Thermal Conductivity
        GetIntegerData(DataString, IPos, NotUsed, I, IError)
        ThermalConductivityCurveFitType = I
        Select Case ThermalConductivityCurveFitType
            Case 0
                ThermalConductivityCurveFitType = -3
        End Select

        GetStringData(DataString, IPos, NotUsed, ThermalConductivityUnits, IError)
        Select Case ThermalConductivityCurveFitType

            ' Thermal conductivity uses the same -3 count-then-values layout; type 1 is converted
            ' as in the blocks above.
            Case -3
                GetIntegerData(DataString, IPos, NotUsed, I, IError)
                mvarNumThermalConductivityCurveFitConstants = I
                ReDim mvarThermalConductivityConstant(NumThermalConductivityCurveFitConstants)
                For I = 0 To NumThermalConductivityCurveFitConstants - 1
                    GetSingleData(DataString, IPos, NotUsed, mvarThermalConductivityConstant(I), IError)
                Next I

            Case 1
                GetStringData(DataString, IPos, NotUsed, ThermalConductivityEquation, IError)
                ThermalConductivityEquation = ""
                ThermalConductivityCurveFitType = -3
                mvarNumThermalConductivityCurveFitConstants = 5
                For I = 0 To mvarNumThermalConductivityCurveFitConstants - 1
                    mvarThermalConductivityConstant(I) = 0.0
                Next I

            Case 2
                If SpecificHeatFormat = True Then
                    GetIntegerData(DataString, IPos, NotUsed, I, IError)
                    For I1 = 1 To I
                        GetSingleData(DataString, IPos, NotUsed, Temp, IError)
                    Next
                End If
        End Select

        'Enthalpy
        GetIntegerData(DataString, IPos, NotUsed, I, IError)
        EnthalpyCurveFitType = I
        ' The enthalpy fit type is only normalized. The layout that follows does not depend on it:
        ' units, pressure units, constants per curve, curve count, then the curve rows.
        Select Case EnthalpyCurveFitType
            Case 0
                EnthalpyCurveFitType = -3
        End Select

        GetStringData(DataString, IPos, NotUsed, EnthalpyUnits, IError)
        GetStringData(DataString, IPos, NotUsed, Pressure_EnthalpyUnits, IError)
        GetIntegerData(DataString, IPos, NotUsed, NumConstants, IError)
        mvarNumEnthalpyCurveFitConstants = NumConstants
        GetIntegerData(DataString, IPos, NotUsed, NumPressureCurves, IError)
        mvarNumPressure_EnthalpyCurves = NumPressureCurves
        ' The array is sized (curves, constants) with upper bounds, so each dimension has one
        ' spare slot.
        ReDim mvarEnthalpyConstant(NumPressure_EnthalpyCurves, NumEnthalpyCurveFitConstants)

        For I = 0 To NumPressure_EnthalpyCurves - 1
            ' Each curve row holds the constant count plus one value, with the extra last value
            ' being the pressure for that curve. With 3 constants and 2 curves, 8 values are read
            ' in the order c0 c1 c2 p0 c0 c1 c2 p1.
            For d = 0 To NumEnthalpyCurveFitConstants
                GetSingleData(DataString, IPos, NotUsed, Temp, IError)
                If d = NumEnthalpyCurveFitConstants Then
                    Me.EnthalpyTablePressurePoint(I) = Temp
                Else
                    EnthalpyConstant(I, d) = Temp
                End If
            Next d
        Next I

        ' A file name, the reference temperature, the reference enthalpy and its units come after
        ' the curves, then the raw-data-set count.
        GetStringData(DataString, IPos, NotUsed, FileName, IError)
        GetSingleData(DataString, IPos, NotUsed, RefTemp, IError)
        GetSingleData(DataString, IPos, NotUsed, RefEnthalpy, IError)
        GetStringData(DataString, IPos, NotUsed, RefEnthalpyUnits, IError)
        GetIntegerData(DataString, IPos, NotUsed, I, IError)

        ' Raw data is parsed only when IError is 0 and the count is positive. One CRawDataSet
        ' continues reading DataString from IPos, so it must leave IPos past its own fields for
        ' the next read to line up. Only one object is created, whatever count is stored.
        If IError = 0 And I > 0 Then
            mvarNumRawDataSets = I
            mvarRawDataSet = Nothing
            mvarRawDataSet = New CRawDataSet
            mvarRawDataSet.ParseDataSetData(DataString, IPos, True)
        Else
            ' Otherwise any earlier raw data set is dropped and the count becomes 0.
            mvarNumRawDataSets = 0
            mvarRawDataSet = Nothing
        End If

        GetIntegerData(DataString, IPos, NotUsed, I, IError)
        ' The rheology block (bulk modulus, rigidity coefficient, yield stress) is read only when
        ' the leading type read leaves IError at 0. Otherwise all three get the units "None" and
        ' zero counts, so a string that ends before this block still loads.
        If IError = 0 Then
            BulkModulusCurveFitType = I
            Select Case BulkModulusCurveFitType
                Case 0
                    BulkModulusCurveFitType = -3
            End Select
            GetStringData(DataString, IPos, NotUsed, BulkModulusUnits, IError)
            ' Only type -3 (including a stored 0) reads a count and constants here; any other type
            ' reads just the units string.
            Select Case BulkModulusCurveFitType
                Case -3
                    GetIntegerData(DataString, IPos, NotUsed, I, IError)
                    mvarNumBulkModulusCurveFitConstants = I
                    ReDim mvarBulkModulusConstant(mvarNumBulkModulusCurveFitConstants)
                    For I = 0 To mvarNumBulkModulusCurveFitConstants - 1
                        GetSingleData(DataString, IPos, NotUsed, mvarBulkModulusConstant(I), IError)
                    Next I
            End Select

            ' The rigidity coefficient follows straight on with the same type, units, count and
            ' values pattern, and has no error gate of its own.
            GetIntegerData(DataString, IPos, NotUsed, I, IError)
            RigidityCoefCurveFitType = I
            Select Case RigidityCoefCurveFitType
                Case 0
                    RigidityCoefCurveFitType = -3
            End Select
            GetStringData(DataString, IPos, NotUsed, RigidityCoefUnits, IError)
            Select Case RigidityCoefCurveFitType
                Case -3
                    GetIntegerData(DataString, IPos, NotUsed, I, IError)
                    mvarNumRigidityCoefCurveFitConstants = I
                    ReDim mvarRigidityCoefConstant(mvarNumRigidityCoefCurveFitConstants)
                    For I = 0 To mvarNumRigidityCoefCurveFitConstants - 1
                        GetSingleData(DataString, IPos, NotUsed, mvarRigidityCoefConstant(I), IError)
                    Next I
            End Select

            ' Yield stress is the last of the three and is laid out the same way.
            GetIntegerData(DataString, IPos, NotUsed, I, IError)
            YieldStressCurveFitType = I
            Select Case YieldStressCurveFitType
                Case 0
                    YieldStressCurveFitType = -3
            End Select

            GetStringData(DataString, IPos, NotUsed, YieldStressUnits, IError)
            Select Case YieldStressCurveFitType
                Case -3
                    GetIntegerData(DataString, IPos, NotUsed, I, IError)
                    mvarNumYieldStressCurveFitConstants = I
                    ReDim mvarYieldStressConstant(mvarNumYieldStressCurveFitConstants)
                    For I = 0 To mvarNumYieldStressCurveFitConstants - 1
                        GetSingleData(DataString, IPos, NotUsed, mvarYieldStressConstant(I), IError)
                    Next I
            End Select


        Else
            ' The constant arrays are not resized in this branch, so only the counts and units are
            ' reset.
            BulkModulusUnits = "None"
            mvarNumBulkModulusCurveFitConstants = 0
            RigidityCoefUnits = "None"
            mvarNumRigidityCoefCurveFitConstants = 0
            YieldStressUnits = "None"
            mvarNumYieldStressCurveFitConstants = 0
        End If


        'Density Table
        GetIntegerData(DataString, IPos, NotUsed, I, IError)
        ' The density table is optional and gated on IError like the rheology block. When present
        ' it has the same layout as the enthalpy curves.
        If IError = 0 Then
            DensityTableCurveFitType = I
            Select Case DensityTableCurveFitType
                Case 0
                    DensityTableCurveFitType = -3
            End Select

            GetStringData(DataString, IPos, NotUsed, DensityTableUnits, IError)
            GetStringData(DataString, IPos, NotUsed, Pressure_DensityUnits, IError)
            GetIntegerData(DataString, IPos, NotUsed, NumConstants, IError)
            mvarNumDensityTableCurveFitConstants = NumConstants
            GetIntegerData(DataString, IPos, NotUsed, NumPressureCurves, IError)
            mvarNumPressure_DensityCurves = NumPressureCurves
            ' The dimensions are (pressure curves, constants per curve) as upper bounds, matching
            ' the enthalpy table.
            ReDim mvarDensityTableConstant(NumPressure_DensityCurves, NumDensityTableCurveFitConstants)

            For I = 0 To NumPressure_DensityCurves - 1
                ' Each row is the constants followed by one pressure point; for example, 2
                ' constants and 3 curves read 9 values.
                For d = 0 To NumDensityTableCurveFitConstants
                    GetSingleData(DataString, IPos, NotUsed, Temp, IError)
                    If d = NumDensityTableCurveFitConstants Then
                        Me.DensityTablePressurePoint(I) = Temp
                    Else
                        DensityTableConstant(I, d) = Temp
                    End If
                Next d
            Next I
        Else
            ' With no table, both counts are 0, so ReDim(0, 0) leaves a one-element array rather
            ' than an unallocated one.
            DensityTableCurveFitType = -3
            DensityTableUnits = "None"
            Pressure_DensityUnits = "None"
            mvarNumDensityTableCurveFitConstants = 0
            mvarNumPressure_DensityCurves = 0
            ReDim mvarDensityTableConstant(NumPressure_DensityCurves, NumDensityTableCurveFitConstants)

        End If

        ' The value is preset to 0; only a value of 3 or more read below starts solid-phase
        ' parsing.
        iSolidPos = 0

        'Get the solid phase location
        GetIntegerData(DataString, IPos, NotUsed, iSolidPos, IError)

        If iSolidPos >= 3 Then
            ' With ExcludeSolidData set, the current solid data is first saved as a string. The
            ' solid section of DataString is then parsed only to move IPos past it. Finally the
            ' saved string is parsed again from position 2, so the fluid keeps its previous solid
            ' properties. Saving must come first, because saving after the first parse would
            ' capture the new data instead.
            If ExcludeSolidData = True Then
                SolidInfoString = BuildSolidInfoString()
                ParseSolidInfoString(iSolidPos, DataString, IPos)
                I = 2
                ParseSolidInfoString(iSolidPos, SolidInfoString, I)                 'Read the Solid Information
            Else
                ' Otherwise the solid section is parsed straight from DataString at IPos.
                ParseSolidInfoString(iSolidPos, DataString, IPos)
            End If

        End If
    End Sub

End Class
