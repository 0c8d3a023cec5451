''' <summary>
''' The pump junction type's data as the raw data manager and the pump dialogs reach it: its
''' configurations (1-based), each naming the raw data file of its curve.
''' </summary>
Friend Class CJctPump

    Public PressureUnits As String = "None"
    ''' <summary>0: the pump's curves (configurations); 1: a fixed design flow or head (DesignFlowHead).</summary>
    Public PumpType As Integer
    Public CloseVelocity As Single
    Public DesignFlowHead As Double
    Public DesignFlowHeadUnits As String = "None"
    ''' <summary>What the curves give: flow (0 volumetric, 1 mass), pressure (0 head, 1 pressure), power (0 efficiency, 1 power).</summary>
    Public FlowType As Integer
    Public FlowUnits As String = "None"
    Public PressureType As Integer
    Public PowerType As Integer
    Public PowerUnits As String = "None"
    ''' <summary>The configuration in use (from 1).</summary>
    Public CurrentConfig As Integer = 1
    Private mvarPumpConfig As New List(Of CPumpConfiguration)

    Public ReadOnly Property NumConfigs() As Integer
        Get
            Return mvarPumpConfig.Count
        End Get
    End Property

    Public ReadOnly Property PumpConfig(ByVal Index As Integer) As CPumpConfiguration
        Get
            Return mvarPumpConfig(Index - 1)
        End Get
    End Property

    Public Function AddConfig() As CPumpConfiguration
        mvarPumpConfig.Add(New CPumpConfiguration)
        Return mvarPumpConfig(mvarPumpConfig.Count - 1)
    End Function

    Public Sub AddPumpConfig()
        AddConfig()
    End Sub

    Public Sub ClearConfigs()
        mvarPumpConfig.Clear()
    End Sub

    ''' <summary>
    ''' Copies the other pump junction's configurations; a negative ConfigIndex copies only
    ''' configuration -ConfigIndex, onto this pump's configuration of that index.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByVal OtherJct As CJctCommon, Optional ByVal ConfigIndex As Integer = 0)
        Dim Other As CJctPump = OtherJct.JPump
        PressureUnits = Other.PressureUnits
        If ConfigIndex < 0 Then
            PumpConfig(-ConfigIndex).RawDataFileName = Other.PumpConfig(-ConfigIndex).RawDataFileName
            Exit Sub
        End If
        mvarPumpConfig.Clear()
        For i As Integer = 1 To Other.NumConfigs
            AddConfig().RawDataFileName = Other.PumpConfig(i).RawDataFileName
        Next
    End Sub

End Class
