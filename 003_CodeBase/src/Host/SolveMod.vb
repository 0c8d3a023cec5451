''' <summary>
''' Stand-in for the pipe-network program's solver module (host program): the solver is absent, so
''' it never reports an error.
''' </summary>
Friend Module SolveMod

    Friend Enum SolverErrorEnum As Integer
        NO_ERRORS = 0
    End Enum

    Friend ReadOnly Property SolverError As SolverErrorEnum
        Get
            Return SolverErrorEnum.NO_ERRORS
        End Get
    End Property

End Module
