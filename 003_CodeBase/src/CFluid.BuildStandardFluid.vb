' Turns a standard fluid's settings into one comma-separated string, evaluates a few
' concentration- or temperature-dependent properties, keeps the CP mixture list, and reads a Bayer
' liquor string back into the object. The string is strictly positional: each property block is
' its fit type and units, then a count and coefficients only for fit types that carry them, so any
' reader must consume fields in the same order. Polynomial fits use the mvar constant arrays, and
' raw-data fits share mvarRawDataSet, whose column layout is fixed by InterpolatedColumn,
' GetEnthalpyTableRawDataFirstCol and GetDensityTableRawDataFirstCol. The mixture array is used
' from index 1 up to mvarCPNumFluidsInMixture, with slot 0 left empty.
Imports System.Math
Imports System.Runtime.InteropServices.Marshal
Imports CodeBase.MathUtil
Imports CodeBase.UnitConversion
Imports CodeBase.CThermoFluid
Imports CodeBase.CSolids
Imports CodeBase.CThermodynamics
Imports CodeBase.CGases
Imports CodeBase.CCSLIQD
Imports CodeBase.CCSSOLID
Imports CodeBase.CLiquids
Imports CodeBase.CCPFluids
Imports CodeBase.CNonNewtonian
Imports CodeBase.CApparentViscosity
Imports CodeBase.Units



Partial Friend Class CFluid
#Region " Variable Declarations "

    'Curve Fit Rep

    'Table Rep

    'Variables for CP Mixtures




#End Region

#Region "Build String Function"


    ''' <summary>
    ''' Appends fields in a fixed order: identity and critical data, then the density, viscosity,
    ''' vapor pressure, specific heat, thermal conductivity and enthalpy blocks, file and reference
    ''' data, raw data, then the bulk modulus, rigidity, yield stress and density-table blocks and
    ''' the version. When ExcludeSolidData is True, the solid information suffix from
    ''' BuildSolidInfoString is left off. That suffix is joined directly, with no separator added
    ''' here.
    ''' </summary>
    Private Function BuildStandardFluidString(ByRef ExcludeSolidData As Boolean) As String


        Dim ii As Integer, iFluidInMixture As Integer
        Dim iRawDataSet As Integer
        Dim iConst As Integer
        Dim returnstring As String


        'Now add the rest of the data
        returnstring = FluidName
        ' Every numeric field goes through the same ToSTR then CDecimalWrite pair, so all numbers
        ' in the string share one formatting.
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(FluidType))
        ' The alias is passed through RemoveFluidComma before joining, because a raw comma in it
        ' would split it into two fields and shift everything after it. The Bayer parser below
        ' applies AddFluidComma to string fields it reads back.
        returnstring = returnstring & "," & RemoveFluidComma(FluidNameAlias, "", True)
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(IndependentVariableType))
        returnstring = returnstring & "," & TemperatureUnits
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(MaxTemp))
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(MinTemp))
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(MolecularWeight))
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(Z))
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(TC))
        returnstring = returnstring & "," & TcUnits
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(PC))
        returnstring = returnstring & "," & PcUnits
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(AcentricFactor))

        ' These two fields are always written as zero but still hold positions in the layout.
        ' Dropping them would move every later field for a reader that consumes the string in
        ' order.
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(0))
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(0))

        returnstring = returnstring & "," & CDecimalWrite(ToSTR(DensityCurveFitType))
        returnstring = returnstring & "," & DensityUnits

        ' Only the curve-fit option adds a constant count and the constants. For raw data nothing
        ' more is written in this block, so a reader must use the fit type it just read to decide
        ' whether a count follows.
        Select Case DensityCurveFitType

            Case GlobalMod.CodeBaseFluidPropertyOption
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumDensityCurveFitConstants))

                ' Writes exactly NumDensityCurveFitConstants values, from index 0 to count - 1. A
                ' count of 0 writes the count field and no constants.
                For iConst = 0 To NumDensityCurveFitConstants - 1
                    returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarDensityConstant(iConst)))
                Next iConst

            Case GlobalMod.CodeBaseRawDataOption

        End Select

        returnstring = returnstring & "," & CDecimalWrite(ToSTR(ViscosityCurveFitType))
        returnstring = returnstring & "," & ViscosityUnits

        Select Case ViscosityCurveFitType

            Case GlobalMod.CodeBaseFluidPropertyOption
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumViscosityCurveFitConstants))
                For iConst = 0 To NumViscosityCurveFitConstants - 1
                    returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarViscosityConstant(iConst)))
                Next iConst
            ' For viscosity, the standard-data option uses the same count-plus-constants format as
            ' a curve fit.
            Case GlobalMod.CodeBaseStandardDataOption
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumViscosityCurveFitConstants))
                For iConst = 0 To NumViscosityCurveFitConstants - 1
                    returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarViscosityConstant(iConst)))
                Next iConst


        End Select

        returnstring = returnstring & "," & CDecimalWrite(ToSTR(VaporPressureCurveFitType))
        returnstring = returnstring & "," & VaporPressureUnits

        Select Case VaporPressureCurveFitType

            Case GlobalMod.CodeBaseFluidPropertyOption
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumVaporPressureCurveFitConstants))
                For iConst = 0 To NumVaporPressureCurveFitConstants - 1

                    returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarVaporPressureConstant(iConst)))

                Next iConst

            ' For vapor pressure, the option that also writes constants is
            ' CodeBaseStandardDataOptionTemp rather than the viscosity one.
            Case GlobalMod.CodeBaseStandardDataOptionTemp
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumVaporPressureCurveFitConstants))
                For iConst = 0 To NumVaporPressureCurveFitConstants - 1

                    returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarVaporPressureConstant(iConst)))

                Next iConst
        End Select

        returnstring = returnstring & "," & CDecimalWrite(ToSTR(SpecificHeatCurveFitType))
        returnstring = returnstring & "," & SpecificHeatUnits
        Select Case SpecificHeatCurveFitType

            Case GlobalMod.CodeBaseFluidPropertyOption
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumSpecificHeatCurveFitConstants))
                For iConst = 0 To NumSpecificHeatCurveFitConstants - 1

                    returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarSpecificHeatConstant(iConst)))

                Next iConst

            Case GlobalMod.CodeBaseRawDataOption

        End Select


        returnstring = returnstring & "," & CDecimalWrite(ToSTR(ThermalConductivityCurveFitType))
        returnstring = returnstring & "," & ThermalConductivityUnits

        Select Case ThermalConductivityCurveFitType

            Case GlobalMod.CodeBaseFluidPropertyOption
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumThermalConductivityCurveFitConstants))
                For iConst = 0 To NumThermalConductivityCurveFitConstants - 1

                    returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarThermalConductivityConstant(iConst)))

                Next iConst


            Case GlobalMod.CodeBaseRawDataOption

        End Select

        returnstring = returnstring & "," & CDecimalWrite(ToSTR(EnthalpyCurveFitType))
        returnstring = returnstring & "," & EnthalpyUnits

        Select Case EnthalpyCurveFitType

            ' Both the curve-fit and raw-data options write the pressure units, the constant
            ' count, the curve count, then a block of values for each curve. The inner loop runs
            ' from 0 to NumEnthalpyCurveFitConstants inclusive. For example, 3 constants and 2
            ' curves give indices 0..3 twice, which is 8 values.
            Case GlobalMod.CodeBaseFluidPropertyOption, GlobalMod.CodeBaseRawDataOption
                returnstring = returnstring & "," & Pressure_EnthalpyUnits
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumEnthalpyCurveFitConstants))
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumPressure_EnthalpyCurves))
                For iFluidInMixture = 0 To NumPressure_EnthalpyCurves - 1
                    For iConst = 0 To NumEnthalpyCurveFitConstants

                        returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarEnthalpyConstant(iFluidInMixture, iConst)))

                    Next iConst

                Next iFluidInMixture

        End Select

        returnstring = returnstring & "," & FileName
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(RefTemp))
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(RefEnthalpy))
        returnstring = returnstring & "," & RefEnthalpyUnits

        ' With no raw data object, the stored count is forced to 0. The count field then reads 0
        ' and BuildDataSetData is never called on Nothing. This changes mvarNumRawDataSets as a
        ' side effect of serializing.
        If mvarRawDataSet Is Nothing Then
            mvarNumRawDataSets = 0
        End If

        returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarNumRawDataSets))
        If mvarNumRawDataSets > 0 Then
            ' The data set writes its own contents. Whatever it produces sits between the count
            ' and the bulk modulus block.
            returnstring = returnstring & "," & mvarRawDataSet.BuildDataSetData(True)
        End If

        returnstring = returnstring & "," & CDecimalWrite(ToSTR(BulkModulusCurveFitType))
        returnstring = returnstring & "," & BulkModulusUnits

        Select Case BulkModulusCurveFitType
            Case GlobalMod.CodeBaseFluidPropertyOption
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumBulkModulusCurveFitConstants))
                For iConst = 0 To NumBulkModulusCurveFitConstants - 1
                    returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarBulkModulusConstant(iConst)))
                Next iConst

        End Select

        returnstring = returnstring & "," & CDecimalWrite(ToSTR(RigidityCoefCurveFitType))
        returnstring = returnstring & "," & RigidityCoefUnits

        Select Case RigidityCoefCurveFitType

            Case GlobalMod.CodeBaseFluidPropertyOption
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumRigidityCoefCurveFitConstants))
                For iConst = 0 To NumRigidityCoefCurveFitConstants - 1

                    returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarRigidityCoefConstant(iConst)))

                Next iConst

            Case GlobalMod.CodeBaseRawDataOption

        End Select

        returnstring = returnstring & "," & CDecimalWrite(ToSTR(YieldStressCurveFitType))
        returnstring = returnstring & "," & YieldStressUnits

        Select Case YieldStressCurveFitType

            Case GlobalMod.CodeBaseFluidPropertyOption
                returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumYieldStressCurveFitConstants))
                For iConst = 0 To NumYieldStressCurveFitConstants - 1

                    returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarYieldStressConstant(iConst)))

                Next iConst

            Case GlobalMod.CodeBaseRawDataOption

        End Select

        ' Unlike the other properties, the density-table block is written whatever its fit type:
        ' units, pressure units, constant count, curve count, then the values.
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(DensityTableCurveFitType))
        returnstring = returnstring & "," & DensityTableUnits
        returnstring = returnstring & "," & Pressure_DensityUnits
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumDensityTableCurveFitConstants))
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(NumPressure_DensityCurves))

        For iFluidInMixture = 0 To NumPressure_DensityCurves - 1
            ' The inclusive upper bound matches the enthalpy block, so each pressure curve writes
            ' NumDensityTableCurveFitConstants + 1 values.
            For iConst = 0 To NumDensityTableCurveFitConstants

                returnstring = returnstring & "," & CDecimalWrite(ToSTR(mvarDensityTableConstant(iFluidInMixture, iConst)))

            Next iConst

        Next iFluidInMixture

        ' The version is the last field of the standard part; any solid information follows it.
        returnstring = returnstring & "," & CDecimalWrite(ToSTR(FluidVersion))

        If Not (ExcludeSolidData) Then
            returnstring = returnstring & BuildSolidInfoString()
        End If


        BuildStandardFluidString = returnstring

    End Function

#End Region


    ''' <summary>
    ''' Releases every mixture item from the highest index down to 1, then drops the array and
    ''' zeroes the count. This leaves the same empty state that RemoveMixtureItem reaches when its
    ''' last item goes. With a count of 0 the loop does not run.
    ''' </summary>
    Friend Sub ClearAllMixtures()

        Dim iMixItem As Integer
        'OK, we need to clear up all the mixture elements and reset the mixtures variables
        If GlobalMod.EXE_Mode = True Then
            ' Errors are ignored only when GlobalMod.EXE_Mode is True. Otherwise they propagate to
            ' the caller. The same switch appears in most routines below.
            On Error Resume Next
        End If

        For iMixItem = mvarCPNumFluidsInMixture To 1 Step -1

            mvarCPMixture(iMixItem) = Nothing

        Next iMixItem

        mvarCPMixture = Nothing
        mvarCPNumFluidsInMixture = 0

    End Sub

    ''' <summary>
    ''' Grows the array by one and puts a new CCPMixture at the new top index. For example, with 2
    ''' items the array becomes 0..3, the new item sits at 3, and ReDim Preserve keeps items 1 and
    ''' 2.
    ''' </summary>
    Friend Sub AddMixtureItem()
        If GlobalMod.EXE_Mode = True Then
            On Error Resume Next
        End If

        mvarCPNumFluidsInMixture = mvarCPNumFluidsInMixture + 1
        ReDim Preserve mvarCPMixture(mvarCPNumFluidsInMixture)
        mvarCPMixture(mvarCPNumFluidsInMixture) = New CCPMixture


    End Sub

    ''' <summary>
    ''' Shifts each item above IndexToRemove down one slot, clears the old top slot, then shrinks
    ''' the array. For example, with count 4 and index 2, slots 2 and 3 take items 3 and 4, slot 4
    ''' is cleared, and the array is resized to 0..3. IndexToRemove is expected to lie in 1..count.
    ''' </summary>
    Friend Sub RemoveMixtureItem(ByRef IndexToRemove As Integer)
        If GlobalMod.EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim ii As Integer

        For ii = IndexToRemove To mvarCPNumFluidsInMixture - 1

            mvarCPMixture(ii) = mvarCPMixture(ii + 1)

        Next ii
        mvarCPMixture(mvarCPNumFluidsInMixture) = Nothing

        mvarCPNumFluidsInMixture = mvarCPNumFluidsInMixture - 1

        ' Once the last item is removed, the array is set to Nothing instead of being resized to a
        ' single unused slot 0, matching ClearAllMixtures.
        If mvarCPNumFluidsInMixture > 0 Then
            ReDim Preserve mvarCPMixture(mvarCPNumFluidsInMixture)
        Else

            mvarCPMixture = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Copies by round trip: the other fluid builds its string and this object parses it. The same
    ''' two exclude flags go to both calls so the builder and the parser agree on which sections are
    ''' present.
    ''' </summary>
    Friend Sub CopyMeFromFluidData(ByRef OtherFluidObj As CFluid, Optional ByRef ExcludeSolidData As Boolean = False, Optional ExcludeNSLData As Boolean = False)


        If GlobalMod.EXE_Mode = True Then
            On Error Resume Next
        End If


        Dim TempString As String
        TempString = OtherFluidObj.BuildData(ExcludeSolidData, ExcludeNSLData)
        ParseData(TempString, ExcludeSolidData, ExcludeNSLData)

        ' For CP fluids, the temperature units are copied directly after parsing, overriding
        ' whatever ParseData set.
        If OtherFluidObj.FluidType = GlobalMod.CodeBaseCPFluid Then
            TemperatureUnits = OtherFluidObj.TemperatureUnits
        End If

    End Sub

#Region "Initialization and Termination Routines"

    ''' <summary>
    ''' Releases the mixture items first, then the raw data set.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        ClearAllMixtures()
        DestroyRawDataSet()
    End Sub

#End Region

    ''' <summary>
    ''' For a curve fit, evaluates sum(c(i) * SolidConc^i) for i from 0 to count - 1. For example,
    ''' constants {1, 2, 0.5} at SolidConc 2 give 1 + 4 + 2 = 7. For raw data, it interpolates
    ''' mvarRawDataSet against SolidConc in the column given by InterpolatedColumn. Any other fit
    ''' type returns the Single default of 0.
    ''' </summary>
    Friend Function GetRigidityCoefValue(ByRef SolidConc As Single) As Single

        Dim ii, IconstNo As Integer


        If GlobalMod.EXE_Mode = True Then
            On Error Resume Next
        End If

        Select Case RigidityCoefCurveFitType

            Case GlobalMod.CodeBaseFluidPropertyOption
                GetRigidityCoefValue = 0

                For ii = 0 To mvarNumRigidityCoefCurveFitConstants - 1

                    ' Pow(x, 0) is 1 even when x is 0, so the first constant always acts as the
                    ' constant term. Pow works in Double and the sum is stored back as Single.
                    GetRigidityCoefValue = GetRigidityCoefValue + (mvarRigidityCoefConstant(ii) * Pow(SolidConc, ii))

                Next ii

            Case GlobalMod.CodeBaseRawDataOption
                GetRigidityCoefValue = mvarRawDataSet.GetInterpolatedValue(SolidConc, InterpolatedColumn(GlobalMod.fluidPropertyIndex_RigidityCoefficient), True, False, 0)

        End Select

    End Function

    ''' <summary>
    ''' Uses the same polynomial-or-interpolation scheme as GetRigidityCoefValue, with the yield
    ''' stress constants and the yield stress column.
    ''' </summary>
    Friend Function GetYieldStressValue(ByRef SolidConc As Single) As Single

        Dim ii, IconstNo As Integer


        If GlobalMod.EXE_Mode = True Then
            On Error Resume Next
        End If

        Select Case YieldStressCurveFitType

            Case GlobalMod.CodeBaseFluidPropertyOption
                GetYieldStressValue = 0

                For ii = 0 To mvarNumYieldStressCurveFitConstants - 1

                    GetYieldStressValue = GetYieldStressValue + (mvarYieldStressConstant(ii) * Pow(SolidConc, ii))

                Next ii

            Case GlobalMod.CodeBaseRawDataOption
                GetYieldStressValue = mvarRawDataSet.GetInterpolatedValue(SolidConc, InterpolatedColumn(GlobalMod.fluidPropertyIndex_YieldStress), True, False, 0)

        End Select

    End Function

    ''' <summary>
    ''' Evaluates the polynomial or interpolated value in Temperature. If IncludeSolids is True and
    ''' the solid mass fraction is positive, that pure-fluid value is then passed to GetSolidEffect
    ''' together with the bulk modulus and temperature units.
    ''' </summary>
    Friend Function GetBulkModulusValue(ByRef Temperature As Single, Optional ByRef IncludeSolids As Boolean = True) As Single
        Dim ii, IconstNo As Integer


        If GlobalMod.EXE_Mode = True Then
            On Error Resume Next
        End If

        Select Case BulkModulusCurveFitType

            Case GlobalMod.CodeBaseFluidPropertyOption
                GetBulkModulusValue = 0

                For ii = 0 To mvarNumBulkModulusCurveFitConstants - 1

                    GetBulkModulusValue = GetBulkModulusValue + (mvarBulkModulusConstant(ii) * Pow(Temperature, ii))

                Next ii

            Case GlobalMod.CodeBaseRawDataOption
                GetBulkModulusValue = mvarRawDataSet.GetInterpolatedValue(Temperature, InterpolatedColumn(GlobalMod.fluidPropertyIndex_BulkModulus), True, False, 0)

        End Select

        If IncludeSolids And SolidMassFraction > 0.0# Then
            GetBulkModulusValue = GetSolidEffect(GlobalMod.fluidPropertyTypeEnum.fluidPropertyBulkModulus, GetBulkModulusValue, Me.BulkModulusUnits, Temperature, Me.TemperatureUnits)
        End If


    End Function

    ''' <summary>
    ''' The density-table columns start right after the enthalpy columns. For example, with 3
    ''' pressure-enthalpy curves it returns 6 + 3 = 9.
    ''' </summary>
    Friend Function GetDensityTableRawDataFirstCol() As Integer


        GetDensityTableRawDataFirstCol = GetEnthalpyTableRawDataFirstCol() + mvarNumPressure_EnthalpyCurves


    End Function


    ''' <summary>
    ''' Maps a property index to its raw data column, and the mapping depends on the independent
    ''' variable type. T and TP layouts put viscosity through bulk modulus in columns 1..5. The TXTC
    ''' layout puts viscosity, vapor pressure, rigidity and yield stress in 1..4. Any unlisted pair
    ''' returns the Integer default 0, and that includes rigidity or yield stress under a T or TP
    ''' layout.
    ''' </summary>
    Friend Function InterpolatedColumn(ByRef propertyIndex As Integer) As Integer

        Select Case IndependentVariableType


            Case GlobalMod.CodeBaseTPIndependent, GlobalMod.CodeBaseTIndependent

                Select Case propertyIndex

                    Case GlobalMod.fluidPropertyIndex_Viscosity
                        InterpolatedColumn = 1

                    Case GlobalMod.fluidPropertyIndex_VaporPressure
                        InterpolatedColumn = 2

                    Case GlobalMod.fluidPropertyIndex_SpecificHeat
                        InterpolatedColumn = 3

                    Case GlobalMod.fluidPropertyIndex_ThermalConductivity
                        InterpolatedColumn = 4

                    Case GlobalMod.fluidPropertyIndex_BulkModulus
                        InterpolatedColumn = 5

                End Select

            Case GlobalMod.CodeBaseTXTCIndependent
                Select Case propertyIndex

                    Case GlobalMod.fluidPropertyIndex_Viscosity
                        InterpolatedColumn = 1
                    Case GlobalMod.fluidPropertyIndex_VaporPressure
                        InterpolatedColumn = 2
                    Case GlobalMod.fluidPropertyIndex_RigidityCoefficient
                        InterpolatedColumn = 3
                    Case GlobalMod.fluidPropertyIndex_YieldStress
                        InterpolatedColumn = 4

                End Select

        End Select


    End Function

    ''' <summary>
    ''' Returns a fixed 6, one past column 5, the highest column InterpolatedColumn gives. Adding a
    ''' property column would mean raising this value, which also moves the start of the
    ''' density-table columns.
    ''' </summary>
    Friend Function GetEnthalpyTableRawDataFirstCol() As Integer

        'This function determines the column of raw interpolation data containing the first enthalpy column

        'All other property values must come before this column
        GetEnthalpyTableRawDataFirstCol = 6
        Exit Function


    End Function

    ''' <summary>
    ''' Resets iPos to 1, so parsing always starts at the beginning of DataString whatever position
    ''' is passed in. Fields are read in order, and NumDataItems works as a format level: at 2 or
    ''' more, 3 or more, and 6 or more, further trailing sections are read. The solid-related
    ''' sections are read only when NumSolidsAdded is positive.
    ''' </summary>
    Private Sub ParseBayerFluidString(ByRef DataString As String, ByRef iPos As Integer)

        Dim NumDataItems As Integer
        Dim IntegerData As Integer
        Dim StringData As String
        Dim iError As Integer

        If GlobalMod.EXE_Mode = True Then
            On Error Resume Next
        End If

        'Set the positioning variable
        iPos = 1

        GetStringData(DataString, iPos, sepTypeEnum.sepTypeComma, StringData, iError, True)
        FluidName = AddFluidComma(StringData, True)

        GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, FluidType, iError)
        GetStringData(DataString, iPos, sepTypeEnum.sepTypeComma, StringData, iError, True)
        FluidNameAlias = AddFluidComma(StringData, True)

        ' This count is read before the Bayer values and controls every optional section that
        ' follows.
        GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, NumDataItems, iError)


        GetStringData(DataString, iPos, sepTypeEnum.sepTypeComma, BayerLiquorUnits, iError, True)

        GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, BayerTA, iError)
        GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, BayerTC, iError)
        GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, BayerA, iError)
        GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, BayerCl, iError)
        GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, BayerSO4, iError)
        GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, BayerTOC, iError)

        'Added version 4 - added overrides for viscosity
        If NumDataItems >= 2 Then


            ' NumSolidsAdded is assigned only here. When NumDataItems is below 2, the later blocks
            ' test whatever value the field already held.
            GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, NumSolidsAdded, iError)
            If NumSolidsAdded > 0 Then

                'Create the solids object
                mvarFluidSolid = Nothing
                ' Any previous solids object is replaced. The solids object parses its own segment
                ' of DataString from iPos, and the reads below continue from iPos after that call.
                mvarFluidSolid = New CodeBase.CSolids

                mvarFluidSolid.ParseSolidsString(DataString, iPos)
                GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, IntegerData, iError)
                SolidConcentrationType = IntegerData

                GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, SolidConcentration, iError)
                GetStringData(DataString, iPos, sepTypeEnum.sepTypeComma, SolidConcentrationUnits, iError, True)

                GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, IntegerData, iError)
                OverrideViscosity = IntegerData
                ' The override value and its units appear in the string only when the flag is
                ' nonzero, so this test decides whether two more fields are consumed.
                If OverrideViscosity <> 0 Then
                    GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, NewViscosity, iError)
                    GetStringData(DataString, iPos, sepTypeEnum.sepTypeComma, NewViscosityUnits, iError, True)
                End If

            End If
        End If

        'Added version 5 - added overrides for solids data (d50, d85, VoVs, and Source
        If NumDataItems >= 3 Then

            If NumSolidsAdded > 0 Then

                GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, IntegerData, iError)
                OverrideD50 = IntegerData
                ' Each of d50, d85 and VoVs is a flag followed by an optional value. A read value
                ' is stored on this fluid and also pushed into the solids object with its override
                ' flag set.
                If OverrideD50 Then
                    GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, NewD50Value, iError)
                    mvarFluidSolid.OverrideD50 = True
                    mvarFluidSolid.d50 = NewD50Value
                End If

                GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, IntegerData, iError)
                OverrideD85 = IntegerData
                If OverrideD85 Then
                    GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, NewD85Value, iError)
                    mvarFluidSolid.OverrideD85 = True
                    mvarFluidSolid.d85 = NewD85Value
                End If

                GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, IntegerData, iError)
                OverrideVoVs = IntegerData
                If OverrideVoVs Then
                    GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, NewVoVsValue, iError)
                    mvarFluidSolid.OverrideVoVs = True
                    mvarFluidSolid.VoVs = NewVoVsValue
                End If

                GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, IntegerData, iError)
                ' If the source field cannot be read, for example because the string has ended,
                ' the source falls back to the database option.
                If iError = 0 Then
                    FluidSolidSource = IntegerData
                Else
                    FluidSolidSource = GlobalMod.solidsourceEnum.solidsourceDatabase
                End If

            End If
        End If

        If NumDataItems >= 6 Then

            If NumSolidsAdded > 0 Then

                GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, IntegerData, iError)
                ' At level 6, if the override flag cannot be read, parsing stops and the remaining
                ' fields keep their previous values.
                If iError <> 0 Then Exit Sub

                OverrideMExponent = IntegerData
                If OverrideMExponent <> 0 Then
                    GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, NewMExponentValue, iError)
                    mvarFluidSolid.OverrideMExponent = True
                    mvarFluidSolid.MExponent = NewMExponentValue

                End If

                GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, VsmValue, iError)
                GetStringData(DataString, iPos, sepTypeEnum.sepTypeComma, VsmUnits, iError, True)

                GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, Mu_s, iError)

                GetSingleData(DataString, iPos, sepTypeEnum.sepTypeComma, BedCb, iError)
                GetStringData(DataString, iPos, sepTypeEnum.sepTypeComma, BedCbUnits, iError, True)

                GetIntegerData(DataString, iPos, sepTypeEnum.sepTypeComma, IntegerData, iError)

            End If
        End If

    End Sub

    ''' <summary>
    ''' An index outside 1..COMPDATA.NumSolidsObjs gives an empty solids object and zeroes both
    ''' solid fractions. A valid index builds a separate object from that entry's string, so later
    ''' edits here do not touch the COMPDATA entry. The fractions are not reset on that branch.
    ''' </summary>
    Friend Sub ResetSolidObj(ByRef ObjIndex As Integer)

        If GlobalMod.EXE_Mode = True Then
            On Error Resume Next
        End If

        If ObjIndex <= 0 Or ObjIndex > COMPDATA.NumSolidsObjs Then
            mvarFluidSolid = Nothing
            mvarFluidSolid = New CSolids
            SolidMassFraction = 0
            SolidVolFraction = 0
        Else
            mvarFluidSolid = Nothing
            mvarFluidSolid = New CSolids
            mvarFluidSolid.ParseSolidsString(COMPDATA.SolidsObj(ObjIndex).BuildSolidsString, 1)
        End If


    End Sub

    ''' <summary>
    ''' Sets the fixed unit set used for Bayer liquor, and a reference point of 50 deg. C and 100
    ''' kJ/kg for enthalpy.
    ''' </summary>
    Friend Sub SetBayerUnits()

        TemperatureUnits = "deg. C"
        DensityUnits = "gram/liter"
        ViscosityUnits = "centipoise"
        VaporPressureUnits = "kPa"
        SpecificHeatUnits = "kJ/kg-K"
        ThermalConductivityUnits = "W/m-K"
        RefTemp = 50.0#
        RefEnthalpy = 100.0#
        RefEnthalpyUnits = "kJ/kg"


    End Sub

End Class
