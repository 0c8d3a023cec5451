''' <summary>The groups of the workspace (WkspGroups), 1-based, looked up by name and type.</summary>
Friend Class CGroupManager

    Private mvarGroups As New List(Of CGroup)

    Public ReadOnly Property NumGroups() As Integer
        Get
            Return mvarGroups.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As CGroup
        Get
            Return mvarGroups(Index - 1)
        End Get
    End Property

    Public Function AddGroup(ByVal Name As String, Optional ByVal GroupType As CGroup.grouptypeEnum = CGroup.grouptypeEnum.grouptypeGeneral) As CGroup
        Dim NewGroup As New CGroup With {.GroupName = Name, .GroupType = GroupType}
        mvarGroups.Add(NewGroup)
        Return NewGroup
    End Function

    ''' <summary>Index of the group of that name (case ignored) and type, or 0.</summary>
    Public Function GetGroupNameIndex(ByVal Name As String, ByVal GroupType As CGroup.grouptypeEnum) As Integer
        For i As Integer = 1 To mvarGroups.Count
            If String.Equals(Item(i).GroupName.Trim, Trim(Name), StringComparison.OrdinalIgnoreCase) AndAlso Item(i).GroupType = GroupType Then Return i
        Next
        Return 0
    End Function

    ''' <summary>Fills the list with the names of the groups of that type, each item holding its group index.</summary>
    Public Sub FillGroupNameList(ByVal List As AFTListBox, ByVal Unused As Integer, ByVal GroupType As CGroup.grouptypeEnum)
        List.BindStart()
        For i As Integer = 1 To mvarGroups.Count
            If Item(i).GroupType = GroupType Then List.AFTListAdd(Item(i).GroupName, i)
        Next
        List.BindEnd()
    End Sub

    ''' <summary>Replaces all groups with copies of the other manager's groups.</summary>
    Public Sub CopyMeFrom(ByVal OtherManager As CGroupManager)
        mvarGroups = New List(Of CGroup)
        For i As Integer = 1 To OtherManager.NumGroups
            Dim Copy As New CGroup
            Copy.CopyMeFrom(OtherManager(i))
            mvarGroups.Add(Copy)
        Next
    End Sub

End Class
