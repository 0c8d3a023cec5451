''' <summary>The user's workspace preferences (WorkspacePref): icon size, pipe drawing mode and grid.</summary>
Friend Class CWorkspacePreferences
    Public JunctionIconSize As Integer = 32
    Public PipeDrawMode As Integer
    Public ShowGrid As Boolean
End Class
