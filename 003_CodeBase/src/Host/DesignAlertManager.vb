''' <summary>
''' Stand-in for the pipe-network program's design alert manager (host program): the model's
''' design alert sets, by set ID and name, that a junction editor lists for the user to tick.
''' </summary>
Friend Class CDesignAlertManager
    Public ReadOnly SetIDs As New List(Of Integer)
    Public ReadOnly Names As New List(Of String)

    ''' <summary>The 1-based index of the set with SetID; 0 when there is none.</summary>
    Public Function GetDAIndexFromSetID(ByVal SetID As Integer) As Integer
        Return SetIDs.IndexOf(SetID) + 1
    End Function

    ''' <summary>Lists the design alert sets, each with its set ID, none ticked.</summary>
    Public Sub FillDesignAlertCheckedList(ByVal List As RENVEVIACheckedListBox, ByVal Version As Integer, Optional ByVal Unused As Boolean = False)
        List.BindStart()
        For I As Integer = 0 To SetIDs.Count - 1
            List.RENVEVIAListAdd(Names(I), SetIDs(I))
        Next
        List.BindEnd()
    End Sub
End Class

''' <summary>
''' Stand-in for the host's design alert manager window: it shows the design alert sets; sets are
''' defined in the host program.
''' </summary>
Friend Class DesignAlertMgrFrm
    Inherits Form
    Public HideObjectList As Boolean

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Text = "Design Alert Manager"
        Dim Sets As New ListBox With {.Dock = DockStyle.Fill}
        Sets.Items.AddRange(DesignAlertMgr.Names.ToArray())
        Controls.Add(Sets)
        MyBase.OnLoad(e)
    End Sub
End Class
