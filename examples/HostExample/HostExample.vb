''' <summary>
''' The host example: it does the part of the pipe-network program that hosts 003's dialogs, and
''' no more. It builds a small model through the program's own classes (a system fluid; a weir
''' junction J1 and a jet-pump junction J2 joined by two pipes, P1 from J2 to J1 and P2 from J1 to
''' J2, both in group "Loop"), opens the dialog named on its command line the way the host calls
''' it, and when the dialog closes with OK prints the model, so a run shows what the dialog wrote
''' back. A dialog that is not in this build is reported as such.
''' </summary>
Module HostExample

    Private ReadOnly Dialogs As String() = {"weir", "jetpump", "system", "pipefluid", "groupfluid", "groups", "startup", "diagnostics", "nfpa", "pumpexchange", "pumpexport", "pumpgraph", "applypump", "iqwait", "thermallink"}

    Function Main(ByVal Args() As String) As Integer
        BuildModel()
        Dim Name As String = If(Args.Length > 0, Args(0).ToLowerInvariant(), "")
        If Array.IndexOf(Dialogs, Name) < 0 Then
            Console.WriteLine("usage: HostExample.exe " & String.Join("|", Dialogs))
            PrintModel()
            Return If(Name = "", 0, 2)
        End If
        Dim Result As DialogResult = OpenDialog(Name)
        Console.WriteLine(Name & ": " & Result.ToString())
        ' The fluid group form writes the groups itself, and the pump datasheet dialog closes through its Cancel
        ' on both paths: their OK closes without a dialog result.
        If Result = DialogResult.OK OrElse Name = "groups" OrElse Name = "pumpexchange" OrElse Name = "pumpexport" Then PrintModel()
        Return 0
    End Function

    ''' <summary>The model: units, the system fluid, two pipes, a weir and a jet pump, a group.</summary>
    Sub BuildModel()
        ' The host runs as a program (EXE_Mode), so its dialogs go through the program's licence checks.
        EXE_Mode = True
        EMPTY_VALUE = "None"
        SetVersionInfo()
        SetRegionalSettings()
        ' As the program's start does: the search paths of the Control.aft beside it (the Tornevia data folder).
        SetupGlobalPaths()
        SetUpUnitArray()
        ReDim ParameterData.PreferredUnits(37)
        LoadUnitPrefDefaults()
        ' The standard fluid database the program comes with, beside it (read only).
        OpenCustomFluidDatabase(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StandardFluids.dat"), 1)
        With SystemData
            .NumberOfProjectFluids = 1
            ReDim .ProjectFluid(1)
            .ProjectFluid(1) = New CFluid
            .ProjectFluid(1).FluidName = "Water" : .ProjectFluid(1).FluidType = FLUIDDBUNSPECIFIED
            .Temperature = 70 : .TemperatureUnits = "deg. F"
            .Pressure = 1 : .PressureUnits = "atm"
            .DensityUnits = "lbm/ft3" : .ViscosityUnits = "centipoise" : .VaporPressureUnits = "psia" : .BulkModulusUnits = "psia"
            .AmbientPressure = 1 : .AmbientPressureUnits = "atm" : .AmbientPressSubZeroDensityUnits = "lbm/ft3"
            .STPTemperature = 60 : .STPTemperatureUnits = "deg. F" : .STPPressure = 1 : .STPPressureUnits = "atm"
            .Gravity = 1 : .ReTransLam = 2300 : .ReTransTurb = 4000
            .ViscosityData = New CViscosityModel
        End With
        ReDim PipeObj(2)
        PipeObj(1) = NewPipe(1, 2, 1)
        PipeObj(2) = NewPipe(2, 1, 2)
        MaxPipeIndex = 2
        ReDim JctObj(2)
        JctObj(0) = New CJctCommon
        JctObj(1) = NewJunction(1, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.WEIR, "Weir")
        With JctObj(1).JWeir
            .WeirType = WeirTypeEnum.RectangularSharp
            .NotchElevation = 5 : .NotchElevationUnits = "feet"
            .NotchWidth = 2 : .NotchWidthUnits = "feet"
            .SurfacePressure = 1 : .SurfacePressureUnits = "atm"
            .UpstreamArea = 100 : .UpstreamAreaUnits = "feet2" : .DownstreamArea = 50 : .DownstreamAreaUnits = "feet2"
        End With
        JctObj(2) = NewJunction(2, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.JET_PUMP, "Jet Pump")
        With JctObj(2).JJetPump
            .SupplyPressureType = SuppliedPressureTypeEnum.suppliedpressurePressure
            .SupplyPressure = 50 : .SupplyPressureUnits = "psia"
            .SupplyFlow = 100 : .SupplyFlowUnits = "gal/min"
            .PRatioZeroFlowRatio = 0.3 : .PRatioMaxFlowRatio = 0.05 : .MaxFlowRatio = 1.5
        End With
        MaxJctIndex = 2
        For i As Integer = 1 To MaxJctIndex
            JctObj(i).SetConnectedPipes(True)
        Next
        With WkspGroups.AddGroup("Loop")
            .PipeList.AddRange({1, 2})
            .JctList.AddRange({1, 2})
        End With
    End Sub

    Private Function NewPipe(ByVal Number As Integer, ByVal FromJct As Integer, ByVal ToJct As Integer) As CPipe
        NewPipe = New CPipe With {.Defined = True, .Number = Number, .Name = "Pipe " & Number, .UpstreamJctIndex = FromJct, .DownstreamJctIndex = ToJct,
            .ID = 6, .IDUnits = "inches", .Length = 100, .LengthUnits = "feet", .FluidIndex = 1, .FluidName = "Water",
            .FluidTemperature = 70, .FluidTemperatureUnits = "deg. F", .FluidPressure = 1, .FluidPressureUnits = "atm"}
    End Function

    Private Function NewJunction(ByVal Number As Integer, ByVal JctType As Integer, ByVal Name As String) As CJctCommon
        NewJunction = New CJctCommon With {.JctIndex = Number}
        NewJunction.InitializeJctType(JctType)
        NewJunction.Number = Number
        NewJunction.Name = Name
        NewJunction.Elevation = 10
        NewJunction.ElevationUnits = "feet"
    End Function

    ''' <summary>Opens the named dialog as the host does; Cancel when the dialog is not in this build.</summary>
    Function OpenDialog(ByVal Name As String) As DialogResult
        Select Case Name
            Case "weir"
                Return OpenJunction("WeirForm", 1)
            Case "jetpump"
                Return OpenJunction("JetPumpForm", 2)
            Case "system"
                Return ShowVia("SystemPropertiesForm_Fathom", "ShowSystemData")
            Case "pipefluid"
                Return ShowVia("SystemPropertiesForm_Fathom", "ShowPipeFluid", PipeObj(1))
            Case "groupfluid"
                Return ShowVia("SystemPropertiesForm_Fathom", "ShowGroupFluid", PipeObj(1))
            Case "groups"
                Return ShowVia("FluidGroupForm", Nothing)
            Case "startup"
                Return ShowStartup()
            Case "diagnostics"
                ' A model that is not defined: the dialog says so as it loads and disposes itself.
                Try
                    Return ShowVia("ModelDiagnostics", Nothing)
                Catch ex As ObjectDisposedException
                    Return DialogResult.Cancel
                End Try
            Case "nfpa"
                AddSpray()
                Dim GroupChosen As DialogResult = ShowVia("NFPAGroupSelectForm", Nothing)
                If GroupChosen = DialogResult.OK Then ShowNFPASheet()
                Return GroupChosen
            Case "pumpexchange"
                AddPump()
                Return ShowVia("AEXDataTransferForm", Nothing)
            Case "pumpexport"
                AddPump()
                ' The host shows the export modeless; its message loop runs until the dialog closes.
                Dim Export As New AEXDataTransferForm
                Export.ShowExportPump()
                Application.Run(Export)
                Return Export.DialogResult
            Case "pumpgraph"
                AddPump()
                Dim Graph As New PumpGraphForm With {.FormJctObj = JctObj(3), .LocalCustomJctObj = New CCustomJct, .LocalPumpIndex = 3,
                    .OperatingFlow = 600, .OperatingHead = 118}
                Graph.ShowForm()
                Return Graph.DialogResult
            Case "applypump"
                AddPump()
                OpenCustomFluidDatabase(IO.Path.Combine(IO.Path.GetTempPath(), "UserDatabase.dat"), 0)
                Dim Suggest As New PumpSuggestForm
                ' The suggested pump: its head in feet and one configuration, the curve of its raw data set.
                Dim SuggestedPump As New CJctCommon
                SuggestedPump.InitializeJctType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP)
                SuggestedPump.JPump.PressureUnits = "feet"
                SuggestedPump.JPump.AddConfig().RawDataFileName = "4x3-10 at 1780 rpm"
                Suggest.Suggestions.Add(New CCustomJct With {.CustomName = "Suggested 4x3-10", .JctType = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP, .JctData = SuggestedPump})
                Suggest.ValidRowTempIndex.Add(1)
                Suggest.GRD_Pumps.Rows = 2 : Suggest.GRD_Pumps.Cols = 2
                Suggest.GRD_Pumps.set_TextMatrix(1, 1, "Suggested 4x3-10")
                Dim Apply As New ApplySuggestedPumpDataForm
                Apply.ShowApplyForm(Suggest)
                Return Apply.ShowDialog()
            Case "iqwait"
                Return ShowVia("IntelliquipWait", Nothing)
            Case Else
                AddHeatExchanger()
                ComponentData.SolutionUtilitiesData.HeatExchangerLinkManager.Run()
                ' The progress window stays open on the host's message loop until it is closed.
                If Application.OpenForms.Count > 0 Then Application.Run(Application.OpenForms(0))
                Return DialogResult.OK
        End Select
    End Function

    ''' <summary>
    ''' The start-up dialog as the host shows it when it starts: the program's settings file (made
    ''' empty when missing, so the dialog opens on its preferences) and the preferences it remembers
    ''' (a new user's: all units, no industries, no default pipe material), a pipe material library
    ''' of one material, the recently used fluid
    ''' (the system's water). Prints how the dialog closed, what it returned and the preferences as
    ''' they now stand.
    ''' </summary>
    Private Function ShowStartup() As DialogResult
        EMPTY_VALUE = "None"
        INI_FileName = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "RENVEVIA", "HostExample", "HostExample.ini")
        INIFileNotFound = Not IO.File.Exists(INI_FileName)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(INI_FileName))
        If INIFileNotFound Then IO.File.WriteAllText(INI_FileName, "")
        ' A new user's preferences, then those the settings file remembers, read as the program's start reads them.
        ParameterData.UnitIndustries = New List(Of Integer)
        ParameterData.UnitFilter = Units.unitcommonlevelEnum.unitcommonlevelComplete
        ParameterData.DefaultMaterial = "(User Specified)"
        Read_INI_Preferences()
        NumberOfPipeMaterials = 1
        PipeMaterialList = {Nothing, New CPipeMaterial With {.Name = "Steel - ANSI"}}
        ' No module licence has been looked for yet: a module's enable box makes the check.
        XTSTotkenState = copyproStateEnum.copyproStateUnknown : GSCTotkenState = copyproStateEnum.copyproStateUnknown
        SSLTotkenState = copyproStateEnum.copyproStateUnknown : APSTotkenState = copyproStateEnum.copyproStateUnknown
        ANSTotkenState = copyproStateEnum.copyproStateUnknown : PFATotkenState = copyproStateEnum.copyproStateUnknown
        ReDim RecentFluidList(1)
        RecentFluidList(1) = New RecentFluidInfo With {.FluidDBType = FluidPackageEnum.fldpkgSteamCalc, .Name = "ASME '97 Water",
            .Pressure = 1, .PressureUnits = "atm", .Temperature = 70, .TemperatureUnits = "deg. F"}
        Using Startup As New StartupControl
            ShowStartup = Startup.ShowDialog()
            Console.WriteLine("FormExitType: " & Startup.FormExitType.ToString() & If(Startup.DoNotShow, " (do not show again)", ""))
            If Startup.FormExitType = StartupControl.FormExitOptions.startupOpenModel Then Console.WriteLine("Model to open: " & Startup.FileToOpen)
            If Startup.FormExitType = StartupControl.FormExitOptions.startupFastTrackModel Then
                With Startup.FastTrackOptions
                    Console.WriteLine("Fast-Track: units " & CType(.UnitType, UnitTypeFlagEnum).ToString() & If(.MetricDefaults, " (metric defaults)", "") &
                        "; fluid " & .WorkingFluidName & " (database " & .WorkingFluidDB & ") at " & .FluidTemperature & " " & .FluidTemperatureUnits & ", " & .FluidPressure & " " & .FluidPressureUnits &
                        "; heat transfer " & .ModelHeatTransfer & "; modules XTS " & .UseXTS & ", GSC " & .UseGSC & ", SSL " & .UseSSL & ", APS " & .UseAPS & ", ANS " & .UseANS)
                End With
            End If
        End Using
        With ParameterData
            Console.WriteLine("Preferences: unit system " & CType(.UnitSystem, Units.unitsystemEnum).ToString() & If(.SIDefault, " (metric defaults)", "") &
                ", filter " & CType(.UnitFilter, Units.unitcommonlevelEnum).ToString() & ", industries [" & String.Join(",", .UnitIndustries) & "], pressure in " & .PreferredUnits(UNIT_TYPE_PRESSURE) &
                "; pipe material " & .DefaultMaterial & "; language " & CType(LanguageObj.OutputLanguage, languageNames).ToString() &
                "; workspace " & CType(WorkspacePref.PipeDrawMode, PipeDrawModeEnum).ToString() & ", grid " & WorkspacePref.ShowGrid)
        End With
        Console.WriteLine("Settings file: " & INI_FileName)
    End Function
    ''' <summary>
    ''' A spray junction J3 fed from the jet pump J2 by pipe P3 (two standard elbows), in group "Sprinkler"
    ''' with P2 (J1 to J2): one path from J1 to the spray. The host's results of a run: 120 gal/min through both pipes.
    ''' </summary>
    Private Sub AddSpray()
        ReDim Preserve JctObj(3)
        JctObj(3) = NewJunction(3, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.SPRAY, "Spray")
        MaxJctIndex = 3
        ReDim Preserve PipeObj(3)
        PipeObj(3) = NewPipe(3, 2, 3)
        PipeObj(3).PipeEquivLengthTableQuantities = New Single() {0, 0, 2, 0, 0, 0, 0, 0}
        MaxPipeIndex = 3
        JctObj(3).SetConnectedPipes(True)
        With WkspGroups.AddGroup("Sprinkler")
            .PipeList.AddRange({2, 3})
            .JctList.AddRange({1, 2, 3})
        End With
        For Each Pipe As Integer In {2, 3}
            SteadyPipeOutput(New KeyValuePair(Of Integer, Integer)(Pipe, PipeOutputParameters.OUT_PIPE_Q_AVG)) = 120
        Next
    End Sub

    ''' <summary>The NFPA sheet of the chosen group, written after the run and shown in the host's output window until it is closed.</summary>
    Private Sub ShowNFPASheet()
        ResetNFPAOutput()
        If Not OutputNFPAData() Then Exit Sub
        Using Output As New Form With {.Text = "NFPA Output", .Size = New Drawing.Size(1000, 700)}
            NFPASpreadSheetControl.Dock = DockStyle.Fill
            Output.Controls.Add(NFPASpreadSheetControl)
            Output.ShowDialog()
        End Using
    End Sub

    ''' <summary>A pump junction J3 for the pump dialogs: head, NPSHR and efficiency curve fits in gal/min, feet and percent.</summary>
    Private Sub AddPump()
        ReDim Preserve JctObj(3)
        JctObj(3) = NewJunction(3, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP, "Pump")
        With JctObj(3).JPump
            .FlowUnits = "gal/min" : .PressureUnits = "feet" : .PowerUnits = "Percent"
            With .AddConfig()
                .CurveFitConstant(0) = 150 : .CurveFitConstant(2) = -0.00009
                .NPSHCurveFitConstant(0) = 5 : .NPSHCurveFitConstant(2) = 0.00002
                .EffCurveFitConstant(1) = 0.2 : .EffCurveFitConstant(2) = -0.00016
                .RunoutFlow = 1200 : .MaxGraphX = 1200
            End With
        End With
        MaxJctIndex = 3
    End Sub

    ''' <summary>
    ''' A heat exchanger junction J3 with hot water (180 deg. F) in from J1 by pipe P3 and out to J2
    ''' by pipe P4; its data in the host's API (heat rate in specified, 20 lbm/sec of water); and
    ''' its thermal link to the second program's heat exchanger J1.
    ''' </summary>
    Private Sub AddHeatExchanger()
        ReDim Preserve JctObj(3)
        JctObj(3) = NewJunction(3, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.HEAT_EXCH, "Heat Exchanger")
        MaxJctIndex = 3
        ReDim Preserve PipeObj(4)
        PipeObj(3) = NewPipe(3, 1, 3)
        PipeObj(4) = NewPipe(4, 3, 2)
        MaxPipeIndex = 4
        For Each Pipe As CPipe In {PipeObj(3), PipeObj(4)}
            Pipe.FluidTemperature = 180
        Next
        JctObj(3).SetConnectedPipes(True)
        AFTAPI.AFTAPIService.HeatExchangers(3) = New AFTAPI.HeatExchangerData With {.MassFlow = 20}
        With ComponentData.SolutionUtilitiesData.HeatExchangerLinkManager
            .RunCrossAppHXLinking = True
            With .HeatExchangerLinkObj(.AddLink())
                .LinkID = ComponentData.SolutionUtilitiesData.HeatExchangerLinkManager.GetLinkIDToUse()
                .FathomJctTag = 3 : .FathomJctName = "J3 (Heat Exchanger)"
                .ArrowJctTag = 1 : .ArrowJctName = "J1 (Heat Exchanger)"
            End With
        End With
    End Sub

    ''' <summary>A junction editor, through the interface the host uses: junction index, usage, set-up, then modal.</summary>
    Private Function OpenJunction(ByVal FormName As String, ByVal JctIndex As Integer) As DialogResult
        Dim Editor As Form = NewDialog(FormName)
        If Editor Is Nothing Then Return DialogResult.Cancel
        Dim Common As JUNCTION.iCommonJunctionForm = TryCast(Editor, JUNCTION.iCommonJunctionForm)
        If Common Is Nothing Then
            Console.WriteLine(FormName & " is not complete in this build.")
            Return DialogResult.Cancel
        End If
        Common.cCurrentJctIndex = JctIndex
        Common.cFormUsage = specwinUsageEnum.specwinUsageNormal
        Common.cSetupFormBeforeLoad()
        Return Editor.ShowDialog()
    End Function

    ''' <summary>Creates the dialog and calls its Show method (the dialog's own modal call, or its set-up before ShowDialog), or ShowDialog when none is named.</summary>
    Private Function ShowVia(ByVal FormName As String, ByVal MethodName As String, ParamArray MethodArgs() As Object) As DialogResult
        Dim Dialog As Form = NewDialog(FormName)
        If Dialog Is Nothing Then Return DialogResult.Cancel
        If MethodName Is Nothing Then Return Dialog.ShowDialog()
        Dialog.GetType().GetMethod(MethodName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(Dialog, MethodArgs)
        ' A Show method that only sets the dialog up (ShowGroupFluid) leaves the modal call to its caller.
        If Dialog.DialogResult = DialogResult.None Then Return Dialog.ShowDialog()
        Return Dialog.DialogResult
    End Function

    Private Function NewDialog(ByVal FormName As String) As Form
        Dim DialogType As Type = GetType(CJctCommon).Assembly.GetType("CodeBase." & FormName)
        If DialogType Is Nothing Then
            Console.WriteLine(FormName & " is not in this build.")
            Return Nothing
        End If
        Return CType(Activator.CreateInstance(DialogType, True), Form)
    End Function

    ''' <summary>The pump's data that BuildData does not write: rated (design) flow or curves, their units, each configuration's curve fits.</summary>
    Private Sub PrintPump(ByVal Pump As CJctPump)
        With Pump
            Console.WriteLine("  pump: " & If(.PumpType = 1, "design flow " & .DesignFlowHead & " " & .DesignFlowHeadUnits, "curves") &
                "; flow in " & .FlowUnits & ", head in " & .PressureUnits & ", efficiency in " & .PowerUnits)
            For c As Integer = 1 To .NumConfigs
                Dim Config As CPumpConfiguration = .PumpConfig(c)
                Console.WriteLine("  configuration " & c & If(Config.RawDataFileName <> "", " (" & Config.RawDataFileName & ")", "") &
                    ": head [" & String.Join(" ", Enumerable.Range(0, Config.NumCurveFitConsts).Select(Function(k) Config.CurveFitConstant(k))) &
                    "], efficiency [" & String.Join(" ", Enumerable.Range(0, Config.NumEffCurveFitConsts).Select(Function(k) Config.EffCurveFitConstant(k))) &
                    "], NPSHR [" & String.Join(" ", Enumerable.Range(0, Config.NumNPSHCurveFitConsts).Select(Function(k) Config(k))) & "]")
            Next
        End With
    End Sub

    ''' <summary>A heat exchanger's results as the host's API gives them: the heat rate into its stream and the temperature of the pipe leaving it.</summary>
    Private Sub PrintHeatExchanger(ByVal Exchanger As CJctCommon)
        Dim Api As New AFTAPI.AFTAPIService
        Dim Outlet As String = "ERR"
        For p As Integer = 1 To MaxPipeIndex
            If PipeObj(p).UpstreamJctIndex = Exchanger.JctIndex Then
                Outlet = System.Xml.Linq.XElement.Parse(Api.AFTAPIGetPipeOutputValue(PipeObj(p).Number, AFTAPI.AFTAPIParameters.APIParamPipeOutput.TemperatureStagnationOutlet, "deg. R")).Descendants("value").First().Value
            End If
        Next
        If Outlet <> "ERR" Then Outlet = FormatNumber(ConvertTemperature(CDbl(Outlet), "deg. R", "deg. F"), 2) & " deg. F"
        Console.WriteLine("  heat exchanger: heat rate " & AFTAPI.AFTAPIService.HeatExchangers(Exchanger.Number).HeatRate & " Btu/s, outlet temperature " & Outlet)
    End Sub

    ''' <summary>Prints the system fluid, the pipes, the junctions with their type data, and the groups.</summary>
    Sub PrintModel()
        With SystemData
            Console.WriteLine("System fluid: " & .ProjectFluid(1).FluidName & " at " & .Temperature & " " & .TemperatureUnits & ", " & .Pressure & " " & .PressureUnits)
        End With
        For i As Integer = 1 To MaxPipeIndex
            With PipeObj(i)
                Console.WriteLine(.NumberAndName(True) & ": J" & JctObj(.UpstreamJctIndex).Number & " -> J" & JctObj(.DownstreamJctIndex).Number &
                    ", fluid " & .FluidName & " at " & .FluidTemperature & " " & .FluidTemperatureUnits & ", " & .FluidPressure & " " & .FluidPressureUnits)
            End With
        Next
        For i As Integer = 1 To MaxJctIndex
            With JctObj(i)
                Console.WriteLine(.NumberAndName(True) & ": " & JunctionTypeText(.JctType) & ", elevation " & .Elevation & " " & .ElevationUnits & ", pipes " & .NumberOfPipes)
                Console.WriteLine("  data: " & .BuildData(False, False))
                If .JctType = ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP Then PrintPump(.JPump)
                If AFTAPI.AFTAPIService.HeatExchangers.ContainsKey(.Number) Then PrintHeatExchanger(JctObj(i))
            End With
        Next
        For i As Integer = 1 To WkspGroups.NumGroups
            With WkspGroups(i)
                Console.WriteLine("Group " & .GroupName & ": " & .NumPipes() & " pipes, fluid " & If(.Apply, .Fluidname, "none"))
            End With
        Next
    End Sub

End Module
