''' <summary>
''' Stand-in for the pipe-network program's cost data window (host program), where costs from the
''' cost databases are applied to a junction (JctObj(0) while an editor is open). No cost database
''' is loaded here, so it applies none and answers Cancel.
''' </summary>
Friend Class CostApplyMgrForm
    Inherits Form
    Private ObjType As Integer
    Private ObjIndex As Integer

    Public Sub SetupForm(ByVal ObjectType As Integer, ByVal Index As Integer)
        ObjType = ObjectType
        ObjIndex = Index
    End Sub

    Public Overloads Function ShowDialog(ByVal Owner As IWin32Window) As DialogResult
        Return DialogResult.Cancel
    End Function
End Class

''' <summary>Stand-in for the host's optimization module: its cost settings.</summary>
Module Optimization
    Friend Enum optobjCategoryEnum As Integer
        optobjCatMonetary = 0
    End Enum

    Friend Structure CostSettingsType
        Public CostDataType As optobjCategoryEnum
    End Structure

    Friend CostSettings As CostSettingsType
End Module
