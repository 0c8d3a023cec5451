''' <summary>The names of the pump curves' parameters, as axis titles (Form 0) and series names (Form 1).</summary>
Partial Module JUNCTION

    ''' <summary>The flow parameter: 0 volumetric flow, 1 mass flow.</summary>
    Friend Function FlowParameterText(ByVal FlowType As Integer, ByVal Form As Integer) As String
        Return If(FlowType = 1, "Mass Flow Rate", "Volumetric Flow Rate")
    End Function

    ''' <summary>The pressure parameter (0 head, 1 pressure); Rise 0 names the rise across the pump; NPSH the required suction head (pressure).</summary>
    Friend Function PressureParameterText(ByVal PressureType As Integer, ByVal Rise As Integer, ByVal Form As Integer, ByVal NPSH As Boolean) As String
        If NPSH Then Return If(PressureType = 1, "NPSPR", "NPSHR")
        Return If(PressureType = 1, "Pressure", "Head") & If(Rise = 0, " Rise", "")
    End Function

    ''' <summary>The power parameter: 0 efficiency, 1 power.</summary>
    Friend Function EfficiencyParameterText(ByVal PowerType As Integer, ByVal Form As Integer) As String
        Return If(PowerType = 1, "Power", "Efficiency")
    End Function

End Module
