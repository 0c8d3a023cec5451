Imports System.Reflection

''' <summary>
''' The viewer's jobs through its own classes, as StartForm and CPViewMain join them.
''' </summary>
Public Class ViewerTests

    Private Shared Function DosPath(ByVal Name As String) As String
        Return Path.Combine(Viewer.Folder, Name).Replace("/", "\")
    End Function

    <Fact>
    Public Sub Start_BehindTheLaunchCheck_ShowsTheMainWindowWithANewProject()
        Viewer.Start()

        Assert.True(MainForm.Visible)
        Assert.Equal(AFTAppName & " - [Untitled]", MainForm.Text)
        Assert.True(File.Exists(INI_FileName))
        Assert.StartsWith(Viewer.Folder.Replace("/", "\"), INI_FileName.Replace("/", "\"))
        Assert.Equal(propertyEnum.propertyPressure, MainForm.Property1Type)
        Assert.Equal(propertyEnum.propertyTemperature, MainForm.Property2Type)
        Assert.Equal(ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE), MainForm.Property1Units)
        Assert.False(MainForm.BTN_Calculate.Enabled)
    End Sub

    <Fact>
    Public Sub Fluid_InTheTree_GetsAnAliasAndJoinsTheRecentFluids()
        Viewer.Start()
        Viewer.SelectPureFluid("nitrogen", 2)
        Viewer.SelectPureFluid("water", 1)

        Assert.Equal(Fluid.FluidTypes.Pure, MainForm.FluidType)
        Assert.Equal("water", CStr(MainForm.CMB_RecentFluids.Items(0)))
        Assert.Equal("nitrogen", CStr(MainForm.CMB_RecentFluids.Items(1)))

        TreeNodeClicked(MainForm.TVW_ProjectFluids.Nodes(0))
        MainForm.TXT_Alias.Text = "H2O"
        MainForm.BTN_SetAlias.PerformClick()
        Assert.Equal("H2O", GetAliasName("water"))
        Assert.Equal("H2O (water)", CStr(MainForm.CMB_RecentFluids.Items(0)))

        'The INI file keeps the list for the next start
        NumRecentFluids = 0
        Read_INI_RecentFluids()
        Assert.True(NumRecentFluids >= 2)
        Assert.Equal("H2O (water)", CStr(MainForm.CMB_RecentFluids.Items(0)))
    End Sub

    <Fact>
    Public Sub ControlAft_ItsLastSectionRunningToTheEnd_NamesTheDataFolder()
        Viewer.Start()
        'A user's Control.aft (read before the one beside the program) with LF line ends and no end after its last line
        Dim DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tornevia Data")
        Dim UserControl As String = BuildFilePath("Control.aft", APP_DATA_DIR, 0).Replace("\", "/")
        File.WriteAllText(UserControl, "[CONTROL FLAGS]" & vbLf & "USBIdleTime=30" & vbLf & "[SEARCH PATHS]" & vbLf & "TorneviaDataPath=" & DataFolder)
        Try
            SetupGlobalPaths()
            Assert.Equal(DataFolder, PathObj(gTorneviaPath).CurrentPath)
            Assert.Equal(30, USBNetworkIdleTimeMin)
        Finally
            File.Delete(UserControl)
            SetupGlobalPaths()
        End Try
    End Sub

    <Fact>
    Public Sub Project_SavedAsCpv_OpensFromTheRecentFilesWithItsFluidAndInputs()
        Viewer.Start()
        Viewer.SelectPureFluid("water", 1)
        Viewer.SetInputs(inputmodeEnum.inputmodeTwoPoints, propertyEnum.propertyPressure, {"5", "7"},
                         propertyEnum.propertyTemperature, {"80", "120"})
        'Units other than the preferred ones
        MainForm.CMB_Property1Units.Text = "bar"
        MainForm.CMB_Property2Units.Text = "deg. C"
        Assert.NotEqual("bar", ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE))
        Dim FileName As String = Path.Combine(Viewer.Folder, "project.cpv")
        Using Answer As Timer = Viewer.FileDialogAnswer(FileName)
            MainForm.MNU_File_SaveAs.PerformClick()
        End Using
        Assert.Equal(AFTAppName & " - [project]", MainForm.Text)
        Assert.Equal("&1 - project.cpv (" & FileName & ")", MainForm.MNU_File_Recent0.Text)

        Dim Lines() As String = Viewer.ReadLines(FileName)
        Assert.Equal("AFT Tornevia Viewer " & GetAppVersionString(1) & " Input File", Lines(0))
        Assert.Contains("[INPUT PREFERENCES]", Lines)
        Assert.Contains("Prop Type= 1", Lines)
        Assert.Contains("Property #1= 1,Pressure,bar,1,5,7", Lines)
        Assert.Contains("[UNIT PREFERENCES]", Lines)

        'A new project over an output scrolled to its last column
        Viewer.Calculate()
        MainForm.GRD_Output.CurrentCell = MainForm.GRD_Output(MainForm.GRD_Output.ColumnCount - 1, 0)
        NewProject()
        MainForm.GRD_Output.Refresh()
        Assert.Equal(0, MainForm.TVW_ProjectFluids.Nodes.Count)
        MainForm.MNU_File_Recent0.PerformClick()

        Assert.Equal("water", MainForm.TVW_ProjectFluids.Nodes(0).Text)
        Assert.Equal(inputmodeEnum.inputmodeTwoPoints, MainForm.InputMode)
        Assert.Equal(propertyEnum.propertyPressure, MainForm.Property1Type)
        Assert.Equal(propertyEnum.propertyTemperature, MainForm.Property2Type)
        Assert.Equal("bar", MainForm.Property1Units)
        Assert.Equal("deg. C", MainForm.Property2Units)
        Assert.Equal(120.0, MainForm.Property2Value2)
        Assert.True(MainForm.TXT_Property2Value2.Visible)
        Assert.Equal(AFTAppName & " - [project]", MainForm.Text)
        Assert.Equal(FileName, LastFile(0))
        'It calculates at the saved units: liquid water at 5 bar and 80 C
        Dim Density As Integer = Viewer.OutputRow(propertyEnum.propertyDensity, "kg/m3")
        Viewer.Calculate()
        Assert.Equal(971.99, CDbl(MainForm.GRD_Output.Item(Density, 1).Value), 1)
    End Sub

    <Fact>
    Public Sub TorneviaVersion_CheckedFromAnotherFolder_PassesAndLeavesThatFolderCurrent()
        Viewer.Start()
        Directory.SetCurrentDirectory(Viewer.Folder)
        Fluid.CheckTorneviaVersion()
        Assert.Equal(Viewer.Folder, CurDir())
    End Sub

    ''' <summary>
    ''' Opens the mixture dialog as the main window's Create Mixture button does.
    ''' </summary>
    Private Shared Function OpenMixtureForm() As CreateMixtureForm
        Dim Form As New CreateMixtureForm With {.Tag = "mixture"}
        OpenMixtureForm = Form
        Dim Message As String = Viewer.MessageOf(Sub() Form.Show())
        'It lists the database's fluids once the Tornevia data licence is granted; the stand-ins
        'refuse it, so the list ends at the licence message and the test lists them as the dialog
        'does behind that check
        Assert.StartsWith("There was a problem obtaining a license for the Tornevia fluid database.", Message)
        If NumTorneviaFluids = 0 Then LoadTorneviaFluidsFromDisk()
        For i As Integer = 1 To NumTorneviaFluids
            If Not String.IsNullOrWhiteSpace(TorneviaFluid(i).Name) Then
                OpenMixtureForm.LVW_AvailableFluids.Items.Add(New ListViewItem(TorneviaFluid(i).Name) With {.Name = MixKey(0, 0) & i})
            End If
        Next
    End Function

    Private Shared Sub AddComponent(ByVal Form As CreateMixtureForm, ByVal IR As Integer, ByVal Percent As String)
        Form.LVW_AvailableFluids.SelectedItems.Clear()
        Form.LVW_AvailableFluids.Items(MixKey(0, 0) & IR).Selected = True
        Form.TXT_Fraction.Text = Percent
        Form.BTN_AddToMixture.PerformClick()
    End Sub

    <Fact>
    Public Sub Mixture_ExportedAsCpt_ImportsIntoTheTree()
        Viewer.Start()
        RemoveFluid()
        Dim FileName As String = Path.Combine(Viewer.Folder, "wet air.cpt")
        Dim Builder As CreateMixtureForm = OpenMixtureForm()
        Builder.TXT_NewMixtureName.Text = "wet air"
        AddComponent(Builder, 1, "40")
        AddComponent(Builder, 2, "60")
        Assert.True(Builder.BTN_ExportMixture.Enabled)
        Using Answer As Timer = Viewer.FileDialogAnswer(FileName)
            Builder.BTN_ExportMixture.PerformClick()
        End Using
        Builder.Close()
        'One line: name, basis, number of components, then each one's name, index and fraction
        Assert.Equal({"wet air,Mass,2,WATER,1,0.4,AIR,2,0.6"}, File.ReadAllLines(FileName))

        Dim Importer As CreateMixtureForm = OpenMixtureForm()
        Using Answer As Timer = Viewer.FileDialogAnswer(FileName)
            Importer.BTN_ImportMixture.PerformClick()
        End Using
        Importer.BTN_OK.PerformClick()
        MainForm.FluidChanged()

        Assert.Equal(Fluid.FluidTypes.Mixture, MainForm.FluidType)
        Assert.Equal(1, MixtureBasis)
        With MainForm.TVW_ProjectFluids.Nodes(0)
            Assert.StartsWith("wet air", .Text)
            Assert.Equal({"WATER (40%)", "AIR (60%)"}, .Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
            Assert.Equal(0.6, CDbl(.Nodes(1).Tag), 5)
        End With
    End Sub

    <Fact>
    Public Sub Units_ConvertWithinTheirFamilies()
        Viewer.Start()

        Assert.Equal("Temperature Units", UnitFamily(UNIT_TYPE_TEMPERATURE).FamilyName)
        Assert.Equal("Pressure Units", UnitFamily(UnitType.PressureUnit).FamilyName)
        Assert.Equal("Temperature Differential Units", UnitFamily(UnitType.TempDiffUnit).FamilyName)
        Assert.Equal(212.0, ConvertValue(100, UnitType.TemperatureUnit, "deg. C", "deg. F"), 6)
        Assert.Equal(18.0, ConvertValue(10, UnitType.TempDiffUnit, "deg. C", "deg. F"), 6)
        Assert.Equal(14.696, ConvertValue(1, UnitType.PressureUnit, "atm", "psia"), 3)
        Assert.Equal(1000.0, ConvertValue(1, UnitType.DensityUnit, "gram/cm3", "kg/m3"), 3)
        Assert.Equal(3.28084, GetConversionFactor(UNIT_LENGTH, "meters", "feet"), 5)
        Assert.Equal(1000000.0, ConvertValue(1, UNIT_LENGTH, "inches", "microinches"), 0)
        Assert.Equal(1000000.0, Convert_To_Feet("inches") * Convert_From_Feet("microinches"), 0)
        'The viewer's output in N/cm: 72 dyn/cm is 0.072 N/m
        Assert.Equal(0.00072, 72 * Convert_From_Dynes_p_cm("N/cm"), 9)
        '1 kW-hr is 3600 kJ, so 3.6 MJ
        Assert.Equal(3.6, Convert_To_kW_hr("MJ"), 9)
        Assert.Equal("deg. C", ChangeBetaUnitsToTemperature("deg. C"))
        Assert.Equal("feet", GetDefaultUnits(UNIT_TYPE_LENGTH, UNIT_OPTION_ENG))
        Assert.Equal("meters", GetDefaultUnits(UNIT_TYPE_LENGTH, UNIT_OPTION_METRIC))
    End Sub

    <Fact>
    Public Sub Range_StepsFromTheFirstValueToTheSecond()
        Viewer.Start()
        Viewer.SelectPureFluid("water", 1)
        Viewer.SetInputs(inputmodeEnum.inputmode2ndRange, propertyEnum.propertyPressure, {"100"},
                         propertyEnum.propertyTemperature, {"300", "400", "25"})

        Assert.Equal(propertyEnum.propertyTemperature, GetPropertyTypeForRange())
        Assert.True(RangeCheck())
        Assert.Equal(5, NumRangeCalcs())
        Assert.True(CheckCalcButtonEnabled())

        SetupGridHeaders(inputmodeEnum.inputmode2ndRange)
        Assert.Equal("300", CStr(MainForm.GRD_Output.Item(0, 1).Value))
        Assert.Equal("400", CStr(MainForm.GRD_Output.Item(0, 5).Value))

        MainForm.TXT_Property2Value2.Text = "390"
        Assert.Equal(4, NumRangeCalcs())

        'A step of 0 is refused with its message, and no output is shown
        MainForm.TXT_Property2Inc.Text = "0"
        Assert.StartsWith("The range increment must be nonzero", Viewer.MessageOf(AddressOf Viewer.Calculate))
        Assert.Equal(0, MainForm.GRD_Output.RowCount)
    End Sub

    ''' <summary>
    ''' Fills the single-point grid with values of the shown parameters: pressure 14.696 and the
    ''' rest flagged as not available.
    ''' </summary>
    Private Shared Function LoadSinglePointGrid() As Integer
        Viewer.Start()
        Viewer.SelectPureFluid("water", 1)
        Dim PressureIndex As Integer = 0
        For i As Integer = 1 To OutputData.ShownParameters.Length - 1
            If OutputData.ShownParameters(i).PropertyIndex = propertyEnum.propertyPressure Then
                PressureIndex = i
                OutputData.ShownParameters(i).Units = "psia"
            End If
        Next
        SetupGridHeaders(inputmodeEnum.inputmodeSingle)
        For i As Integer = 1 To OutputData.ShownParameters.Length - 1
            ResultsMatrix(i, 1) = If(i = PressureIndex, 14.696, GetSpecialOutputFlags(OutputType.Generic))
        Next
        LoadOutputGrid(inputmodeEnum.inputmodeSingle)
        Return PressureIndex
    End Function

    <Fact>
    Public Sub Output_IsExportedWithTheChosenDelimiterAndQuotes()
        Dim PressureIndex As Integer = LoadSinglePointGrid()
        Assert.Equal("Pressure  (psia)", CStr(MainForm.GRD_Output.Item(0, PressureIndex).Value))
        Assert.Equal(14.696, CDbl(MainForm.GRD_Output.Item(1, PressureIndex).Value), 3)
        Assert.Equal(EMPTY_VALUE, CStr(MainForm.GRD_Output.Item(1, If(PressureIndex = 1, 2, 1)).Value))

        Dim FileName As String = Path.Combine(Viewer.Folder, "output.csv")
        ExportOutput(FileName, ",", Chr(34))
        Dim Lines() As String = File.ReadAllLines(FileName)
        Assert.Equal(OutputData.ShownParameters.Length, Lines.Length)
        Assert.StartsWith("""Pressure  (psia)"",""14.69", Lines(PressureIndex))

        ExportOutput(FileName, vbTab, "")
        Assert.StartsWith("Pressure  (psia)" & vbTab & "14.69", File.ReadAllLines(FileName)(PressureIndex))
    End Sub

    <Fact>
    Public Sub OutputColumn_ChangesToOtherUnits()
        Dim PressureIndex As Integer = LoadSinglePointGrid()
        MainForm.GRD_Output.CurrentCell = MainForm.GRD_Output.Item(0, PressureIndex)

        Dim UnitForm As New UnitChangeForm
        UnitForm.OutputParameter = OutputData.ShownParameters(PressureIndex)
        UnitForm.OutputParameterIndex = PressureIndex
        UnitForm.Show()
        UnitForm.LST_Units.SelectedIndex = UnitForm.LST_Units.Items.IndexOf("atm")
        GetType(UnitChangeForm).GetMethod("BTN_OK_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(UnitForm, Nothing)

        Assert.Equal("atm", OutputData.ShownParameters(PressureIndex).Units)
        Assert.Equal(1.0, CDbl(MainForm.GRD_Output.Item(1, PressureIndex).Value), 3)
        Assert.Equal("Pressure  (atm)", CStr(MainForm.GRD_Output.Item(0, PressureIndex).Value))
    End Sub

    <Fact>
    Public Sub UnitPreferences_AreKeptInTheINIFile()
        Viewer.Start()
        ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE) = "bar"
        Write_INI_UnitPref()

        LoadUnitPrefDefaults()
        Assert.NotEqual("bar", ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE))
        Assert.True(Read_INI_UnitPref(0))
        Assert.Equal("bar", ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE))
        Dim Units As String = Viewer.ReadLines(INI_FileName).First(Function(l) l.StartsWith("Preferred Units="))
        Assert.Equal(38, Units.Split(","c).Length)
        LoadUnitPrefDefaults()
        Write_INI_UnitPref()
    End Sub

    <Fact>
    Public Sub OutputControl_IsKeptInTheINIFile()
        Viewer.Start()
        OutputData.Digits = 4
        OutputData.ShownParameters(1).PropertyIndex = propertyEnum.propertyEntropy
        Dim Order() As Integer = OutputData.ShownParameters.Skip(1).Select(Function(p) p.PropertyIndex).ToArray()
        Write_INI_OutputPref()

        LoadOutputPrefDefaults()
        Assert.Equal(6, OutputData.Digits)
        Assert.True(Read_INI_OutputPref(0))
        Assert.Equal(4, OutputData.Digits)
        Assert.Equal(Order, OutputData.ShownParameters.Skip(1).Select(Function(p) p.PropertyIndex).ToArray())
        LoadOutputPrefDefaults()
        Write_INI_OutputPref()
    End Sub

    ''' <summary>
    ''' Saves a preferences dialog's settings to a .dat file through its Save button, then loads
    ''' them into a new dialog through its Load button and takes them with OK.
    ''' </summary>
    Private Shared Sub SaveAndLoadPreferences(Of T As {Form, New})(ByVal FileName As String, ByVal SaveButton As String,
                                                                 ByVal LoadButton As String, ByVal ResetDefaults As Action)
        Dim Click As Func(Of Form, String, Button) = Function(f, Name) CType(f.Controls.Find(Name, True)(0), Button)
        Dim Saving As New T
        Saving.Show()
        Using Answer As Timer = Viewer.FileDialogAnswer(FileName)
            Click(Saving, SaveButton).PerformClick()
        End Using
        Saving.Close()
        ResetDefaults()
        Dim Loading As New T
        Loading.Show()
        Using Answer As Timer = Viewer.FileDialogAnswer(FileName)
            Click(Loading, LoadButton).PerformClick()
        End Using
        Click(Loading, "BTN_OK").PerformClick()
    End Sub

    <Fact>
    Public Sub UnitPreferences_SavedAsDat_LoadBack()
        Viewer.Start()
        ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE) = "bar"
        Dim FileName As String = Path.Combine(Viewer.Folder, "units.dat")
        SaveAndLoadPreferences(Of UnitPreferenceForm)(FileName, "BTN_SavePrefs", "BTN_LoadPrefs", AddressOf LoadUnitPrefDefaults)

        Assert.Equal("bar", ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE))
        Assert.Equal("bar", MainForm.Property1Units)
        Dim Lines() As String = Viewer.ReadLines(FileName)
        Assert.Equal("[Unit Preferences]", Lines(2))
        Assert.Equal(38, Lines.First(Function(l) l.StartsWith("Preferred Units=")).Split(","c).Length)
        LoadUnitPrefDefaults()
    End Sub

    <Fact>
    Public Sub OutputControl_SavedAsDat_LoadsBack()
        Viewer.Start()
        RemoveFluid()
        OutputData.Digits = 4
        Dim FileName As String = Path.Combine(Viewer.Folder, "output.dat")
        SaveAndLoadPreferences(Of OutputPreferenceForm)(FileName, "BTN_SaveFormat", "BTN_LoadFormat", AddressOf LoadOutputPrefDefaults)

        Assert.Equal(4, OutputData.Digits)
        Assert.Equal("[Output Preferences]", Viewer.ReadLines(FileName)(2))
        LoadOutputPrefDefaults()
    End Sub

    <Fact>
    Public Sub OutputControl_AppDefaults_ShowThePreferredUnits()
        Viewer.Start()
        ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE) = "bar"
        Dim Dialog As New OutputPreferenceForm
        Dialog.Show()
        Dialog.BTN_AppDefaults.PerformClick()
        Dialog.BTN_OK.PerformClick()

        Assert.Equal("bar", OutputData.ShownParameters.First(Function(p) p.PropertyIndex = propertyEnum.propertyPressure).Units)
        LoadUnitPrefDefaults()
        LoadOutputPrefDefaults()
    End Sub

    <Fact>
    Public Sub AboutAndSupport_ShowTheProgramAndItsMaker()
        Viewer.Start()
        Dim About As New AboutForm
        About.Show()
        Assert.StartsWith(AFTAppName & " ", About.LBL_AppTitle.Text)
        Assert.Equal("About " & AFTAppName, About.Text)
        About.Close()
        Dim Support As New SupportForm
        Support.Show()
        Assert.Contains("support@", Support.LBL_AFT.Text)
        Support.Close()
    End Sub

    <Fact>
    Public Sub Order_ShowsOnlyInTheDemoWithTheOrderingInformation()
        Viewer.Start()
        'This build is no demo (DemoType 0), so the menu is hidden; the test opens the form behind that check
        Assert.False(MainForm.MNU_Help_Order.Available)
        Dim Order As New OrderForm
        Order.Show()
        Assert.Equal(AFTAppName & " Ordering Information", Order.Text)
        Assert.NotNull(Order.PIC_AppIcon.Image)
        Order.BTN_Close.PerformClick()
        Assert.True(Order.IsDisposed)
    End Sub

    <Fact>
    Public Sub Help_OpensTheProgramsHelpFile()
        Viewer.Start()
        Dim Message As String = Viewer.MessageOf(Sub() MainForm.MNU_Help_Contents.PerformClick())
        'The help file is not shipped: the program says which one it looked for, beside the program
        Assert.Equal(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CPView3.chm").Replace("/", "\"), HelpFilePath.Replace("/", "\"))
        Assert.Equal("Could not find a CPView3.chm file in your installation directory.", Message)
    End Sub

    <Fact>
    Public Sub Quit_WritesTheRecentFilesAndReleasesTheObjects()
        Viewer.Start()
        LastFile(0) = DosPath("quit.cpv")
        File.WriteAllText(LastFile(0).Replace("\", "/"), "")
        ModelSavedFlag = True

        Assert.True(Quit(False, False))
        Assert.Contains("1=" & DosPath("quit.cpv"), Viewer.ReadLines(INI_FileName))
        Assert.Null(PropOutputParams)
        Assert.Null(UnitFamily)

        'The next test starts from a set-up program again
        ReDim PropOutputParams(31)
        SetupGlobalPaths()
        SetUpUnitArray()
        SetUpOutputParamObjects()
    End Sub

    <Fact>
    Public Sub UserLog_HoldsTheCurrentUserUntilQuit()
        Viewer.Start()
        Dim LogFile As String = BuildFilePath(AppName & "User.log", LOG_DIR, CInt(ProtectionMode))
        AddCurrentUser(logfileTypeEnum.logfileApp, 1, 0)
        Dim Lines() As String = Viewer.ReadLines(LogFile)
        Assert.Contains("Number of Current Users=1", Lines)
        Assert.Contains(Environment.UserName, Lines.First(Function(l) l.StartsWith("User1=")))

        RemoveCurrentUser(logfileTypeEnum.logfileApp)
        Lines = Viewer.ReadLines(LogFile)
        Assert.Contains("Number of Current Users=0", Lines)

        'With Log All Usage set in it (by hand, as its administrator does), the month's usage log dates each session
        File.WriteAllLines(LogFile.Replace("\", "/"), Lines.Select(Function(l) If(l = "Log All Usage=False", "Log All Usage=True", l)))
        AddCurrentUser(logfileTypeEnum.logfileApp, 1, 0)
        RemoveCurrentUser(logfileTypeEnum.logfileApp)
        Dim UsageLog As String = BuildFilePath(AppName & " Usage " & Now.ToString("yyyy-MM") & ".Log ", LOG_DIR, CInt(ProtectionMode))
        Dim Usage() As String = Viewer.ReadLines(UsageLog.Replace("\", "/"))
        Assert.EndsWith(" for " & Now.ToString("MMMM yyyy"), Usage(0))
        Dim Session() As String = Usage.Last(Function(l) l.StartsWith("User")).Split(","c).Select(Function(f) f.Trim()).ToArray()
        'Month-day-year and a 24-hour time: the session's log-on and log-off, and the log's last update
        For Each Stamp As String In {Session(2) & " " & Session(3), Session(8) & " " & Session(9), Usage.First(Function(l) l.StartsWith("Updated On=")).Substring(11)}
            Assert.InRange(Date.ParseExact(Stamp, "MM-dd-yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture), Now.AddMinutes(-1), Now)
        Next
    End Sub

    <Fact>
    Public Sub DebugLog_TakesTheLine()
        Viewer.Start()
        WriteDebugLineToFile("viewer test line", 0)
        Assert.Contains("viewer test line", File.ReadAllText(BuildFilePath("GeneralDebugFile.txt", APP_DIR, 0)))
    End Sub

End Class
