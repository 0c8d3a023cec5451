''' <summary>
''' Stand-in for the pipe-network program's steady-state pipe results (host program): the output
''' parameters the NFPA report reads. The solver is absent, so, as WORKMOD's junction results, no
''' pipe output values are kept and they stay 0.
''' </summary>
Friend Module OutputVars

    Friend Enum PipeOutputParameters As Integer
        OUT_PIPE_P2
        OUT_PIPE_PD2
        OUT_PIPE_PV
        OUT_PIPE_PF_EL
        OUT_PIPE_Q_AVG
    End Enum

    Friend Enum JctOutputParameters As Integer
        OUT_JCT_EQIV_LEN
    End Enum

    ''' <summary>Output value OutputID of the pipes; with no solver output they stay 0.</summary>
    Friend Sub GetPipeOutputVars(ByRef Values() As Double, ByVal OutputID As Integer, ByVal Units As String, ByVal PipeIndex As Integer,
                                 ByVal AllPipes As Boolean, ByVal Steady As Boolean, ByVal TimeIndex As Integer, ByVal Transient As Boolean, ByVal Version As Integer)
    End Sub

End Module
