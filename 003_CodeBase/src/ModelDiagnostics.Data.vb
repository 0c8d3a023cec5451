''' <summary>
''' One finding of Model Diagnostics: the sub-source and test it belongs to, whether the test flagged
''' something, its impact and details, and the pipe or junction it names (none for model-wide tests).
''' </summary>
Friend Class DiagnosticInfo
    Friend ReadOnly DiagnosticSource As ModelDiagnostics.DiagnosticSourceEnum
    Friend ReadOnly DiagnosticTest As String
    Friend ReadOnly DiagnosticResult As Boolean
    Friend ReadOnly Impact As ModelDiagnostics.ImpactEnum
    Friend ReadOnly ResultsDetails As String
    Friend ReadOnly AttachedObjects As List(Of String)

    Friend Sub New(ByVal Source As ModelDiagnostics.DiagnosticSourceEnum, ByVal Test As String, ByVal Result As Boolean,
                   ByVal TestImpact As ModelDiagnostics.ImpactEnum, ByVal Details As String, ByVal ObjNameNumber As String)
        DiagnosticSource = Source
        DiagnosticTest = Test
        DiagnosticResult = Result
        Impact = TestImpact
        ResultsDetails = Details
        If ObjNameNumber <> "" Then AttachedObjects = New List(Of String) From {ObjNameNumber}
    End Sub
End Class

''' <summary>
''' The findings of Model Diagnostics by main source node, in the order the nodes were first used.
''' </summary>
Friend Class SourceList
    Implements IEnumerable(Of KeyValuePair(Of ModelDiagnostics.MainSourceNodesEnum, List(Of DiagnosticInfo)))

    Private ReadOnly Nodes As New List(Of KeyValuePair(Of ModelDiagnostics.MainSourceNodesEnum, List(Of DiagnosticInfo)))

    Private Function Findings(ByVal MainNode As ModelDiagnostics.MainSourceNodesEnum) As List(Of DiagnosticInfo)
        For Each Node In Nodes
            If Node.Key = MainNode Then Return Node.Value
        Next
        Return Nothing
    End Function

    Friend Sub Add(ByVal MainNode As ModelDiagnostics.MainSourceNodesEnum, ByVal Finding As DiagnosticInfo)
        Dim List As List(Of DiagnosticInfo) = Findings(MainNode)
        If List Is Nothing Then
            List = New List(Of DiagnosticInfo)
            Nodes.Add(New KeyValuePair(Of ModelDiagnostics.MainSourceNodesEnum, List(Of DiagnosticInfo))(MainNode, List))
        End If
        List.Add(Finding)
    End Sub

    ''' <summary>The highest impact among the node's findings; None when it has none.</summary>
    Friend Function GetHighestImpact(ByVal MainNode As ModelDiagnostics.MainSourceNodesEnum) As ModelDiagnostics.ImpactEnum
        GetHighestImpact = ModelDiagnostics.ImpactEnum.None
        Dim List As List(Of DiagnosticInfo) = Findings(MainNode)
        If List Is Nothing Then Exit Function
        For Each Finding In List
            If Finding.Impact > GetHighestImpact Then GetHighestImpact = Finding.Impact
        Next
    End Function

    Public Function GetEnumerator() As IEnumerator(Of KeyValuePair(Of ModelDiagnostics.MainSourceNodesEnum, List(Of DiagnosticInfo))) _
        Implements IEnumerable(Of KeyValuePair(Of ModelDiagnostics.MainSourceNodesEnum, List(Of DiagnosticInfo))).GetEnumerator
        Return Nodes.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Nodes.GetEnumerator()
    End Function
End Class

''' <summary>
''' The solution-control and pipe/junction settings that Model Diagnostics compares, and its checks of
''' the model as a whole. A new model's settings (CSolutionControl and SystemProperties as created)
''' are the defaults: relative tolerances, automatic relaxation, Gaussian elimination.
''' </summary>
Friend Module ModelCheckMod

    Friend Enum ToleranceTypeEnum As Integer
        Relative = 0
        Absolute = 1
    End Enum

    Friend Enum RelaxationTypeEnum As Integer
        Automatic = 0
    End Enum

    Friend Enum MatrixMethodEnum As Integer
        Gaussian = 0
    End Enum

    Friend Enum RoughnessTypeEnum As Integer
        Use_Absolute = 0
    End Enum

    Friend Enum TeeLossTypeEnum As Integer
        Simple = 0
    End Enum

    Friend Enum ViscosityModelEnum As Integer
        Newtonian = 0
    End Enum

    ''' <summary>The junction types (CJctCommon.JctType) the junction checks look at.</summary>
    Friend Enum JctTypeEnum As Integer
        Tee = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.TEE_AND_WYE
        CheckValve = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.CHECK_VALVE
        PumpCV = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP
    End Enum

    Friend Sub LoadSolutionCtrlPrefDefaults(ByRef SolutionDefaults As CSolutionControl)
        SolutionDefaults = New CSolutionControl
    End Sub

    ''' <summary>The system data a new model starts with.</summary>
    Friend Sub LoadSysDataDefaults(ByRef SystemDefaults As SystemProperties)
        SystemDefaults = New SystemProperties
    End Sub

    ''' <summary>
    ''' Whether the model can be run: it has pipes and junctions, every pipe is defined and every
    ''' junction's connections and properties are complete.
    ''' </summary>
    Friend Function CheckAllDefined(ByRef AllowExtendedResults As Boolean) As Boolean
        If MaxPipeIndex < 1 OrElse MaxJctIndex < 1 Then Return False
        For PipeIndex As Integer = 1 To MaxPipeIndex
            If Not PipeObj(PipeIndex).Defined Then Return False
        Next
        For JctIndex As Integer = 1 To MaxJctIndex
            Dim Specific As Object = JctObj(JctIndex).SpecificJunctionType
            If Specific Is Nothing Then Return False
            Specific.GetPropertyDefinedString(-2, 0, False, "") ' resets the definition list the checks append to
            If Not Specific.JctConnectionsOK(JctObj(JctIndex)) OrElse Not Specific.JctPropertiesOK(JctObj(JctIndex), AllowExtendedResults) Then Return False
        Next
        Return True
    End Function

End Module

''' <summary>A tee or wye junction's data: how its loss is modelled (TeeLossTypeEnum).</summary>
Friend Class CJctTeeWye
    Public LossType As Integer
End Class

''' <summary>A check valve junction's data: the forward velocity at which it closes.</summary>
Friend Class CJctCheckValve
    Public CloseVelocity As Single
End Class
