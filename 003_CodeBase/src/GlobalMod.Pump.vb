Partial Module GlobalMod

    ''' <summary>The unit families of the pump curves' parameters (indexes into ParameterData.PreferredUnits).</summary>
    Friend Enum GlobalParameterEnum As Integer
        FlowParameter = UNIT_TYPE_FLOW_RATE_VOL
    End Enum

End Module

Partial Module GlobalMod

    ''' <summary>The unit families of the datasheet's values (indexes into ParameterData.PreferredUnits).</summary>
    Friend Enum ParameterTypeEnum As Integer
        PressureParameter = UNIT_TYPE_PRESSURE
    End Enum

    Friend Enum ParameterFunctionEnum As Integer
        Length = UNIT_TYPE_LENGTH
        Pressure = UNIT_TYPE_PRESSURE
        Power = UNIT_TYPE_POWER
    End Enum

    ''' <summary>The junction results (GetJctOutputVars' OutputID): 1 the static pressure.</summary>
    Friend Enum JUNCTIONVarEnum As Integer
        jctP = 1
    End Enum

    ''' <summary>The pump summary results (GetPumpSumOutputVars).</summary>
    Friend Enum pumpsumOutputEnum As Integer
        pumpsumDH = 1
        pumpsumOverallPower
        pumpsumNPSHA
    End Enum

End Module
