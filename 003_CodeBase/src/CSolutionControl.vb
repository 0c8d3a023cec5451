''' <summary>
''' The solver's control settings (SolutionData): convergence tolerances of pressure, flow,
''' temperature/enthalpy and concentration (each relative or absolute by its type), relaxation,
''' iteration limits, balances, matrix method, thermal sections and the units of the limits.
''' </summary>
Friend Class CSolutionControl
    Public PressureType As Integer
    Public RelPressure As Single
    Public AbsPressure As Single
    Public FlowType As Integer
    Public RelFlow As Single
    Public AbsFlow As Single
    Public TemperatureEnthalpyType As Integer
    Public RelTemperatureEnthalpy As Single
    Public AbsTemperatureEnthalpy As Single
    Public ConcentrationType As Integer
    Public RelConcentration As Single
    Public AbsConcentration As Single
    Public RelaxationType As Integer
    Public PressureRelaxation As Single
    Public FlowRelaxation As Single
    Public MaxIterations As Integer
    Public MaxIterBetweenFlowChangeLowering As Integer
    Public FlowBalance As Integer
    Public EnergyBalance As Integer
    Public MatrixMethod As Integer
    Public NumPipeThermSections As Integer
    Public NumHEXThermSections As Integer
    Public MaxMinPressureLimitUnits As String = "None"
    Public MaxMinTemperatureLimitUnits As String = "None"
End Class
