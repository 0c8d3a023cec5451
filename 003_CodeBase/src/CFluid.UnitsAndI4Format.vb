' Maps each fluid property type to its own units string and curve-fit code through two indexed
' properties, so callers read or write a property's settings by passing its type. It also detects
' a raw data set laid out as four Y groups whose last two carry density units, and rebuilds it
' into a six-group layout. IsI4FluidFormat is the gate: CheckandConvertI4Fluid rebuilds
' mvarRawDataSet only when that test passes, then copies the new layout back into the same object.
Option Strict Off
Option Explicit On

Partial Friend Class CFluid

    '---------------------------------------------------------------
    Friend Enum conctypeEnum
        ''' <summary>
        ''' Each member has an explicit number, so reordering the members never changes which
        ''' integer stands for which one.
        ''' </summary>
        conctypeGramsPerLiter = 0
        conctypeVolFraction = 1
        conctypeMassFraction = 2
        conctypeSolidsRatio = 3
    End Enum


    ''' <summary>
    ''' Each enum member selects one backing field. A type with no case reads back as Nothing and is
    ''' silently ignored on write, so adding a property type means adding a case to both the Get and
    ''' the Set.
    ''' </summary>
    Friend Property PropertyUnits(ByVal PropertyType As fluidPropertyTypeEnum) As String
        Get
            Select Case PropertyType

                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    Return BulkModulusUnits
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    Return ThermalConductivityUnits
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    Return DensityUnits

                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    Return DensityTableUnits
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    Return EnthalpyUnits
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    Return RigidityCoefUnits
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    Return SpecificHeatUnits
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    Return VaporPressureUnits
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    Return ViscosityUnits
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    Return YieldStressUnits

            End Select
        End Get
        Set(ByVal Value As String)
            Select Case PropertyType

                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    BulkModulusUnits = Value
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    ThermalConductivityUnits = Value
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    DensityUnits = Value

                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    DensityTableUnits = Value
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    EnthalpyUnits = Value
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    RigidityCoefUnits = Value
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    SpecificHeatUnits = Value
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    VaporPressureUnits = Value
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    ViscosityUnits = Value
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    YieldStressUnits = Value
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Follows the same pattern as PropertyUnits for the integer curve-fit code kept per property.
    ''' A type with no case reads as 0, the Integer default, and a write to it is dropped.
    ''' </summary>
    Friend Property CurveFitType(ByVal PropertyType As fluidPropertyTypeEnum) As Integer
        Get
            Select Case PropertyType

                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    Return mvarBulkModulusCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    Return mvarThermalConductivityCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    Return mvarDensityCurveFitType

                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    Return mvarDensityTableCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    Return mvarEnthalpyCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    Return mvarRigidityCoefCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    Return mvarSpecificHeatCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    Return mvarVaporPressureCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    Return mvarViscosityCurveFitType
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    Return mvarYieldStressCurveFitType

            End Select
        End Get
        Set(ByVal Value As Integer)
            Select Case PropertyType
                Case fluidPropertyTypeEnum.fluidPropertyBulkModulus
                    mvarBulkModulusCurveFitType = Value

                Case fluidPropertyTypeEnum.fluidPropertyConductivity
                    mvarThermalConductivityCurveFitType = Value
                Case fluidPropertyTypeEnum.fluidPropertyDensity
                    mvarDensityCurveFitType = Value
                Case fluidPropertyTypeEnum.fluidPropertyDensityTable
                    mvarDensityTableCurveFitType = Value
                Case fluidPropertyTypeEnum.fluidPropertyEnthalpy
                    mvarEnthalpyCurveFitType = Value
                Case fluidPropertyTypeEnum.fluidPropertyRigidityCoef
                    mvarRigidityCoefCurveFitType = Value

                Case fluidPropertyTypeEnum.fluidPropertySpecificHeat
                    mvarSpecificHeatCurveFitType = Value
                Case fluidPropertyTypeEnum.fluidPropertyVaporPressure
                    mvarVaporPressureCurveFitType = Value
                Case fluidPropertyTypeEnum.fluidPropertyViscosity
                    mvarViscosityCurveFitType = Value
                Case fluidPropertyTypeEnum.fluidPropertyYieldStress
                    mvarYieldStressCurveFitType = Value
            End Select
        End Set
    End Property

    Friend Sub CheckandConvertI4Fluid()
        If IsI4FluidFormat() Then

            ' The new layout is built in a separate set because the loop must still read the old
            ' groups 3 and 4 while it fills the new slots.
            Dim TempRaw As New CRawDataSet
            With TempRaw
                .RefKey = mvarRawDataSet.RefKey
                .RefObjType = mvarRawDataSet.RefObjType
                ' Old groups 1 and 2 keep their slots, slots 3 and 4 are new, and old groups 3 and
                ' 4 shift up by two. For example, the old YUnits(3) becomes YUnits(5) and the old
                ' YUnits(4) becomes YUnits(6).
                .ResetNumYGroups(6)
                .XUnits = mvarRawDataSet.XUnits
                .YUnits(1) = mvarRawDataSet.YUnits(1)
                .YUnits(2) = mvarRawDataSet.YUnits(2)
                ' The two new slots have no source data, so they are labelled "None" here and
                ' filled with zeros in the loop.
                .YUnits(3) = "None"
                .YUnits(4) = "None"
                .YUnits(5) = mvarRawDataSet.YUnits(3)
                .YUnits(6) = mvarRawDataSet.YUnits(4)
                Dim i As Integer
                Dim dummy As Integer
                For i = 1 To mvarRawDataSet.NumDataPoints
                    ' Each source point adds one value to every one of the six groups at the same
                    ' X, so all six groups end up with as many points as the source had. Only this
                    ' first call passes 0 as the fourth argument; the other five pass -1.
                    dummy = .AddXYData(mvarRawDataSet.XValue(i), mvarRawDataSet.YValue(i, 1), 1, 0, False)
                    dummy = .AddXYData(mvarRawDataSet.XValue(i), mvarRawDataSet.YValue(i, 2), 2, -1, False)
                    ' These zero placeholders keep groups 3 and 4 the same length as the real
                    ' groups.
                    dummy = .AddXYData(mvarRawDataSet.XValue(i), 0, 3, -1, False)
                    dummy = .AddXYData(mvarRawDataSet.XValue(i), 0, 4, -1, False)
                    dummy = .AddXYData(mvarRawDataSet.XValue(i), mvarRawDataSet.YValue(i, 3), 5, -1, False)
                    dummy = .AddXYData(mvarRawDataSet.XValue(i), mvarRawDataSet.YValue(i, 4), 6, -1, False)
                Next i
            End With
            ' mvarRawDataSet is not reassigned, so any other code holding this object sees the
            ' converted data. If the copied set then reports six Y groups, the four-group test in
            ' IsI4FluidFormat fails, and a repeated call changes nothing.
            mvarRawDataSet.CopyMeFrom(TempRaw)
        End If
    End Sub

    Friend Function IsI4FluidFormat() As Boolean
        'so far only densitytable is relevant to i4->sed format development
        If FluidType = 1 And Not (IndependentVariableType = 2) Then
            ' The checks are nested because VB's And evaluates both operands. Testing for Nothing
            ' first keeps NumYGroups and YUnits from being read on a missing set.
            If Not mvarRawDataSet Is Nothing Then
                ' Only exactly four Y groups qualify, so a set already in the six-group layout is
                ' rejected here.
                If mvarRawDataSet.NumYGroups = 4 Then
                    ' Both units strings must be known before they are tested for their family.
                    If UnitsExist(mvarRawDataSet.YUnits(3)) And UnitsExist(mvarRawDataSet.YUnits(4)) Then

                        Dim ans1 As Boolean

                        ans1 = IsUnitsInFamily(UnitFamilies.Density, mvarRawDataSet.YUnits(3))
                        Dim ans2 As Boolean = IsUnitsInFamily(UnitFamilies.Density, mvarRawDataSet.YUnits(4))

                        ' Both columns must be density units. For example, density in group 3 with
                        ' an unrelated unit in group 4 gives False.
                        If ans1 And ans2 Then
                            IsI4FluidFormat = True
                            Exit Function
                        End If

                    End If
                End If
            End If
        End If
        ' Any check that fails falls through to this line, so the result is False unless every
        ' condition above holds.
        Return False
    End Function

End Class
