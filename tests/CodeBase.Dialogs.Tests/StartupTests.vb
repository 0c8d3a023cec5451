Imports CodeBase

' The start-up dialog as the host shows it at its start, driven through its own controls.
Public Class StartupTests
    Implements IDisposable

    Private Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "Startup Tests")
    Private ReadOnly SavedEmptyValue As String = EMPTY_VALUE

    ' The other tests' model keeps the program's state as it was: empty value, language, unit system.
    Public Sub Dispose() Implements IDisposable.Dispose
        EMPTY_VALUE = SavedEmptyValue
        LanguageObj = New CLanguage
        ParameterData.UnitSystem = Units.unitsystemEnum.unitsystemBoth
    End Sub

    ' What the host has when it shows the dialog: its units (both systems, US defaults, all units),
    ' its settings file, one pipe material, one recently used fluid (water at 1 atm, 70 deg. F,
    ' with heat transfer) and the models it opened last (the first no longer on disk).
    Private Shared Sub StartHost()
        Directory.CreateDirectory(Folder)
        EMPTY_VALUE = "None"
        SetVersionInfo()
        SetRegionalSettings()
        SetUpUnitArray()
        ReDim ParameterData.PreferredUnits(NUM_UNITS)
        ParameterData.UnitSystem = Units.unitsystemEnum.unitsystemBoth
        ParameterData.SIDefault = False
        LoadUnitPrefDefaults()
        ParameterData.UnitFilter = Units.unitcommonlevelEnum.unitcommonlevelComplete
        ParameterData.UnitIndustries = New List(Of Integer)
        ParameterData.DefaultMaterial = "(User Specified)"
        INI_FileName = Path.Combine(Folder, "Host.ini")
        File.WriteAllText(INI_FileName, "")
        INIFileNotFound = False
        LanguageObj = New CLanguage
        GeneralPref = New CGeneralPreferences
        WorkspacePref = New CWorkspacePreferences
        NumberOfPipeMaterials = 1
        PipeMaterialList = {Nothing, New CPipeMaterial With {.Name = "Steel"}}
        ReDim RecentFluidList(1)
        RecentFluidList(1) = New RecentFluidInfo With {.FluidDBType = FluidPackageEnum.fldpkgSteamCalc, .Name = "Water",
            .Pressure = 1, .PressureUnits = "atm", .Temperature = 70, .TemperatureUnits = "deg. F", .ModelHT = 2}
        LastFile(1) = Path.Combine(Folder, "gone.mdl")
        LastFile(2) = Path.Combine(Folder, "model.mdl")
        File.WriteAllText(LastFile(2), "")
    End Sub

    Private Shared Sub ClickLink(Link As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(Link, {New LinkLabelLinkClickedEventArgs(Link.Links(0))})
    End Sub

    ' Fast-Track: metric units, the recent fluid (its pressure, temperature and heat transfer come
    ' back into the inputs) and Start Building Model: the dialog returns that set-up with OK.
    <Fact>
    Public Sub FastTrack_StartBuildingModel_ReturnsTheChosenUnitsAndFluid()
        StartHost()
        Using Dialog As New StartupControl
            Dialog.Show()
            Dialog.OPT_UnitSystem_Metric.Checked = True
            Dialog.CMB_RecentFluids.SelectedIndex = 0
            Dialog.OPT_RecentFluid.Checked = True
            Dialog.BTN_BuildModel.PerformClick()
            Assert.Equal(DialogResult.OK, Dialog.DialogResult)
            Assert.Equal(StartupControl.FormExitOptions.startupFastTrackModel, Dialog.FormExitType)
            With Dialog.FastTrackOptions
                Assert.Equal(UnitTypeFlagEnum.UseMetric, CType(.UnitType, UnitTypeFlagEnum))
                Assert.True(.MetricDefaults)
                Assert.Equal(Of Object)({2, FLUIDDBASMESTEAM, 1, "Water", 1.0F, "atm", 70.0F, "deg. F", True},
                    {.WorkingFluidOption, .WorkingFluidDB, .WorkingFluidIndex, .WorkingFluidName, .FluidPressure, .FluidPressureUnits, .FluidTemperature, .FluidTemperatureUnits, .ModelHeatTransfer})
            End With
        End Using
    End Sub

    ' Water with no pressure given: the dialog asks for it and stays open, returning nothing yet.
    <Fact>
    Public Sub FastTrack_WaterWithoutPressure_KeepsTheDialogOpen()
        StartHost()
        Using Dialog As New StartupControl, Answer As Timer = CloseMessages()
            Dialog.Show()
            Dialog.OPT_Water.Checked = True
            Dialog.TXT_Temperature.Text = "70"
            Dialog.BTN_BuildModel.PerformClick()
            Assert.Equal(DialogResult.None, Dialog.DialogResult)
            Assert.True(Dialog.Visible)
        End Using
    End Sub

    ' Modeling preferences: metric units, common only, the pipe material and French (its language
    ' file beside the program) remembered: the program takes them, its settings file holds them and
    ' the next start reads them back.
    <Fact>
    Public Sub Preferences_Remember_WritesUnitsMaterialAndLanguageIntoTheSettings()
        StartHost()
        Dim French = BuildFilePath("FRENCH.XML", APP_DIR, 0)
        File.WriteAllText(French, "<Language><Phrase Group=""2"" English=""Units"">Unités</Phrase></Language>")
        Using Dialog As New StartupControl, Answer As Timer = CloseMessages()
            Dialog.Show()
            Dialog.BTN_Modify.PerformClick()
            Dialog.OPT_UnitSystem_Metric.Checked = True
            Dialog.OPT_UnitsCommon.Checked = True
            Dialog.LST_DefaultMaterial.AFTListSetSelectedItem("Steel", True)
            Dialog.LST_Lanquage.AFTListSetSelectedItem(languageNames.French, True)
            Dialog.BTN_RememberPreferences.PerformClick()
            Assert.False(Dialog.PNL_ModelingPrefContainer.Visible)
        End Using
        File.Delete(French)
        Assert.Equal(Units.unitsystemEnum.unitsystemMetric, CType(ParameterData.UnitSystem, Units.unitsystemEnum))
        Assert.Equal("Steel", ParameterData.DefaultMaterial)
        Assert.Equal("Unités", LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Units"))
        Dim Settings = File.ReadAllLines(INI_FileName).Select(Function(l) l.Replace(" ", "")).ToList()
        Assert.Contains("UnitSystem=2", Settings)
        Assert.Contains("DefaultMaterial=Steel", Settings)
        Assert.Contains("UnitFilter=1", Settings)
        Assert.Contains("OutputLanguage=1", Settings)
        ' The next start, with a new user's preferences, reads them back.
        ParameterData.UnitFilter = Units.unitcommonlevelEnum.unitcommonlevelComplete
        ParameterData.DefaultMaterial = "(User Specified)"
        LanguageObj = New CLanguage
        Read_INI_Preferences()
        Assert.Equal(Of Object)({Units.unitcommonlevelEnum.unitcommonlevelCommon, "Steel", languageNames.French},
            {CType(ParameterData.UnitFilter, Units.unitcommonlevelEnum), ParameterData.DefaultMaterial, CType(LanguageObj.OutputLanguage, languageNames)})
    End Sub

    ' A module enable is a licence check: with no key, CrypKey or eLicense licence (the stand-ins
    ' refuse) the box clears, says so, and the module is not used by the model.
    <Fact>
    Public Sub ModuleEnable_IsRefusedByTheLicenceCheck()
        StartHost()
        XTSTotkenState = copyproStateEnum.copyproStateUnknown
        EXE_Mode = True
        Try
            Using Dialog As New StartupControl
                Dialog.Show()
                Dialog.CHK_XTS.Checked = True
                Assert.False(Dialog.CHK_XTS.Checked)
                Assert.True(Dialog.LBL_XTS.Visible)
                Assert.Equal(copyproStateEnum.copyproStateNotAvailable, XTSTotkenState)
                Assert.False(XTSEnabled)
                Dialog.OPT_NoFluid.Checked = True
                Dialog.BTN_BuildModel.PerformClick()
                Assert.False(Dialog.FastTrackOptions.UseXTS)
            End Using
        Finally
            EXE_Mode = False
        End Try
    End Sub

    ' The recent models list shows those still on disk: the first link opens the second model.
    ' Browse opens the file chosen in the host's open dialog.
    <Fact>
    Public Sub OpenModel_FromTheRecentListOrBrowsed()
        StartHost()
        Using Dialog As New StartupControl
            Dialog.Show()
            Assert.False(Dialog.LLBL_File2.Visible)
            ClickLink(Dialog.LLBL_File1)
            Assert.Equal(DialogResult.OK, Dialog.DialogResult)
            Assert.Equal(StartupControl.FormExitOptions.startupOpenModel, Dialog.FormExitType)
            Assert.Equal(LastFile(2), Dialog.FileToOpen)
        End Using
        Using Dialog As New StartupControl
            Dialog.Show()
            FORMMDI.FileDialogAnswer = LastFile(1)
            Dialog.BTN_BrowseToFile.PerformClick()
            Assert.Equal(LastFile(1), Dialog.FileToOpen)
        End Using
    End Sub

    ' The unit rules the choices rest on: a system shows its own units and takes its defaults as
    ' preferred; Common keeps only the defaults; an industry adds all units of its families.
    <Fact>
    Public Sub Units_SystemFilterAndIndustry_ShowTheirUnits()
        StartHost()
        Dim Shown = Function(Family As Integer) Enumerable.Range(1, UnitFamily(Family).NumUnits).
            Where(Function(i) UnitFamily(Family).UnitType(i).Status = NORMAL_UNIT_STATUS).Select(Function(i) UnitFamily(Family).UnitType(i).Name).ToList()
        ResetUnitSystem(Units.unitsystemEnum.unitsystemEnglish, False)
        Assert.Contains("feet", Shown(UNIT_TYPE_LENGTH))
        Assert.DoesNotContain("meters", Shown(UNIT_TYPE_LENGTH))
        Assert.Equal("feet", ParameterData.PreferredUnits(UNIT_TYPE_LENGTH))
        FilterUnits(Units.unitcommonlevelEnum.unitcommonlevelCommon)
        Assert.Equal({"feet"}, Shown(UNIT_TYPE_LENGTH))
        AddIndustryUnitTypes(New List(Of Integer) From {1})
        Assert.Contains("miles", Shown(UNIT_TYPE_LENGTH))
        Assert.Equal({UnitFamily(UNIT_TYPE_AREA).DefaultUnits(1)}, Shown(UNIT_TYPE_AREA))
    End Sub

    ' Common units plus two industries: leaving one keeps the other's units shown.
    <Fact>
    Public Sub Preferences_UncheckingAnIndustry_KeepsTheOtherIndustrysUnits()
        StartHost()
        Using Dialog As New StartupControl
            Dialog.Show()
            Dialog.BTN_Modify.PerformClick()
            Dialog.OPT_UnitsCommonPlusIndustry.Checked = True
            Dialog.CHK_UnitsCivil.Checked = True
            Dialog.CHK_UnitsSlurry.Checked = True
            Dialog.CHK_UnitsSlurry.Checked = False
        End Using
        Dim Miles As Integer = UnitFamily(UNIT_TYPE_LENGTH).GetCustomIndex("miles")
        Assert.Equal(NORMAL_UNIT_STATUS, UnitFamily(UNIT_TYPE_LENGTH).UnitType(Miles).Status)
        Assert.Equal({1}, ParameterData.UnitIndustries)
    End Sub

    ' Closes the message boxes the dialog shows while a test runs (as a user pressing OK).
    Private Shared Function CloseMessages() As Timer
        CloseMessages = New Timer With {.Interval = 200}
        AddHandler CloseMessages.Tick, Sub()
                                           For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                               If Open.GetType().Name.Contains("MessageBox") Then Open.Close()
                                           Next
                                       End Sub
        CloseMessages.Start()
    End Function

End Class
