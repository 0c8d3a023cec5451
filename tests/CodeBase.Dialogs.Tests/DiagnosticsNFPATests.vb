Imports CodeBase

' The tests share the program's model (module state), so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DiagnosticsNFPATests

    ' A small model: a weir J1 and a jet pump J2 joined by P1 (J2 -> J1) and P2 (J1 -> J2), group "Loop".
    Private Shared Sub BuildModel()
        EMPTY_VALUE = "None"
        SetRegionalSettings()
        SetUpUnitArray()
        ReDim ParameterData.PreferredUnits(NUM_UNITS)
        LoadUnitPrefDefaults()
        SystemData = New SystemProperties With {.ViscosityData = New CViscosityModel, .ReTransLam = 2300, .ReTransTurb = 4000}
        ReDim PipeObj(2)
        For i As Integer = 1 To 2
            PipeObj(i) = New CPipe With {.Defined = True, .Number = i, .Name = "Pipe " & i, .UpstreamJctIndex = 3 - i, .DownstreamJctIndex = i,
                .ID = 6, .IDUnits = "inches", .Length = 100, .LengthUnits = "feet", .Wavespeed = 4000, .WavespeedUnits = "feet/sec"}
        Next
        MaxPipeIndex = 2
        ReDim JctObj(2)
        JctObj(0) = New CJctCommon
        For i As Integer = 1 To 2
            JctObj(i) = New CJctCommon With {.JctIndex = i}
            JctObj(i).InitializeJctType(If(i = 1, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.WEIR, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP))
            JctObj(i).Number = i
            JctObj(i).Name = "J" & i
        Next
        With JctObj(2).JJetPump
            .SupplyPressure = 50 : .SupplyPressureUnits = "psia" : .SupplyFlow = 100 : .SupplyFlowUnits = "gal/min"
            .PRatioZeroFlowRatio = 0.3 : .PRatioMaxFlowRatio = 0.05 : .MaxFlowRatio = 1.5
        End With
        JctObj(1).JWeir.SurfacePressure = 1 : JctObj(1).JWeir.SurfacePressureUnits = "atm" : JctObj(1).JWeir.UpstreamAreaUnits = "feet2" : JctObj(1).JWeir.DownstreamAreaUnits = "feet2"
        MaxJctIndex = 2
        For i As Integer = 1 To MaxJctIndex
            JctObj(i).SetConnectedPipes(True)
        Next
    End Sub

    ' The checks run in the background when the window is shown; a short pipe and a changed
    ' transition Reynolds number are flagged, the rest of the small model is not.
    <Fact>
    Public Sub Diagnostics_RunOnTheModel_FlagOnlyWhatDiffersFromTheDefaults()
        BuildModel()
        Assert.True(CheckAllDefined(False))
        PipeObj(2).Length = 0.2
        SystemData.ReTransTurb = 5000
        Using Dialog As New ModelDiagnostics
            Dialog.Show()
            Dim Until = Date.Now.AddSeconds(30)
            While Dialog.ProgressPanel1.Visible AndAlso Date.Now < Until
                Application.DoEvents()
            End While
            Dim Flagged = Dialog.DiagnosticGridList.SelectMany(Function(n) n.Value).Where(Function(f) f.DiagnosticResult).ToList()
            Assert.Contains(Flagged, Function(f) f.AttachedObjects IsNot Nothing AndAlso f.AttachedObjects.Any(Function(o) o.Contains("Pipe 2")) AndAlso f.DiagnosticTest.Contains("dimensions"))
            Assert.DoesNotContain(Flagged, Function(f) f.AttachedObjects IsNot Nothing AndAlso f.AttachedObjects.Any(Function(o) o.Contains("Pipe 1")) AndAlso f.DiagnosticTest.Contains("dimensions"))
            Assert.Contains(Flagged, Function(f) f.DiagnosticTest.Contains("Reynolds"))
        End Using
    End Sub

    ' The NFPA sheet of a group running from J1 to a spray J2 through P2 with two standard elbows:
    ' a row for the pipe, its elbows as equivalent length (L/D 30 on a 6 in bore: 15 ft each).
    <Fact>
    Public Sub NFPA_OutputOfAGroupToASpray_WritesThePipeRowWithItsFittings()
        BuildModel()
        JctObj(2).JctType = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.SPRAY
        PipeObj(2).PipeEquivLengthTableQuantities = New Single() {0, 0, 2, 0, 0, 0, 0, 0}
        SteadyPipeOutput(New KeyValuePair(Of Integer, Integer)(2, PipeOutputParameters.OUT_PIPE_Q_AVG)) = 150
        With WkspGroups.AddGroup("Sprinkler")
            .PipeList.Add(2)
            .JctList.AddRange({1, 2})
        End With
        OutputData.NFPAGroupName = "Sprinkler"
        ResetNFPAOutput()
        Assert.True(OutputNFPAData())
        Dim Texts As New List(Of String)
        For Each Cell As DevExpress.Spreadsheet.Cell In NFPASpreadSheetControl.ActiveWorksheet.Range("A1:Z40")
            If Cell.Value IsNot Nothing Then Texts.Add(Cell.Value.ToString())
        Next
        Assert.Contains(Texts, Function(t) t.Replace(vbCrLf, " ").Contains("2E=30"))
        Assert.Contains(Texts, Function(t) t = "J2 (J2)" OrElse t.Contains("J2"))
    End Sub

End Class
