''' <summary>
''' Stand-in for the pipe-network program's steady-state pipe results (host program): the output
''' parameters the NFPA report reads. The solver is absent: the pipe results are those its host
''' keeps (the host example's flows), the others stay 0, as WORKMOD's junction results.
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

    ''' <summary>The steady results the host keeps, by pipe index and output parameter.</summary>
    Friend ReadOnly SteadyPipeOutput As New Dictionary(Of KeyValuePair(Of Integer, Integer), Double)

    ''' <summary>Output value OutputID of the pipes, as kept; with no solver output they stay 0.</summary>
    Friend Sub GetPipeOutputVars(ByRef Values() As Double, ByVal OutputID As Integer, ByVal Units As String, ByVal PipeIndex As Integer,
                                 ByVal AllPipes As Boolean, ByVal Steady As Boolean, ByVal TimeIndex As Integer, ByVal Transient As Boolean, ByVal Version As Integer)
        Dim Value As Double
        If SteadyPipeOutput.TryGetValue(New KeyValuePair(Of Integer, Integer)(PipeIndex, OutputID), Value) Then Values(PipeIndex) = Value
    End Sub

    ''' <summary>A pipe's friction pressure drop in psi; with no solver output it is 0.</summary>
    Friend Function DP_PipeFriction(ByVal PipeIndex As Integer) As Single
        Return 0
    End Function

    ''' <summary>A pipe's pressure change from elevation in psi; with no solver output it is 0.</summary>
    Friend Function DP_PipeHydro(ByVal PipeIndex As Integer) As Single
        Return 0
    End Function

    ''' <summary>A junction's pressure loss in psi; with no solver output it is 0.</summary>
    Friend Function DP_Jct(ByVal JctIndex As Integer) As Single
        Return 0
    End Function

    ''' <summary>A junction's pressure change from elevation in psi; with no solver output it is 0.</summary>
    Friend Function DP_JctHydro(ByVal JctIndex As Integer) As Single
        Return 0
    End Function

    ''' <summary>Pump summary result OutputVar of the NumPumps pumps PumpJcts (from 1) into Values (from 1); with no solver output they stay 0.</summary>
    Friend Sub GetPumpSumOutputVars(ByVal NumPumps As Integer, ByVal PumpJcts() As Integer, ByRef Values() As Double, ByVal OutputVar As pumpsumOutputEnum, ByVal Units As String,
                                    ByVal Unused As Integer, ByRef HasLabel As Boolean, ByVal Steady As Boolean, ByVal TimeIndex As Integer, ByVal Transient As Boolean)
    End Sub

    ''' <summary>A result of a scenario's output file; no scenario has one, so it is the generic no-output flag.</summary>
    Friend Function GetSpecificDataFromTransFile(ByVal Scenario As Integer, ByVal ObjType As TransObjTypeEnum, ByVal ObjNumber As Integer, ByVal Parameter As Integer,
                                                 ByVal Time As Double, ByVal Station As Integer, ByVal ObjIndex As Integer) As Single
        Return CSng(GetSpecialOutputFlags(0))
    End Function

End Module
