Imports System.Diagnostics
Imports System.Reflection

Public Class PumpExchangeTests

    Private Shared Sub SetUpUnits()
        SetRegionalSettings()
        SetUpUnitArray()
        ReDim ParameterData.PreferredUnits(NUM_UNITS)
        LoadUnitPrefDefaults()
    End Sub

    ' The IQ hand-off: IQTransfer.exe, started as the browser starts it, writes the downloaded
    ' file into <application data>/RENVEVIA/IQ Transfer/2, and IntelliquipWait lists that folder
    ' of the program's company. The test runner's company is not RENVEVIA, so its company folder
    ' is linked to RENVEVIA's, as the host program's company would be.
    <Fact>
    Public Sub IntelliquipWaitFindsTheFileThatIQTransferWrites()
        Dim Home = Path.Combine(Path.GetTempPath(), "iqw" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Home)
        Dim Source = Path.Combine(Home, "product.iqx")
        File.WriteAllText(Source, "<pump><data><productSize>4x3-10</productSize></data></pump>")
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IQTransfer.exe") & """ """ & Source & """") With {.UseShellExecute = False}
        Info.EnvironmentVariables("HOME") = Home
        Info.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(Home, ".config")
        Using Transfer = Process.Start(Info)
            Transfer.WaitForExit(60000)
        End Using
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Home, "runner"))
        Dim Company = New DirectoryInfo(Microsoft.VisualBasic.FileIO.SpecialDirectories.CurrentUserApplicationData).Parent.Parent.FullName
        Process.Start("ln", "-s """ & Path.Combine(Home, ".config", "RENVEVIA", "IQ Transfer") & """ """ & Path.Combine(Company, "IQ Transfer") & """").WaitForExit()
        Using Wait As New IntelliquipWait
            Wait.GetType().GetMethod("tmrIQXFer_Tick_1", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Wait, {Nothing, EventArgs.Empty})
            Assert.Single(Wait.FileInfos)
            Assert.StartsWith("4x3-10", Wait.FileInfos(0).Name)
        End Using
    End Sub

    ' The search address carries the suggest form's operating point in the units chosen in the dialog.
    <Fact>
    Public Sub IntelliquipSearchOpensTheAddressBuiltFromThePumpData()
        SetUpUnits()
        Dim Log As New StringWriter
        Dim Listener As New TextWriterTraceListener(Log)
        Trace.Listeners.Add(Listener)
        Dim SearchPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", "/nonexistent")
        ReDim JctObj(0) : JctObj(0) = New CJctCommon
        ReDim PipeObj(0) : PipeObj(0) = New CPipe
        ProjectPathName = Path.Combine(Path.GetTempPath(), "model.fth")
        Dim Suggest As New PumpSuggestForm With {.OperatingFlowCFS = 1, .OperatingHeadFeet = 100, .OperatingNPSHAFeet = 20, .OperatingDensity = 62.4}
        Using Search As New IntelliquipSearch With {.LocalParentFormPumpSuggest = Suggest}
            Search.Show()
            Search.CMB_VolumetricFlow.SelectedIndex = Search.CMB_VolumetricFlow.FindStringExact("gal/min")
            Search.CMB_Head.SelectedIndex = Search.CMB_Head.FindStringExact("feet")
            Search.Intelliquip()
        End Using
        Trace.Listeners.Remove(Listener)
        Environment.SetEnvironmentVariable("PATH", SearchPath)
        ' No browser here: the address that the shell was asked to open is in the trace log.
        Dim Address = Log.ToString().Split(" "c)(1).TrimEnd(":"c)
        Assert.StartsWith("https://aft.intelliquip.com/IEQ_HydSel/HydSel_JSP/aft.html?&flowRated=448.8&unitsFlow=", Address)
        Assert.Contains("&headRated=100&unitsHead=17&npshaRated=20&unitsNPSH=17&", Address)
        Assert.EndsWith("&hz=60", Address)
    End Sub

    ' A pump datasheet as the exchange format lays it out: the fluid at the rated condition (a
    ' vapour pressure without a basis is absolute), the rated flow, and the head, efficiency and NPSH
    ' curve coefficients.
    Private Const Datasheet As String = "<?xml version=""1.0"" encoding=""utf-8""?>
<dx:dataSheet xmlns:dx=""urn:dx"" xmlns:proj=""urn:proj"" xmlns:eq=""urn:eq"" xmlns:eqRot=""urn:eqRot"" xmlns:uo=""urn:uo"" xmlns:objb=""urn:objb"" xmlns:mtrl=""urn:mtrl"" xmlns:etl=""urn:etl"">
  <dx:dataSheetHeader><proj:project><proj:id>PRJ-1042</proj:id></proj:project></dx:dataSheetHeader>
  <uo:materialStream>
    <objb:name>Cooling water</objb:name>
    <mtrl:materialProperty unitSet=""Metric"">
      <mtrl:property>
        <mtrl:context><etl:propertyType>Rated</etl:propertyType><mtrl:fixedProperty><mtrl:t>25</mtrl:t></mtrl:fixedProperty></mtrl:context>
        <mtrl:t>25</mtrl:t>
        <mtrl:specificGravity>0.997</mtrl:specificGravity>
        <mtrl:vaporP symbol=""bar"">0.0317</mtrl:vaporP>
        <mtrl:viscosity symbol=""cP"">0.89</mtrl:viscosity>
      </mtrl:property>
    </mtrl:materialProperty>
  </uo:materialStream>
  <eqRot:centrifugalPump unitSet=""Metric"">
    <eq:id><eq:tag>P-101A</eq:tag></eq:id>
    <eqRot:operatingCondition><eqRot:condition><eqRot:volumetricFlow symbol=""m3/s"">0.038</eqRot:volumetricFlow><etl:propertyType>Rated</etl:propertyType></eqRot:condition></eqRot:operatingCondition>
    <eqRot:performance><eqRot:performanceCurve>
      <eqRot:ratedHeadCoefList>45.7 0 -0.0021</eqRot:ratedHeadCoefList>
      <eqRot:ratedEfficiencyCoefList>0 0.88 -0.0034</eqRot:ratedEfficiencyCoefList>
      <eqRot:ratedNPSHCoefList>1.5 0 0.00035</eqRot:ratedNPSHCoefList>
    </eqRot:performanceCurve></eqRot:performance>
  </eqRot:centrifugalPump>
</dx:dataSheet>"

    ' The model the dialog works on: the system fluid and a pump junction J3 without curves.
    Private Shared Sub NewPumpModel()
        SetUpUnits()
        SystemData.NumberOfProjectFluids = 1
        ReDim SystemData.ProjectFluid(1)
        SystemData.ProjectFluid(1) = New CFluid With {.FluidName = "Water"}
        SystemData.ViscosityData = New CViscosityModel
        ReDim PipeObj(0) : PipeObj(0) = New CPipe
        MaxPipeIndex = 0
        ReDim JctObj(3)
        For i = 0 To 3
            JctObj(i) = New CJctCommon With {.JctIndex = i}
        Next
        JctObj(3).InitializeJctType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP)
        JctObj(3).Number = 3 : JctObj(3).Name = "Pump"
        MaxJctIndex = 3
    End Sub

    ' The datasheet loaded through the dialog's button (the host's open dialog answered with File),
    ' then its rated or verification case applied to the selected pump by OK.
    Private Shared Sub Import(File As String, Verification As Boolean)
        Using Dialog As New AEXDataTransferForm
            Dialog.ShowImportPump()
            FORMMDI.FileDialogAnswer = File
            Dialog.BTN_ImportPumpData.PerformClick()
            If Verification Then Dialog.OPT_AnalysisCase_Verification.Checked = True
            Dialog.BTN_OK.PerformClick()
        End Using
    End Sub

    Private Shared Sub Export(Original As String, Exported As String)
        Using Dialog As New AEXDataTransferForm
            Dialog.ShowExportPump()
            FORMMDI.FileDialogAnswer = Original
            Dialog.BTN_ImportPumpData.PerformClick()
            FORMMDI.FileDialogAnswer = Exported
            Dialog.BTN_OK.PerformClick()
        End Using
    End Sub

    ' A datasheet whose fluid and operating conditions hold no rated entry: the rated case names
    ' the pump and marks its design flow unspecified, and the verification case, with the curves
    ' unavailable, leaves the pump's configurations as they were.
    <Fact>
    Public Sub DatasheetWithoutARatedConditionLeavesTheRatedDataUnspecified()
        Dim Original = Path.Combine(Path.GetTempPath(), "aex" & Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(Original, Datasheet.Replace(">Rated<", ">Normal<"))
        NewPumpModel()
        Import(Original, False)
        Import(Original, True)
        Assert.Equal({"P-101A", "None", "0"}, {JctObj(3).Name, JctObj(3).JPump.DesignFlowHeadUnits, CStr(JctObj(3).JPump.NumConfigs)})
    End Sub

    ' A model without a pump junction: the export dialog still opens and sets itself up, with no
    ' pump to pick and no output to show.
    <Fact>
    Public Sub ExportDialogOpensOnAModelWithoutAPump()
        NewPumpModel()
        JctObj(3) = New CJctCommon With {.JctIndex = 3}
        Using Dialog As New AEXDataTransferForm
            Dialog.ShowExportPump()
            Assert.Equal({"0", "No Output Available"}, {CStr(Dialog.CMB_SelectPump.Items.Count), Dialog.LBL_RatedSuctionPressureData.Text})
        End Using
    End Sub

    ' Find Max Suction with no scenario selected lists the search status in the information window,
    ' under the dialog's help topic; sending that list to a file that another program holds open
    ' reports the failure.
    <Fact>
    Public Sub MaxSuctionSearchStatusReportsAFileThatCannotBeWritten()
        NewPumpModel()
        Dim Locked = Path.Combine(Path.GetTempPath(), "status" & Guid.NewGuid().ToString("N") & ".txt")
        Dim Topic As Long = -1, Messages As New List(Of String)
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim Open = Application.OpenForms.Cast(Of Form).ToList()
                                    Dim Box = Open.FirstOrDefault(Function(f) f.GetType().Name.Contains("MessageBox"))
                                    Dim Owner = Open.Select(Function(f) TryCast(f.GetType().GetField("owner", Flags)?.GetValue(f), FileDialog)).FirstOrDefault(Function(d) d IsNot Nothing)
                                    Dim Info = Open.OfType(Of InfoForm).FirstOrDefault()
                                    If Box IsNot Nothing Then
                                        Messages.Add(CStr(Box.GetType().GetField("msgbox_text", Flags).GetValue(Box)))
                                        Box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text = "OK").PerformClick()
                                    ElseIf Owner IsNot Nothing Then
                                        CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Owner), ComboBox).Text = Locked
                                        Dim Save = CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Owner), Button)
                                        Save.BeginInvoke(Sub() Save.PerformClick())
                                    ElseIf Open.OfType(Of SelectScenarioForm).Any() Then
                                        Open.OfType(Of SelectScenarioForm).First().AcceptButton.PerformClick()
                                    ElseIf Info IsNot Nothing AndAlso Topic = -1 Then
                                        Topic = Info.HelpTopic
                                        Info.BeginInvoke(Sub() Info.BTN_File.PerformClick())
                                    ElseIf Info IsNot Nothing AndAlso Messages.Count > 0 Then
                                        Info.BTN_Close.PerformClick()
                                    End If
                                End Sub
        Using Hold As New FileStream(Locked, FileMode.Create, FileAccess.ReadWrite, FileShare.None), Dialog As New AEXDataTransferForm
            Dialog.ShowExportPump()
            Answer.Start()
            Dialog.BTN_FindMaxSuction.PerformClick()
            Answer.Dispose()
        End Using
        Assert.Equal(521, Topic)
        Assert.Contains(Messages, Function(m) m.StartsWith("An error occurred while saving the log:"))
        Assert.Equal(0L, New FileInfo(Locked).Length)
    End Sub

    Private Shared Function PumpData() As String
        With JctObj(3).JPump
            Dim Curves = Enumerable.Range(0, 3).Select(Function(k) .PumpConfig(1).CurveFitConstant(k) & "/" & .PumpConfig(1).EffCurveFitConstant(k) & "/" & .PumpConfig(1)(k))
            Return JctObj(3).Name & ";" & .DesignFlowHead & " " & .DesignFlowHeadUnits & ";" & .FlowUnits & ";" & .PressureUnits & ";" & .PowerUnits & ";" & .NumConfigs & ";" & String.Join(";", Curves) &
                ";" & SystemData.Density & " " & SystemData.DensityUnits & ";" & SystemData.Viscosity & " " & SystemData.ViscosityUnits & ";" & SystemData.VaporPressure & " " & SystemData.VaporPressureUnits
        End With
    End Function

    ' The suggest form as it leaves its one suggestion, the pump "4x3-10" with Suggested's data, in its grid.
    Private Function SuggestFormOf(ByVal Suggested As CJctCommon) As PumpSuggestForm
        SuggestFormOf = New PumpSuggestForm
        SuggestFormOf.Suggestions.Add(New CCustomJct With {.CustomName = "4x3-10", .JctType = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP, .JctData = Suggested})
        SuggestFormOf.ValidRowTempIndex.Add(1)
        SuggestFormOf.GRD_Pumps.Rows = 2 : SuggestFormOf.GRD_Pumps.Cols = 2
        SuggestFormOf.GRD_Pumps.set_TextMatrix(1, 1, "4x3-10")
    End Function

    ' A suggested pump applied to the model's pump junction (Change Junctions to Use Data, the
    ' junction ticked, OK and Yes): the junction takes the suggested pump's configuration and units.
    <Fact>
    Public Sub SuggestedPumpAppliedToTheModelsPumpJunction()
        NewPumpModel()
        JctObj(3).JPump.AddConfig().CurveFitConstant(0) = 150
        Dim Suggested As New CJctCommon
        Suggested.InitializeJctType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP)
        Suggested.JPump.PressureUnits = "meters"
        Suggested.JPump.AddConfig().RawDataFileName = "4x3-10 curve"
        ' The host has a user database open, which the dialog offers to add the pump to.
        CUSTOM.OpenCustomFluidDatabase(Path.Combine(Path.GetTempPath(), "UserDatabase.dat"), 0)
        Dim Suggest As PumpSuggestForm = SuggestFormOf(Suggested)
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name.Contains("MessageBox")).ToList()
                                        Box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text = "OK").PerformClick()
                                    Next
                                End Sub
        Answer.Start()
        Using Apply As New ApplySuggestedPumpDataForm
            Apply.ShowApplyForm(Suggest)
            Apply.Show()
            Apply.CHK_Model.CheckState = CheckState.Checked
            Apply.LST_PumpsInModel.SetItemChecked(0, True)
            Apply.BTN_OK.PerformClick()
        End Using
        Answer.Dispose()
        With JctObj(3).JPump
            Assert.Equal({"meters", "1", "4x3-10 curve"}, {.PressureUnits, CStr(.NumConfigs), .PumpConfig(1).RawDataFileName})
        End With
    End Sub

    ' A suggested pump ticked for the user database under a name that is already a custom pump
    ' there is reported and not added a second time.
    <Fact>
    Public Sub SuggestedPumpAlreadyInTheDatabaseIsNotAddedAgain()
        NewPumpModel()
        CUSTOM.OpenCustomFluidDatabase(Path.Combine(Path.GetTempPath(), "UserDatabase.dat"), 0)
        NumCustomJcts = 1
        ReDim CustomJctObj(1)
        CustomJctObj(1) = New CCustomJct With {.CustomName = "4x3-10", .JctType = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP}
        Dim Suggested As New CJctCommon
        Suggested.InitializeJctType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP)
        Dim Suggest As PumpSuggestForm = SuggestFormOf(Suggested)
        Dim Messages As New List(Of String)
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name.Contains("MessageBox")).ToList()
                                        Messages.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
                                        Box.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                    Next
                                End Sub
        Answer.Start()
        Using Apply As New ApplySuggestedPumpDataForm
            Apply.ShowApplyForm(Suggest)
            Apply.Show()
            Apply.CHK_Database.CheckState = CheckState.Checked
            Apply.LST_SuggestedPumpsForDatabase.SetItemChecked(0, True)
            Apply.BTN_OK.PerformClick()
        End Using
        Answer.Dispose()
        Assert.Equal(1, NumCustomJcts)
        Assert.Contains(Messages, Function(m) m.Contains("(4x3-10) is already in the database"))
    End Sub

    ' An export with the model's rated results (the host's solver output; zero here) to a datasheet
    ' with no rated condition and no performance data: the file is written, and the hydraulic
    ' power's unit goes into a new performance element in the datasheet's own namespace.
    <Fact>
    Public Sub ExportWithOutputToADatasheetWithoutARatedConditionAddsThePerformance()
        Dim Original = Path.Combine(Path.GetTempPath(), "aex" & Guid.NewGuid().ToString("N") & ".xml"), Exported = Original & ".exported.xml"
        File.WriteAllText(Original, Datasheet.Replace(">Rated<", ">Normal<").Replace("eqRot:performance>", "eqRot:performanceData>"))
        NewPumpModel()
        COMPDATA.OutputData.IsThereOutput = True
        Try
            Export(Original, Exported)
        Finally
            COMPDATA.OutputData.IsThereOutput = False
        End Try
        Dim Written As New System.Xml.XmlDocument
        Written.Load(Exported)
        Dim Power = CType(Written.GetElementsByTagName("ratedHydraulicPower", "urn:eqRot").Item(0), System.Xml.XmlElement)
        Assert.Equal("eqRot:performance hp", Power.ParentNode.Name & " " & Power.GetAttribute("symbol"))
    End Sub

    ' Export writes the loaded datasheet, with the model's rated results (none here: no solver),
    ' to the file named in the save dialog; importing that file gives the pump the same data, in
    ' the rated and the verification case, as the datasheet it came from.
    <Fact>
    Public Sub DatasheetExportedThenImportedGivesThePumpTheSameData()
        Dim Folder = Path.Combine(Path.GetTempPath(), "aex" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Original = Path.Combine(Folder, "pump.xml"), Exported = Path.Combine(Folder, "exported.xml")
        File.WriteAllText(Original, Datasheet)
        NewPumpModel()
        Import(Original, False)
        Import(Original, True)
        Dim Imported = PumpData()
        Assert.Equal("P-101A;0.038 m3/sec;m3/hr;meters;Percent;1;45.7/0/1.5;0/0.88/0;-0.0021/-0.0034/0.00035;0.997 S.G. water;0.89 centipoise;0.0317 bar", Imported)
        Export(Original, Exported)
        NewPumpModel()
        Import(Exported, False)
        Import(Exported, True)
        Assert.Equal(Imported, PumpData())
    End Sub

End Class
