Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units

    'Unit family indexes into UnitFamily() and ParameterData.PreferredUnits() (the Load_*_Units routines use the same numbers)
    Friend Const UNIT_TYPE_LENGTH As Integer = 0
    Friend Const UNIT_TYPE_AREA As Integer = 1
    Friend Const UNIT_TYPE_VOLUME As Integer = 2
    Friend Const UNIT_TYPE_VELOCITY As Integer = 3
    Friend Const UNIT_TYPE_FLOW_RATE_VOL As Integer = 4
    Friend Const UNIT_TYPE_FLOW_RATE_MASS As Integer = 5
    Friend Const UNIT_TYPE_PRESSURE As Integer = 6
    Friend Const UNIT_TYPE_TEMPERATURE As Integer = 7
    Friend Const UNIT_TYPE_DENSITY As Integer = 8
    Friend Const UNIT_TYPE_POWER As Integer = 9
    Friend Const UNIT_TYPE_DIAMETER As Integer = 10
    Friend Const UNIT_TYPE_PRES_DIFF As Integer = 11
    Friend Const UNIT_TYPE_PRES_ABS As Integer = 12
    Friend Const UNIT_TYPE_DP_DL As Integer = 13
    Friend Const UNIT_TYPE_HEAT_FLUX As Integer = 14
    Friend Const UNIT_TYPE_CONDUCTIVITY As Integer = 15
    Friend Const UNIT_TYPE_SPEC_HEAT As Integer = 16
    Friend Const UNIT_TYPE_CONV_COEFF As Integer = 17
    Friend Const UNIT_TYPE_RESIST_COEFF As Integer = 18
    Friend Const UNIT_TYPE_VISCOSITY As Integer = 19
    Friend Const UNIT_TYPE_CURRENCY As Integer = 20
    Friend Const UNIT_TYPE_ENTHALPY As Integer = 21
    Friend Const UNIT_TYPE_PERCENT As Integer = 22
    Friend Const UNIT_TYPE_THERM_RES As Integer = 23
    Friend Const UNIT_TYPE_TIME As Integer = 24
    Friend Const UNIT_TYPE_SPECIFIC_VOLUME As Integer = 25
    Friend Const UNIT_TYPE_KINE_VISC As Integer = 26
    Friend Const UNIT_TYPE_SURFAC_TENS As Integer = 27
    Friend Const UNIT_TYPE_BETA As Integer = 28
    Friend Const UNIT_TYPE_HEAT_RATE As Integer = 29
    Friend Const UNIT_TYPE_TEMP_DIFF As Integer = 30
    Friend Const UNIT_TYPE_WT_PER_LENGTH As Integer = 31
    Friend Const UNIT_TYPE_MASS As Integer = 32
    Friend Const UNIT_TYPE_ENERGY As Integer = 33
    Friend Const UNIT_TYPE_HEAD_GRADIENT As Integer = 34
    Friend Const UNIT_TYPE_VALVE_CV As Integer = 35
    Friend Const UNIT_TYPE_ENTROPY As Integer = 36
    Friend Const UNIT_TYPE_U As Integer = 37

    'The same families under the names GetConversionFactor uses
    Friend Const UNIT_LENGTH As Integer = UNIT_TYPE_LENGTH
    Friend Const UNIT_AREA As Integer = UNIT_TYPE_AREA
    Friend Const UNIT_VOLUME As Integer = UNIT_TYPE_VOLUME
    Friend Const UNIT_VELOCITY As Integer = UNIT_TYPE_VELOCITY
    Friend Const UNIT_VOLUMETRIC_FLOW As Integer = UNIT_TYPE_FLOW_RATE_VOL
    Friend Const UNIT_MASS As Integer = UNIT_TYPE_FLOW_RATE_MASS
    Friend Const UNIT_DENSITY As Integer = UNIT_TYPE_DENSITY
    Friend Const UNIT_POWER As Integer = UNIT_TYPE_POWER
    Friend Const UNIT_DIAMETER As Integer = UNIT_TYPE_DIAMETER
    Friend Const UNIT_RELATIVE_ROUGHNESS As Integer = UNIT_TYPE_DP_DL
    Friend Const UNIT_HEAT_FLUX_DENSITY As Integer = UNIT_TYPE_HEAT_FLUX
    Friend Const UNIT_COEFFICIENT_OF_THERMAL_CONDUCTIVITY As Integer = UNIT_TYPE_CONDUCTIVITY
    Friend Const UNIT_SPECIFIC_HEAT As Integer = UNIT_TYPE_SPEC_HEAT
    Friend Const UNIT_THERMAL_CONDUCTIVITY As Integer = UNIT_TYPE_CONV_COEFF
    Friend Const UNIT_DYNAMIC_VISCOSITY As Integer = UNIT_TYPE_VISCOSITY
    Friend Const UNIT_CAPITAL_COST As Integer = UNIT_TYPE_CURRENCY
    Friend Const UNIT_ENTHALPY As Integer = UNIT_TYPE_ENTHALPY
    Friend Const UNIT_PERCENT As Integer = UNIT_TYPE_PERCENT
    Friend Const UNIT_FOULING_FACTOR As Integer = UNIT_TYPE_THERM_RES
    Friend Const UNIT_TIME As Integer = UNIT_TYPE_TIME
    Friend Const UNIT_TOTAL_POWER As Integer = UNIT_TYPE_HEAT_RATE
    Friend Const UNIT_TEMPERATURE_DIFF As Integer = UNIT_TYPE_TEMP_DIFF
    Friend Const UNIT_LINEAR_MASS_DENSITY As Integer = UNIT_TYPE_WT_PER_LENGTH
    Friend Const UNIT_MASS_CHARGE As Integer = UNIT_TYPE_MASS
    Friend Const UNIT_UNITLESS As Integer = UNIT_TYPE_HEAD_GRADIENT

    Friend Const BASE_AREA_FAMILY As Integer = UNIT_TYPE_AREA
    Friend Const NumUnitsFamilies As Integer = 38
    Friend Const UNIT_FAMILY_COUNT As Integer = NumUnitsFamilies
    Friend Const FUNCTION_COUNT As Integer = NumUnitsFamilies

    'Unit systems, as in unitsystemEnum (CUnitFamily keeps one default unit per system)
    Friend Const UNIT_OPTION_NONE As Integer = unitsystemEnum.unitsystemBoth
    Friend Const UNIT_OPTION_ENG As Integer = unitsystemEnum.unitsystemEnglish
    Friend Const UNIT_OPTION_METRIC As Integer = unitsystemEnum.unitsystemMetric

    'Source of a unit: built in (DIR_STD) or loaded from a units file
    Friend Const DIR_STD As Integer = unitsourceEnum.unitsourceApplication

    'Status of a unit type or family
    Friend Const DELETED_UNIT_STATUS As Integer = 0
    Friend Const NORMAL_UNIT_STATUS As Integer = 1
    Friend Const DISABLED_UNIT_STATUS As Integer = 2
    Friend Const ACTIVE As Integer = NORMAL_UNIT_STATUS

    Friend Const SECSPERDAY As Double = 86400

    Friend Enum UnitFamilies
        SpringConstant = -3     'not a family of this program
        WeightflowStiffness = -2 'not a family of this program
        Pressure = UNIT_TYPE_PRESSURE
        Temperature = UNIT_TYPE_TEMPERATURE
        Density = UNIT_TYPE_DENSITY
    End Enum

    Friend Enum TUnitState
        Visible = NORMAL_UNIT_STATUS
    End Enum

End Module
