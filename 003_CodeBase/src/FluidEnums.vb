''' <summary>
''' The fluid property choices that FLUID, CFluid and the fluid dialogs select on.
''' </summary>
Friend Enum StateModelEnum
    StateModelZConstant
    StateModelIdealGas
    StateModelTable
    StateModelRedlichKwong
    StateModelThreeParameter
    StateModelSteamTables
    StateModelTornevia
    StateModelRefProp
End Enum

''' <summary>The slurry mode of the model (WORKMOD.SlurryMode).</summary>
Friend Enum slurrymodeEnum
    slurrymodeNone
    slurrymodeSettling
    slurrymodeJalbelia
End Enum

''' <summary>SystemData.SlurryCalcMethod.</summary>
Friend Enum slurrycalcEnum
    slurrycalcMinimal
    slurrycalcSimplified
    slurrycalcDetailed
End Enum

''' <summary>CFluid.FluidType: the numbers CFluid's property calculations select on (1 and 5 from
''' the fluid's own data, 2 and 3 Tornevia, 4 steam, 6 and 7 REFPROP; 5 is a Bayer liquor).</summary>
Friend Enum FluidTypeEnum
    fluidtypeStandard = 0
    fluidtypeUser = 1
    fluidtypeTorneviaLiquid = 2
    fluidtypeTorneviaGas = 3
    fluidtypeSteam = 4
    fluidtypeBayer = 5
    fluidtypeRefPropLiquid = 6
    fluidtypeRefPropvapor = 7
    fluidtypeTorneviaMixture = 8
    fluidtypeThermalMixture = 9
    ' the same numbers under the names of the system properties dialog
    Unspecified_Fluid = 0
    Fluid_Database = 1
    FluidTypeCustom = 1
    Tornevia_Database = 2
    FluidTypeTornevia = 2
    Tornevia_Mixture = 3
    FluidTypeMulti = 3
    ASME_Stream_Tables = 4
    FluidTypeLDB = 5
    Refprop_Database = 6
    FluidTypePureFluid = 6
    FluidTypeRefProp = 6
    Refprop_Mixture = 7
    FluidTypeMixture = 7
    Ideal_Gas = 10
    ASPEN_OneBPFlash = 11
End Enum

''' <summary>SystemData.DatabaseSource: the fluid database the project's properties come from.</summary>
Friend Enum DatabaseEnum
    Tornevia = 1
    REFPROP = 2
End Enum

''' <summary>SystemData.AmbientPressureVariation.</summary>
Friend Enum AmbientPressureVariationEnum
    ConstantPressure
    SubZeroDensity
    UseTable
End Enum

''' <summary>Heat transfer correlations: inside a pipe (0 and 1) and outside it (0 forced, 1 and 2 free).</summary>
Friend Enum ForcedConvectionCorrelations
    DittusBoelter = 0
    Gnielinski = 1
    ChurchillBernstein = 0
End Enum

Friend Enum FreeConvectionCorrelations
    ChurchillChuHorizontal = 1
    ChurchillChuVertical = 2
End Enum

''' <summary>CFluid.IndependentVariableType when the fluid's data is a constant value.</summary>
Friend Enum CollectionOrTableTypeEnum
    COTConstantValue = 0
End Enum

''' <summary>CViscosityModel.ViscosityModel of the system's slurry viscosity.</summary>
Friend Enum ViscIndex
    viscosityConstant
    viscosityPowerLaw
    viscosityNewtonianArrhenius
    viscosityBinghamPlastic
    viscosityHerschel
    viscosityRBA
    viscosityMixtureEquation
End Enum
