Partial Module GlobalMod

    ''' <summary>The unit families of the pump curves' parameters (indexes into ParameterData.PreferredUnits).</summary>
    Friend Enum GlobalParameterEnum As Integer
        FlowParameter = UNIT_TYPE_FLOW_RATE_VOL
    End Enum

End Module
