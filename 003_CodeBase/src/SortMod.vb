''' <summary>
''' The model's objects sorted for lists: the junctions of one type in order of their numbers, and
''' how many junctions a type has.
''' </summary>
Friend Module SortMod

    Friend Enum sortsetEnum As Integer
        sortsetJctType
    End Enum

    Friend Function NumberOfComponentTypes(ByVal JctType As Integer) As Integer
        For JctIndex As Integer = 1 To MaxJctIndex
            If JctObj(JctIndex).JctType = JctType Then NumberOfComponentTypes += 1
        Next
    End Function

    ''' <summary>
    ''' Indexes(1 to SortedCount) receive the indexes of the objects in the sort set (for
    ''' sortsetJctType, the junctions of type SetValue) in order of their numbers.
    ''' </summary>
    Friend Sub SortedObjects(ByVal ObjType As objtypesEnum, ByVal SortSet As sortsetEnum, ByRef SortedCount As Integer, ByRef Indexes() As Integer, ByVal SetValue As Integer)
        Dim ByNumber As New SortedList(Of Integer, Integer)
        For JctIndex As Integer = 1 To MaxJctIndex
            If JctObj(JctIndex).JctType = SetValue Then ByNumber.Add(JctObj(JctIndex).Number, JctIndex)
        Next
        SortedCount = ByNumber.Count
        ReDim Indexes(SortedCount)
        For k As Integer = 1 To SortedCount
            Indexes(k) = ByNumber.Values(k - 1)
        Next
    End Sub

End Module
