' The preferred-units parameters that the editors' tables name, and the table size command.
Partial Module CompData

    ''' <summary>
    ''' The tables' parameters: TimeLarge indexes ParameterData.PreferredUnits (its unit family); the
    ''' flow and pressure parameters are the codes FlowParameterText and PressureParameterText name
    ''' (volumetric and mass flow, head and pressure as the pump curves use them).
    ''' </summary>
    Friend Enum ParameterEnum As Integer
        TimeLarge = UNIT_TYPE_TIME
        VolumetricFlowrate = 0
        MassFlowRate = 1
        FlowVelocity = 2
        ReducedVelocity = 3
        Head_Gradient = 2
        Pressure_Gradient = 3
        Pressure_Absolute = 4
    End Enum

    ''' <summary>Asks for the largest number of data points the table takes and sizes it to that many rows.</summary>
    Friend Sub ChangeMaxAllowedDataPoints(ByVal Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Owner As Form)
        Dim Answer As String = InputBox("Maximum number of data points:", Owner.Text, CStr(Grid.Rows - Grid.FixedRows))
        If Not IsNumeric(Answer) OrElse CInt(Answer) < 1 Then Exit Sub
        Grid.Rows = CInt(Answer) + Grid.FixedRows
    End Sub

End Module
