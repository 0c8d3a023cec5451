''' <summary>
''' The workspace groups (WkspGroups): the general groups in a list and, for the one selected, the
''' pipes and junctions it holds. The create, rename and delete buttons are for the host's own
''' editing; the fluid groups dialog opens it to look only, with those buttons disabled.
''' </summary>
Friend Class GroupManagerForm

    ''' <summary>
    ''' Fills the group list, selects group GroupIndex (a WkspGroups index; -1 the first) and shows
    ''' the form modally.
    ''' </summary>
    Friend Sub SetUpGroupManagerForm(ByVal Unused As Boolean, ByVal GroupIndex As Integer)
        WkspGroups.FillGroupNameList(LST_Groups, 0, CGroup.grouptypeEnum.grouptypeGeneral)
        If LST_Groups.Items.Count > 0 Then LST_Groups.SelectedIndex = 0
        If GroupIndex > 0 Then LST_Groups.AFTListSetSelectedItem(GroupIndex)
        ShowDialog()
    End Sub

    Private Sub LST_Groups_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LST_Groups.SelectedIndexChanged
        LST_Members.Items.Clear()
        If LST_Groups.SelectedIndex < 0 Then Exit Sub
        With WkspGroups(LST_Groups.AFTListSelectedValue())
            For Each Pipe As Integer In .PipeList
                LST_Members.Items.Add(PipeObj(Pipe).NumberAndName())
            Next
            For Each Jct As Integer In .JctList
                LST_Members.Items.Add(JctObj(Jct).NumberAndName())
            Next
        End With
    End Sub

End Class
