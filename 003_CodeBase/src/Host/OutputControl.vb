''' <summary>
''' Stand-in for the pipe-network program's Output Control (host program), the output parameters it
''' lists with their units. The host's output lists are absent here, so no listed unit falls out of
''' a unit system: the check finds nothing to change (0) and a change has nothing to reset.
''' </summary>
Module OUTPUT

    Friend Sub ChangeOutputControl(ByVal Unused As Boolean, ByVal ResetToDefaults As Boolean, ByVal CheckOnly As Boolean, ByVal UnitSystem As Integer, ByVal SIDefault As Boolean, ByRef Result As Integer)
        Result = 0
    End Sub

End Module
