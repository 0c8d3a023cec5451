''' <summary>
''' Stand-in for the pipe-network program's solver module (host program): the solver is absent; the
''' error kept is the one the fluid property calculations report (a steam table failure).
''' </summary>
Friend Module SolveMod

    Friend Enum SolverErrorEnum As Integer
        NO_ERRORS = 0
        STMCALC_ERROR
    End Enum

    Friend SolverError As SolverErrorEnum

End Module
