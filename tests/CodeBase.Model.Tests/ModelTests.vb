' The model rules 003's dialogs rest on: copy, build/parse round trip, the raw data set's XY data
' and unit set-up, the group and scenario lookups.
<Collection("model")>
Public Class ModelTests

    ''' <summary>The units and preferred units, as the host sets them up before it builds a model.</summary>
    Public Sub New()
        SetRegionalSettings()
        SetUpUnitArray()
        ReDim ParameterData.PreferredUnits(NUM_UNITS)
        LoadUnitPrefDefaults()
    End Sub

    Private Shared Function WeirJunction(ByVal Index As Integer) As CJctCommon
        Dim Jct As New CJctCommon With {.JctIndex = Index}
        Jct.InitializeJctType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum.WEIR)
        Jct.Number = Index
        Jct.Name = "Weir " & Index
        Jct.Elevation = 10 : Jct.ElevationUnits = "feet"
        Jct.JWeir.NotchElevation = 5 : Jct.JWeir.NotchElevationUnits = "feet"
        Jct.JWeir.AddTransientData(0, 0, 14.7F)
        Jct.JWeir.AddTransientData(0, 10, 20)
        Return Jct
    End Function

    <Fact>
    Public Sub CopyMeFrom_CopiesCommonAndTypeDataButKeepsTheIndex_AndCommand5CopiesTypeDataOnly()
        ReDim JctObj(2)
        JctObj(1) = WeirJunction(1)
        JctObj(2) = New CJctCommon With {.JctIndex = 2}
        JctObj(2).CopyMeFrom(JctObj(1), 1)
        Assert.Equal(2, JctObj(2).JctIndex)
        Assert.Equal("Weir 1", JctObj(2).Name)
        Assert.Equal(5.0F, JctObj(2).JWeir.NotchElevation)
        Assert.Equal(2, JctObj(2).JWeir.TransientData(0).NumDataPoints)
        JctObj(2).JWeir.TransientData(0).YValue(2, 1) = 30
        Assert.Equal(20.0F, JctObj(1).JWeir.TransientData(0).YValue(2, 1))

        JctObj(0) = New CJctCommon With {.Name = "Own name"}
        JctObj(0).CopyMeFrom(JctObj(1), 5)
        Assert.Equal("Own name", JctObj(0).Name)
        Assert.Equal(5.0F, JctObj(0).JWeir.NotchElevation)
    End Sub

    <Fact>
    Public Sub WeirTypeData_BuildThenParse_RoundTrips_WholeAndAsACustomJunction()
        Dim Source As CJctCommon = WeirJunction(0)
        Dim Read As CJctCommon = WeirJunction(0)
        Read.JWeir.ClearAllTransientData(0)
        Read.ParseJctTypeData(Source.JWeir.BuildJctTypeData(False), False)
        Assert.Equal(Source.JWeir.BuildJctTypeData(False), Read.JWeir.BuildJctTypeData(False))
        Assert.Equal(2, Read.JWeir.TransientData(0).NumDataPoints)

        Dim Custom As New CCustomJct With {.JctType = Source.JctType, .CustomData = Source.JWeir.BuildJctTypeData(True)}
        Custom.SetUpCustomData(0, "")
        Assert.Equal(Source.JWeir.BuildJctTypeData(True), Custom.JctData.JWeir.BuildJctTypeData(True))
        Custom.UnloadCustomData()
        Assert.Null(Custom.JctData)
    End Sub

    <Fact>
    Public Sub RawDataSet_XYData_RoundTripsWithItsKey_AndInterpolates()
        Dim DataSet As New CRawDataSet With {.RefKey = "Curve, A", .XUnits = "feet"}
        DataSet.ResetNumYGroups(2)
        DataSet.YUnits(1) = "feet2"
        Dim Row As Integer = DataSet.AddXYData(0, 1, 1, 0, False)
        DataSet.AddXYData(0, 5, 2, Row, False)
        DataSet.AddXYData(10, 3, 1, 0, False)
        DataSet.AddXYData(10, 7, 2, -1, False)
        Assert.Equal(2, DataSet.NumDataPoints)
        Assert.Equal(7.0F, DataSet.YValue(2, 2))
        Assert.Equal(2.0F, DataSet.GetInterpolatedValue(5, 1, True, False, 0))
        Assert.Equal(3.0F, DataSet.GetInterpolatedValue(50, 1, True, False, 0))

        Dim Read As New CRawDataSet
        Read.ParseDataSetData(DataSet.BuildDataSetData(True), 1, True)
        Assert.Equal("Curve, A", Read.RefKey)
        Assert.Equal("feet2", Read.YUnits(1))
        Assert.False(Read.HasDataChanged(DataSet))
    End Sub

    <Fact>
    Public Sub RawDataSet_SetupArraysInSolverUnits_ConvertsToTheFamilysBaseUnits()
        Dim DataSet As New CRawDataSet With {.XUnits = "inches"}
        DataSet.ResetNumYGroups(1)
        DataSet.YUnits(1) = "feet2"
        DataSet.AddXYData(24, 3, 1, 0, False)
        DataSet.SetupArraysInSolverUnits(-1, -1, -1)
        Assert.Equal(2.0F, DataSet.XValueSolverUnits(1), 4)
        Assert.Equal(3.0F, DataSet.YValueSolverUnits(1, 1), 4)
    End Sub

    <Fact>
    Public Sub Groups_AreFoundByNameAndType_AndTheNFPAPathRunsFromTheSprayBackToTheSource()
        Dim Groups As New CGroupManager
        Groups.AddGroup("Main")
        Dim Sprinklers As CGroup = Groups.AddGroup("Sprinklers")
        Assert.Equal(2, Groups.GetGroupNameIndex("sprinklers", CGroup.grouptypeEnum.grouptypeGeneral))
        Assert.Equal(0, Groups.GetGroupNameIndex("None", CGroup.grouptypeEnum.grouptypeGeneral))

        ReDim JctObj(3)
        ReDim PipeObj(2)
        For i As Integer = 1 To 3
            JctObj(i) = New CJctCommon With {.JctIndex = i, .Number = i}
        Next
        JctObj(3).JctType = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.SPRAY
        PipeObj(1) = New CPipe With {.Number = 1, .UpstreamJctIndex = 2, .DownstreamJctIndex = 3}
        PipeObj(2) = New CPipe With {.Number = 2, .UpstreamJctIndex = 1, .DownstreamJctIndex = 2}
        Dim Path() As Integer = Nothing, ErrorNumber As Integer
        Sprinklers.JctList.AddRange({1, 2})
        Sprinklers.PipeList.AddRange({1, 2})
        Sprinklers.BuildNFPAFlowPipeList(2, Path, ErrorNumber)
        Assert.Equal(1, ErrorNumber)
        Sprinklers.JctList.Add(3)
        Sprinklers.BuildNFPAFlowPipeList(2, Path, ErrorNumber)
        Assert.Equal(0, ErrorNumber)
        ' As the NFPA sheet lists it: P1 into the spray, then P2 before it.
        Assert.Equal(New Integer() {0, 1, 2}, Path)

        Dim Copy As New CGroupManager
        Copy.CopyMeFrom(Groups)
        Copy(2).PipeList.Clear()
        Assert.Equal(2, Groups(2).NumPipes())
    End Sub

    <Fact>
    Public Sub Scenarios_KnowTheirPathAndDescendants_AndTheBaseHasNoParentData()
        Dim Scenarios As New CScenarioManager
        Dim Child As Integer = Scenarios.AddScenario("Child", 1)
        Scenarios.Scenario(1).AddObject(OT_JUNCTION, 12, 28, "Weir")
        Assert.Equal("Base Scenario\Child", Scenarios.Scenario(Child).FullPath)
        Assert.True(Scenarios.IsScenarioADescendantOf(Scenarios.Scenario(Child).FullPath, "base scenario"))
        Assert.False(Scenarios.IsScenarioADescendantOf("Base Scenario", "Base Scenario\Child"))
        Assert.Equal(0, Scenarios.FindParentArrayIndex(OT_JUNCTION, 12))
        Scenarios.CurrentNumber = Child
        Assert.Equal(1, Scenarios.FindParentArrayIndex(OT_JUNCTION, 12))
        Assert.Equal("28", Scenarios.Scenario(1).GetJctTagAndNameFromList(0, JDS_SUBTYPE))
    End Sub

    <Fact>
    Public Sub LanguageObj_GivesTheEnglishTextWithItsValues()
        Assert.Equal("plus 3 selected industries", LanguageObj.GetLangString(LangGroupEnum.langgroupSTARTUP_CONTROL, "plus xxxx selected industries", "3"))
    End Sub

End Class
