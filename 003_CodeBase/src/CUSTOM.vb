''' <summary>
''' The custom fluid database: fluids the user defines (curve-fit standard fluids, Bayer liquors)
''' kept in text files, one file a database (DatabaseObj). A file holds a section heading, the
''' line "Number = n" and one line a fluid, the fluid's own data string (CFluid.BuildData), which
''' CFluid.SetUpCustomData reads back. All the files' fluids are listed in CustomFluidObj
''' (1 to NumCustomFluids).
''' </summary>
Friend Module CUSTOM

    ' The fluid editor's names of the curve-fit types of a fluid property (CFluid.*CurveFitType).
    Friend Const CT_StandardFluid As Integer = 1
    Friend Const CT_Interp_XY As Integer = GlobalMod.CodeBaseRawDataOption
    Friend Const CT_Polynomial As Integer = GlobalMod.CodeBaseFluidPropertyOption
    Friend Const CT_VP_Math As Integer = GlobalMod.CodeBaseStandardDataOptionTemp
    Friend Const CT_Viscosity_Math As Integer = GlobalMod.CodeBaseStandardDataOption
    ' Fluid property indexes, as CFluid and GetFluidPropertyText number them.
    Friend Const PT_Density As Integer = GlobalMod.fluidPropertyIndex_Density
    Friend Const PT_Viscosity As Integer = GlobalMod.fluidPropertyIndex_Viscosity
    Friend Const PT_SpecificHeat As Integer = GlobalMod.fluidPropertyIndex_SpecificHeat
    Friend Const PT_ThermalConductivity As Integer = GlobalMod.fluidPropertyIndex_ThermalConductivity
    Friend Const PT_VaporPressure As Integer = GlobalMod.fluidPropertyIndex_VaporPressure
    Friend Const PT_BulkModulus As Integer = GlobalMod.fluidPropertyIndex_BulkModulus
    Friend Const PT_RigidityCoef As Integer = GlobalMod.fluidPropertyIndex_RigidityCoefficient
    Friend Const PT_YieldStress As Integer = GlobalMod.fluidPropertyIndex_YieldStress
    ' Independent variable of a fluid's fits (CFluid.IndependentVariableType, FluidIndVarText).
    Friend Const TempIndex As Integer = GlobalMod.CodeBaseTIndependent
    Friend Const WPIndex As Integer = GlobalMod.CodeBaseTPIndependent
    Friend Const VpIndex As Integer = GlobalMod.CodeBaseTXTCIndependent
    ' Added to a constant's index to give its letter: 0 is "a".
    Friend Const fchar_Offset As Integer = 97

    ''' <summary>
    ''' A property from a fit of type FitType with constants Factor at X: the polynomial
    ''' Factor(0) + Factor(1) X + ... for the polynomial fit, 0 for any other.
    ''' </summary>
    Friend Function GetCstmFluidProp(ByVal FitType As Integer, ByVal X As Single, ByVal Factor() As Single, ByVal FluidName As String) As Single
        If FitType <> CT_Polynomial OrElse Factor Is Nothing Then Return 0
        Dim Value As Double = 0
        For i As Integer = 0 To Factor.Length - 1
            Value += Factor(i) * CDbl(X) ^ i
        Next
        Return CSng(Value)
    End Function

    ''' <summary>Index in CustomFluidObj of the fluid of that name (case and outer blanks ignored), or 0.</summary>
    Friend Function GetCustomFluidIndex(ByVal FluidName As String) As Integer
        For i As Integer = 1 To NumCustomFluids
            If String.Equals(CustomFluidObj(i).FluidName.Trim, Trim(FluidName), StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Adds the database file FileName (SourceType 1 for the fluids that come with the program) and
    ''' lists its fluids. A missing file is an empty database that the first added fluid creates.
    ''' </summary>
    Friend Function OpenCustomFluidDatabase(ByVal FileName As String, ByVal SourceType As Integer) As Integer
        DatabaseObj.Add(New CDatabase With {.FileName = FileName, .DBSourceType = SourceType})
        Dim DBNum As Integer = DatabaseObj.Count - 1
        If Not IO.File.Exists(FileName) Then Return DBNum
        Dim IsReadOnly As Boolean = SourceType = 1 OrElse (IO.File.GetAttributes(FileName) And IO.FileAttributes.ReadOnly) <> 0
        For Each Record As String In ReadRecords(DBNum)
            Dim Fluid As New CFluid
            Dim IPos As Integer = 1
            Dim ErrFlag As Integer
            GetStringData(Record, IPos, 0, Fluid.FluidName, ErrFlag, True)
            Fluid.DBSourceNum = DBNum
            Fluid.FluidReadOnly = IsReadOnly
            Fluid.SetUpCustomData(ErrFlag)
            If ErrFlag = 0 Then AddToList(Fluid)
        Next
        Return DBNum
    End Function

    ''' <summary>Reads the custom fluid FluidName from its database into Fluid; RetCode 0 when found.</summary>
    Friend Sub SetUpCustomFluidData(ByVal FluidName As String, ByVal Fluid As CFluid, ByVal Unused As Integer, ByRef RetCode As Integer)
        Dim Index As Integer = GetCustomFluidIndex(FluidName)
        RetCode = 1
        If Index = 0 Then Exit Sub
        Fluid.FluidName = CustomFluidObj(Index).FluidName
        Fluid.DBSourceNum = CustomFluidObj(Index).DBSourceNum
        Fluid.FluidReadOnly = CustomFluidObj(Index).FluidReadOnly
        Fluid.SetUpCustomData(RetCode)
    End Sub

    ''' <summary>Saves a new fluid into the first database that can be written, and lists it last.</summary>
    Friend Sub AddCustomFluid(ByVal Fluid As CFluid)
        Dim Saved As New CFluid
        Saved.CopyMeFromFluidData(Fluid)
        Saved.DBSourceNum = UserDatabase()
        Saved.FluidReadOnly = False
        Fluid.DBSourceNum = Saved.DBSourceNum
        AddToList(Saved)
        WriteDatabase(Saved.DBSourceNum)
    End Sub

    ''' <summary>Replaces the data of fluid OldName of database DBNum with Fluid's.</summary>
    Friend Sub ChangeCustomFluidData(ByVal DBNum As Integer, ByVal Fluid As CFluid, ByVal OldName As String)
        Dim Index As Integer = GetCustomFluidIndex(OldName)
        If Index = 0 Then Exit Sub
        CustomFluidObj(Index).CopyMeFromFluidData(Fluid)
        CustomFluidObj(Index).DBSourceNum = DBNum
        WriteDatabase(DBNum)
    End Sub

    ''' <summary>Renames fluid OldName of database DBNum; NewDBNum returns the database it is in.</summary>
    Friend Sub ChngCstmFluidName(ByVal DBNum As Integer, ByVal OldName As String, ByVal NewName As String, ByRef NewDBNum As Integer)
        Dim Index As Integer = GetCustomFluidIndex(OldName)
        NewDBNum = DBNum
        If Index = 0 Then Exit Sub
        CustomFluidObj(Index).FluidName = NewName
        WriteDatabase(DBNum)
    End Sub

    ''' <summary>Deletes fluid FluidName from database DBNum.</summary>
    Friend Sub DelCstmFluid(ByVal DBNum As Integer, ByVal FluidName As String)
        Dim Index As Integer = GetCustomFluidIndex(FluidName)
        If Index = 0 Then Exit Sub
        For i As Integer = Index To NumCustomFluids - 1
            CustomFluidObj(i) = CustomFluidObj(i + 1)
        Next
        NumCustomFluids -= 1
        ReDim Preserve CustomFluidObj(NumCustomFluids)
        WriteDatabase(DBNum)
    End Sub

    Private Sub AddToList(ByVal Fluid As CFluid)
        NumCustomFluids += 1
        ReDim Preserve CustomFluidObj(NumCustomFluids)
        CustomFluidObj(NumCustomFluids) = Fluid
    End Sub

    ''' <summary>The first database that can be written; one beside the program is added when there is none.</summary>
    Private Function UserDatabase() As Integer
        For DBNum As Integer = 1 To DatabaseObj.Count - 1
            With DatabaseObj(DBNum)
                If .DBSourceType <> 1 AndAlso Not (IO.File.Exists(.FileName) AndAlso (IO.File.GetAttributes(.FileName) And IO.FileAttributes.ReadOnly) <> 0) Then Return DBNum
            End With
        Next
        Return OpenCustomFluidDatabase(IO.Path.Combine(My.Application.Info.DirectoryPath, "CustomFluids.dat"), 0)
    End Function

    Private Function ReadRecords(ByVal DBNum As Integer) As List(Of String)
        Dim Records As New List(Of String)
        Dim FileNum As Integer = FreeFile()
        Dim ErrFlag, NumItems As Integer
        FileOpen(FileNum, DatabaseObj(DBNum).FileName, OpenMode.Input, , OpenShare.Shared)
        Try
            READMOD.FindHeading(FileNum, DatabaseObj(DBNum).GetDBSectionHeader(1, False), ErrFlag, False)
            If ErrFlag = 0 Then READMOD.ReadNumberOfItems(FileNum, "Number", NumItems, ErrFlag, False)
            For i As Integer = 1 To If(ErrFlag = 0, NumItems, 0)
                If EOF(FileNum) Then Exit For
                Records.Add(LineInput(FileNum))
            Next
        Finally
            FileClose(FileNum)
        End Try
        Return Records
    End Function

    ''' <summary>Writes the database file of DBNum with the listed fluids that belong to it.</summary>
    Private Sub WriteDatabase(ByVal DBNum As Integer)
        Dim Fluids As New List(Of CFluid)
        For i As Integer = 1 To NumCustomFluids
            If CustomFluidObj(i).DBSourceNum = DBNum Then Fluids.Add(CustomFluidObj(i))
        Next
        Using Writer As New IO.StreamWriter(DatabaseObj(DBNum).FileName, False)
            Writer.WriteLine(DatabaseObj(DBNum).GetDBSectionHeader(1, False))
            Writer.WriteLine("Number = " & Fluids.Count)
            For Each Fluid As CFluid In Fluids
                Writer.WriteLine(Fluid.BuildData())
            Next
        End Using
    End Sub

End Module

''' <summary>One custom fluid database file.</summary>
Friend Class CDatabase
    Public FileName As String = ""
    ''' <summary>1 for a database that comes with the program (read only), 0 for the user's.</summary>
    Public DBSourceType As Integer

    ''' <summary>The heading line of a section of the file; section 1 holds the fluids.</summary>
    Public Function GetDBSectionHeader(ByVal Section As Integer, ByVal Unused As Boolean) As String
        Return "[CUSTOM FLUIDS]"
    End Function
End Class

Partial Public Module CompData
    ''' <summary>The custom fluid databases, 1-based (entry 0 is not used); their fluids are listed in CustomFluidObj.</summary>
    Friend DatabaseObj As New List(Of CDatabase) From {Nothing}
End Module
