' The names under which CFluid reads the curve-fit types, property indexes and independent
' variables of a fluid record (see CUSTOM for the same values under the fluid editor's names).
Partial Module GlobalMod

    ' Curve-fit types whose constants a fluid record holds: the polynomial, the viscosity function
    ' and the vapour pressure function; and the raw data table, whose values it holds elsewhere.
    Friend Const CodeBaseFluidPropertyOption As Integer = CUSTOM.CT_Polynomial
    Friend Const CodeBaseStandardDataOption As Integer = CUSTOM.CT_Viscosity_Math
    Friend Const CodeBaseStandardDataOptionTemp As Integer = CUSTOM.CT_VP_Math
    Friend Const CodeBaseRawDataOption As Integer = CUSTOM.CT_Interp_XY

    Friend Const fluidPropertyIndex_Viscosity As Integer = CUSTOM.PT_Viscosity
    Friend Const fluidPropertyIndex_SpecificHeat As Integer = CUSTOM.PT_SpecificHeat
    Friend Const fluidPropertyIndex_ThermalConductivity As Integer = CUSTOM.PT_ThermalConductivity
    Friend Const fluidPropertyIndex_VaporPressure As Integer = CUSTOM.PT_VaporPressure
    Friend Const fluidPropertyIndex_BulkModulus As Integer = CUSTOM.PT_BulkModulus
    Friend Const fluidPropertyIndex_RigidityCoefficient As Integer = CUSTOM.PT_RigidityCoef
    Friend Const fluidPropertyIndex_YieldStress As Integer = CUSTOM.PT_YieldStress

    ' A fluid's independent variable (CFluid.IndependentVariableType, FluidIndVarText): temperature,
    ' solids concentration of a Newtonian slurry, solids concentration of a Bingham plastic.
    Friend Const CodeBaseTIndependent As Integer = CUSTOM.TempIndex
    Friend Const CodeBaseTPIndependent As Integer = CUSTOM.WPIndex
    Friend Const CodeBaseTXTCIndependent As Integer = CUSTOM.VpIndex

End Module
