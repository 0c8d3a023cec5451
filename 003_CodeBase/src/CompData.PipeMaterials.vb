''' <summary>
''' The pipe material library of the pipe-network program: materials, their sizes and the types
''' (schedules) of each size with the inner diameter. The library's data files belong to the host
''' program and are not in this code base, so it holds no materials: pipes are user specified.
''' </summary>
Partial Module CompData

    Friend NumberOfPipeMaterials As Integer
    ''' <summary>The materials, 1 to NumberOfPipeMaterials.</summary>
    Friend PipeMaterialList() As CPipeMaterial

    ''' <summary>
    ''' Fills List with "(User Specified)" (value 0) when AddUserSpecified, then each material of the
    ''' library under its position in PipeMaterialList.
    ''' </summary>
    Friend Sub LoadPipeMaterialsIntoList(ByVal List As AFTComboBox, ByVal AddUserSpecified As Boolean, ByVal Unused1 As Boolean, ByVal Unused2 As Boolean)
        List.BindStart()
        If AddUserSpecified Then List.AFTListAdd("(User Specified)", 0)
        For Index As Integer = 1 To NumberOfPipeMaterials
            List.AFTListAdd(PipeMaterialList(Index).Name, Index)
        Next
        List.BindEnd()
    End Sub

End Module

Friend Class CPipeMaterial
    Friend Name As String
    Friend NumSizes As Integer
    ''' <summary>1 to NumSizes.</summary>
    Friend PipeSize() As CPipeSize
End Class

Friend Class CPipeSize
    Friend Name As String
    Friend NumTypes As Integer
    ''' <summary>1 to NumTypes.</summary>
    Friend PipeType() As CPipeType
End Class

Friend Class CPipeType
    Friend Name As String
    Friend ID As Single
    Friend IDUnits As String
End Class
