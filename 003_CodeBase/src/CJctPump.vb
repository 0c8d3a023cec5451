''' <summary>
''' The pump junction type's data as the raw data manager and the pump dialogs reach it: its
''' configurations (1-based), each naming the raw data file of its curve.
''' </summary>
Friend Class CJctPump

    Public PressureUnits As String = "None"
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
