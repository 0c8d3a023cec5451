''' <summary>
''' Stand-ins for the pipe-network program's workspace, input and output windows (host program) that
''' the system properties dialog calls after OK: there are no such windows here, so nothing is to be
''' cleared or refilled; the workspace refresh flag is kept.
''' </summary>
Friend Module WorkspaceHost

    ''' <summary>Set when the workspace lists must be refilled when the model data window is next shown.</summary>
    Friend WorkspaceChangeFlag As Boolean

    Friend Sub FormInputFillData()
    End Sub

    Friend Sub UpdateWorkspaceLabels(ByVal ObjectType As Integer)
    End Sub

    Friend Sub FillGeneralList()
        WorkspaceChangeFlag = False
    End Sub

    ''' <summary>The pipes' fluids changed with the kind of property variation: the workspace lists need refilling.</summary>
    Friend Sub VarFluidChange()
        WorkspaceChangeFlag = True
    End Sub

    ''' <summary>The host's output parameter lists of a settling slurry (steady and transient).</summary>
    Friend SlurryOutputParams As New List(Of Integer)
    Friend SlurryTransOutputParams As New List(Of Integer)

    Friend Sub ChangeSlurryOutputParameters(ByVal OutputParams As List(Of Integer))
    End Sub

End Module
