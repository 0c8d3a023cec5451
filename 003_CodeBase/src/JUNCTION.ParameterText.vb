''' <summary>The names of the pump curves' parameters, as axis titles (Form 0) and series names (Form 1).</summary>
Partial Module JUNCTION

    ''' <summary>The flow parameter (ParameterEnum): 0 volumetric flow, 1 mass flow, velocity, reduced velocity (8V/D).</summary>
    Friend Function FlowParameterText(ByVal FlowType As Integer, ByVal Form As Integer) As String
        Select Case FlowType
            Case ParameterEnum.MassFlowRate : Return "Mass Flow Rate"
            Case ParameterEnum.FlowVelocity : Return "Velocity"
            Case ParameterEnum.ReducedVelocity : Return "Reduced Velocity (8V/D)"
            Case Else : Return "Volumetric Flow Rate"
        End Select
    End Function

    ''' <summary>
    ''' The pressure parameter (0 head, 1 pressure, or a gradient or wall shear stress of ParameterEnum);
    ''' Rise 0 names the rise across the pump; NPSH the required suction head (pressure).
    ''' </summary>
    Friend Function PressureParameterText(ByVal PressureType As Integer, ByVal Rise As Integer, ByVal Form As Integer, ByVal NPSH As Boolean) As String
        Select Case PressureType
            Case ParameterEnum.Head_Gradient : Return "Head Gradient"
            Case ParameterEnum.Pressure_Gradient : Return "Pressure Gradient"
            Case ParameterEnum.Pressure_Absolute : Return "Wall Shear Stress"
        End Select
        If NPSH Then Return If(PressureType = 1, "NPSPR", "NPSHR")
        Return If(PressureType = 1, "Pressure", "Head") & If(Rise = 0, " Rise", "")
    End Function

    ''' <summary>The flow parameter whose FlowParameterText is Text; -1 for none.</summary>
    Friend Function GetFlowTypeFromText(ByVal Text As String) As Integer
        For FlowType As Integer = ParameterEnum.VolumetricFlowrate To ParameterEnum.ReducedVelocity
            If FlowParameterText(FlowType, 0) = Text Then Return FlowType
        Next
        Return -1
    End Function

    ''' <summary>The pressure parameter whose PressureParameterText (no rise) is Text; -1 for none.</summary>
    Friend Function GetPressureTypeFromText(ByVal Text As String) As Integer
        For PressureType As Integer = 0 To ParameterEnum.Pressure_Absolute
            If PressureParameterText(PressureType, 2, 0, False) = Text Then Return PressureType
        Next
        Return -1
    End Function

    ''' <summary>The power parameter: 0 efficiency, 1 power.</summary>
    Friend Function EfficiencyParameterText(ByVal PowerType As Integer, ByVal Form As Integer) As String
        Return If(PowerType = 1, "Power", "Efficiency")
    End Function

End Module
