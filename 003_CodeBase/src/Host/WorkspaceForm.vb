''' <summary>
''' Stand-in for the pipe-network program's workspace window (host program), with its diagram's
''' pipe drawing style.
''' </summary>
Friend Class WorkspaceForm
    Public Name As String = "FORMWorkspace"
    Public DiagramWS As New AFTDiagram
End Class

''' <summary>Stand-in for the host's workspace diagram control: only its pipe drawing style.</summary>
Friend Class AFTDiagram
    Friend Enum AFTPipeDrawStyleEnum As Integer
        line = 0
        Isometric = 1
    End Enum
    Public AFTPipeDrawStyle As AFTPipeDrawStyleEnum
End Class
