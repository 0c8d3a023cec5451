''' <summary>
''' Stand-in for the pipe-network program's workspace window (host program), with its diagram's
''' pipe drawing style.
''' </summary>
Friend Class WorkspaceForm
    Public Name As String = "FORMWorkspace"
    Public DiagramWS As New AFTDiagram
End Class

''' <summary>Stand-in for the host's workspace diagram control: only its pipe drawing style and grid.</summary>
Friend Class AFTDiagram
    Friend Enum AFTPipeDrawStyleEnum As Integer
        line = 0
        Isometric = 1
    End Enum
    Public AFTPipeDrawStyle As AFTPipeDrawStyleEnum
    Public ShowGrid As Boolean
End Class

''' <summary>Stand-in for the host workspace's view settings: pipe drawing style and grid.</summary>
Friend Structure WorkspaceInfo
    Dim PipeDrawStyle As AFTDiagram.AFTPipeDrawStyleEnum
    Dim ShowGrid As Boolean
End Structure

''' <summary>The host's workspace view calls (host program): they set the stand-in diagram.</summary>
Partial Module WORKMOD

    Friend Sub SetShowGrid(ByVal Show As Boolean)
        FORMWorkspace.DiagramWS.ShowGrid = Show
    End Sub

    ''' <summary>Applies the workspace preferences to Diagram; WSNew is the view they give.</summary>
    Friend Sub UpdateViewSettings(ByVal Pref As CWorkspacePreferences, ByVal Diagram As AFTDiagram, ByRef WSNew As WorkspaceInfo, ByVal Redraw As Boolean)
        WSNew.ShowGrid = Pref.ShowGrid
        WSNew.PipeDrawStyle = If(Pref.PipeDrawMode = PipeDrawModeEnum.Isometric, AFTDiagram.AFTPipeDrawStyleEnum.Isometric, AFTDiagram.AFTPipeDrawStyleEnum.line)
        Diagram.ShowGrid = WSNew.ShowGrid
        Diagram.AFTPipeDrawStyle = WSNew.PipeDrawStyle
    End Sub

End Module
