''' <summary>
''' The system properties dialog's jobs through its own methods, as the host opens it: the standard
''' database's water at a temperature, its properties calculated, and OK writes them into SystemData.
''' </summary>
<Collection("Model")>
Public Class SystemPropertiesJobTests

    ''' <summary>The host's model: units, the standard database beside the program, one pipe and a user-specified system fluid.</summary>
    Private Shared Sub NewModel()
        EMPTY_VALUE = "None"
        SetVersionInfo()
        SetRegionalSettings()
        SetUpUnitArray()
        ReDim ParameterData.PreferredUnits(NUM_UNITS)
        LoadUnitPrefDefaults()
        CompData.NumCustomFluids = 0
        ReDim CompData.CustomFluidObj(0)
        CompData.DatabaseObj.RemoveRange(1, CompData.DatabaseObj.Count - 1)
        CUSTOM.OpenCustomFluidDatabase(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StandardFluids.dat"), 1)
        With SystemData
            .NumberOfProjectFluids = 1
            ReDim .ProjectFluid(1)
            .ProjectFluid(1) = New CFluid With {.FluidName = "User Specified", .FluidType = FLUIDDBUNSPECIFIED}
            .TemperatureUnits = "deg. C" : .PressureUnits = "atm"
            .DensityUnits = "kg/m3" : .ViscosityUnits = "centipoise" : .VaporPressureUnits = "kPa" : .BulkModulusUnits = "kPa"
            .AmbientPressure = 1 : .AmbientPressureUnits = "atm" : .AmbientPressSubZeroDensityUnits = "kg/m3"
            .STPTemperature = 15 : .STPTemperatureUnits = "deg. C" : .STPPressure = 1 : .STPPressureUnits = "atm"
            .Gravity = 1 : .ReTransLam = 2300 : .ReTransTurb = 4000
            .ViscosityData = New CViscosityModel
        End With
        ReDim PipeObj(1)
        PipeObj(1) = New CPipe With {.Defined = True, .Number = 1, .ID = 6, .IDUnits = "inches", .Length = 100, .LengthUnits = "feet", .FluidIndex = 1, .FluidName = "User Specified"}
        MaxPipeIndex = 1
    End Sub

    ''' <summary>As the user does: the standard database, its water added to the model, 20 deg. C, Calculate.</summary>
    Private Shared Sub ChooseStandardWater(ByVal Dialog As SystemPropertiesForm_Fathom)
        Dialog.OPT_Database_AFTStandard.Checked = True
        Dialog.LVW_AvailableFluids.FindItemWithText("Water at 1 atm").Selected = True
        Dialog.BTN_Add.PerformClick()
        Dialog.CMB_TemperatureUnits.AFTListSetSelectedItem("deg. C")
        Dialog.CMB_DensityUnits.AFTListSetSelectedItem("kg/m3")
        Dialog.CMB_VaporPressureUnits.AFTListSetSelectedItem("kPa")
        Dialog.TXT_Temperature.Text = "20"
        Dialog.BTN_Calculate.PerformClick()
    End Sub

    <Fact>
    Public Sub PipeFluidIsTheStandardWater()
        NewModel()
        Using Dialog As New SystemPropertiesForm_Fathom
            AddHandler Dialog.Shown, Sub()
                                         ChooseStandardWater(Dialog)
                                         Dialog.BTN_OK.PerformClick()
                                     End Sub
            Dialog.ShowPipeFluid(PipeObj(1))
        End Using
        With PipeObj(1)
            Assert.Equal("Water at 1 atm", .FluidName)
            Assert.Equal(998.2, .FluidDensity, 0)
            Assert.Equal("kg/m3", .FluidDensityUnits)
            Assert.Equal(1.0, .FluidViscosity, 1)
        End With
        Assert.Equal("User Specified", SystemData.ProjectFluid(1).FluidName)
    End Sub

    ''' <summary>The fluid group form: a group used as a fluid group gets its fluid through the system properties dialog.</summary>
    <Fact>
    Public Sub GroupGetsItsOwnFluid()
        NewModel()
        WkspGroups = New CGroupManager
        WkspGroups.AddGroup("Loop").PipeList.Add(1)
        Dim Driver As New Timer With {.Interval = 50}
        AddHandler Driver.Tick, Sub()
                                    For Each Open As Form In Application.OpenForms
                                        Dim Fluid As SystemPropertiesForm_Fathom = TryCast(Open, SystemPropertiesForm_Fathom)
                                        If Fluid Is Nothing OrElse Not Fluid.Visible Then Continue For
                                        Driver.Stop()
                                        ChooseStandardWater(Fluid)
                                        Fluid.BTN_OK.PerformClick()
                                        Exit For
                                    Next
                                End Sub
        Using Groups As New FluidGroupForm
            AddHandler Groups.Shown, Sub()
                                         Groups.GRD_Groups.Cell(Global.C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, 1, 0, 1, 0) = Global.C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                                         Driver.Start()
                                         GetType(FluidGroupForm).GetMethod("GRD_Groups_CellButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Groups, {Groups.GRD_Groups, New Global.C1.Win.C1FlexGrid.RowColEventArgs(1, 2)})
                                         Groups.BTN_OK.PerformClick()
                                     End Sub
            Groups.ShowDialog()
        End Using
        Driver.Dispose()
        Dim Group As CGroup = WkspGroups(1)
        Assert.True(Group.Apply)
        Assert.Equal("Water at 1 atm", Group.Fluidname)
    End Sub

    <Fact>
    Public Sub StandardWaterAtTemperatureIsAcceptedIntoSystemData()
        NewModel()
        Dim Shown As New Dictionary(Of String, String)
        Using Dialog As New SystemPropertiesForm_Fathom
            AddHandler Dialog.Shown,
                Sub()
                    ChooseStandardWater(Dialog)
                    For Each Box As TextBox In {Dialog.TXT_Density, Dialog.TXT_Viscosity, Dialog.TXT_VaporPressure, Dialog.TXT_BulkModulus}
                        Shown(Box.Name) = Box.Text
                    Next
                    Dialog.BTN_OK.PerformClick()
                End Sub
            Dialog.ShowSystemData()
        End Using

        ' IAPWS water at 20 deg. C: 998.2 kg/m3, 1.002 cP, 2.339 kPa
        Assert.Equal(998.2, CDbl(Shown("TXT_Density")), 0)
        Assert.Equal(1.0, CDbl(Shown("TXT_Viscosity")), 1)
        Assert.Equal(2.34, CDbl(Shown("TXT_VaporPressure")), 1)
        With SystemData
            Assert.Equal("Water at 1 atm", .ProjectFluid(1).FluidName)
            Assert.Equal(998.2, .Density, 0)
            Assert.Equal("kg/m3", .DensityUnits)
            Assert.Equal(1.0, .Viscosity, 1)
            Assert.Equal(2.34, .VaporPressure, 1)
        End With
    End Sub

    ''' <summary>
    ''' ASME water through the steam library: liquid, then superheated vapour, against the steam
    ''' tables; a pressure beyond the steam tables shows no properties. OK keeps the vapour.
    ''' </summary>
    <Fact>
    Public Sub AsmeWaterShowsSteamTablePropertiesOfLiquidAndVapour()
        NewModel()
        Dim Shown As New List(Of String)
        Using Dialog As New SystemPropertiesForm_Fathom
            AddHandler Dialog.Shown,
                Sub()
                    Dialog.OPT_Database_ASMESteam.Checked = True
                    Dialog.CMB_PressureUnits.AFTListSetSelectedItem("psia")
                    Dialog.CMB_TemperatureUnits.AFTListSetSelectedItem("deg. F")
                    Dialog.CMB_DensityUnits.AFTListSetSelectedItem("lbm/ft3")
                    Dialog.CMB_ViscosityUnits.AFTListSetSelectedItem("centipoise")
                    Dialog.CMB_VaporPressureUnits.AFTListSetSelectedItem("psia")
                    For Each State As String() In {({"50", "100"}), ({"20000", "500"}), ({"200", "600"})}
                        If State(0) = "200" Then Dialog.OPT_Phase_Gas.Checked = True
                        Dialog.TXT_Pressure.Text = State(0)
                        Dialog.TXT_Temperature.Text = State(1)
                        Dialog.BTN_Calculate.PerformClick()
                        Shown.Add(Dialog.TXT_Density.Text & " " & Dialog.TXT_Viscosity.Text & " " & Dialog.TXT_VaporPressure.Text)
                    Next
                    Dialog.BTN_OK.PerformClick()
                End Sub
            Dialog.ShowSystemData()
        End Using

        ' Steam tables: 50 psia, 100 deg. F: 0.01613 ft3/lbm, 0.681 cP, saturated at 0.9503 psia;
        ' 200 psia, 600 deg. F: 3.0586 ft3/lbm, 0.0208 cP.
        Dim Liquid As String() = Shown(0).Split(" "c), Vapour As String() = Shown(2).Split(" "c)
        Assert.Equal(62.0, CDbl(Liquid(0)), 1)
        Assert.Equal(0.68, CDbl(Liquid(1)), 2)
        Assert.Equal(0.95, CDbl(Liquid(2)), 2)
        Assert.Equal(0.327, CDbl(Vapour(0)), 3)
        Assert.Equal(0.021, CDbl(Vapour(1)), 3)
        Assert.Equal("", Vapour(2))
        Assert.Equal("  ", Shown(1))
        Assert.Equal("ASME '97 Water", SystemData.ProjectFluid(1).FluidName)
        Assert.Equal(0.327, SystemData.Density * Convert_To_lbm_ft3(SystemData.DensityUnits), 3)
    End Sub

    ''' <summary>
    ''' The Tornevia database behind its data licence (the test runs outside EXE mode, where the
    ''' program skips the check; the list filled and Add enabled as a passed check leaves them): the
    ''' shipped data's water added to the model, a gas pressure above its data refused, a pressure
    ''' entered and left, a temperature, Calculate, with no error message. The data folder is the one the Control.aft beside the
    ''' program names, as the program's start reads it.
    ''' </summary>
    <Fact>
    Public Sub TorneviaWaterIsAddedAndItsDensityCalculated()
        NewModel()
        SetupGlobalPaths()
        Dim Added As String = "", Density As String = "", Messages As Integer, Refused As Integer, Accuracy As Integer, Missing As String = ""
        Dim InfoFile As String = PathObj(gTorneviaPath).CurrentPath & "\CP18.DTR"
        Dim StoredAccuracy As Integer = SystemData.InterpolationAccuracy
        Using Dialog As New SystemPropertiesForm_Fathom, Answer As New Timer With {.Interval = 200}
            AddHandler Answer.Tick, Sub()
                                        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If Open.GetType().Name.Contains("MessageBox") Then Open.Close() : Messages += 1
                                        Next
                                    End Sub
            AddHandler Dialog.Shown,
                Sub()
                    Answer.Start()
                    ' A data file missing from the data folder is reported, and no fluid is loaded.
                    File.Move(InfoFile, InfoFile & ".moved")
                    Try
                        Dialog.OPT_Database_Tornevia.Checked = True
                    Finally
                        File.Delete(InfoFile) : File.Move(InfoFile & ".moved", InfoFile)
                    End Try
                    Missing = Messages & " " & NumTorneviaFluids : Messages = 0
                    TorneviaStatus = 1
                    GetType(SystemPropertiesForm_Fathom).GetMethod("LoadFluidsIntoList", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Dialog, {2, Dialog.LVW_AvailableFluids, True})
                    Dialog.BTN_Add.Enabled = True
                    Dialog.LVW_AvailableFluids.FindItemWithText("WATER").Selected = True
                    Dialog.BTN_Add.PerformClick()
                    Added = String.Join(",", Dialog.TVW_ProjectFluids.Nodes.Cast(Of TreeNode).Select(Function(Node) Node.Text))
                    Dialog.CMB_PressureUnits.AFTListSetSelectedItem("psia")
                    Dialog.CMB_TemperatureUnits.AFTListSetSelectedItem("deg. F")
                    Dialog.CMB_DensityUnits.AFTListSetSelectedItem("lbm/ft3")
                    ' A gas above the data's pressures is refused, and the accuracy picked on the form is not kept.
                    Dialog.OPT_PropertyAccuracy_High.Checked = True
                    Dialog.OPT_Phase_Gas.Checked = True
                    Dialog.TXT_Pressure.Focus()
                    Dialog.TXT_Pressure.Text = "100000"
                    Dialog.TXT_Temperature.Focus()
                    Refused = Messages : Messages = 0
                    Accuracy = SystemData.InterpolationAccuracy
                    Dialog.OPT_Phase_Liquid.Checked = True
                    Dialog.TXT_Pressure.Focus()
                    Dialog.TXT_Pressure.Text = "100"
                    Dialog.TXT_Temperature.Focus()
                    Dialog.TXT_Temperature.Text = "70"
                    Dialog.BTN_Calculate.PerformClick()
                    Density = Dialog.TXT_Density.Text
                    Dialog.BTN_Cancel.PerformClick()
                End Sub
            Dialog.ShowSystemData()
        End Using
        TorneviaStatus = 0
        Assert.Equal("1 0", Missing)
        Assert.Equal("WATER", Added)
        ' Steam tables: water at 100 psia and 70 deg. F, 0.016046 ft3/lbm
        Assert.Equal(62.3, CDbl(Density), 1)
        Assert.Equal(0, Messages)
        Assert.Equal(1, Refused)
        Assert.Equal(StoredAccuracy, Accuracy)
    End Sub

    ''' <summary>A viscosity model picked from the list shows its own page; the scaled data model shows the button to the NSL dialog.</summary>
    <Fact>
    Public Sub ViscosityModelShowsItsPage()
        NewModel()
        Dim Shown As New List(Of String)
        Using Dialog As New SystemPropertiesForm_Fathom
            AddHandler Dialog.Shown,
                Sub()
                    Dialog.SSTab.SelectedTabPage = Dialog.SSTab_ViscosityModel
                    For Each Model As String In {"Power Law", "Pulp Stock", "Scaled Data"}
                        Dialog.CMB_ViscModel.AFTListSetSelectedItem(Model)
                        Shown.Add(Model & ": " & Dialog.FRM_Nonnewtonian.Visible & " " & Dialog.IMG_PowerLaw.Visible & " " & Dialog.FRM_PulpStock.Visible & " " & Dialog.BTN_EnterScaledData.Visible)
                    Next
                    Dialog.BTN_Cancel.PerformClick()
                End Sub
            Dialog.ShowSystemData()
        End Using
        Assert.Equal({"Power Law: True True False False", "Pulp Stock: False False True False", "Scaled Data: False False False True"}, Shown)
    End Sub

    ''' <summary>
    ''' Units of the entered properties: a user-specified density stays as typed when its units
    ''' change and is written with them; a database fluid's calculated density is converted.
    ''' </summary>
    <Fact>
    Public Sub EnteredDensityKeepsOrConvertsWithItsUnits()
        NewModel()
        Dim Converted As String = ""
        Using Dialog As New SystemPropertiesForm_Fathom
            AddHandler Dialog.Shown, Sub()
                                         ChooseStandardWater(Dialog)
                                         Dialog.CMB_DensityUnits.AFTListSetSelectedItem("lbm/ft3")
                                         Converted = Dialog.TXT_Density.Text
                                         Dialog.OPT_Database_Unspecified.Checked = True
                                         Dialog.CMB_DensityUnits.AFTListSetSelectedItem("kg/m3")
                                         Dialog.TXT_Density.Text = "1000"
                                         Dialog.TXT_Viscosity.Text = "1"
                                         Dialog.CMB_DensityUnits.AFTListSetSelectedItem("lbm/ft3")
                                         Dialog.BTN_OK.PerformClick()
                                     End Sub
            Dialog.ShowSystemData()
        End Using
        Assert.Equal(62.32, CDbl(Converted), 2)
        Assert.Equal(1000.0F, SystemData.Density)
        Assert.Equal("lbm/ft3", SystemData.DensityUnits)
    End Sub

    ''' <summary>The rules the NSL grid and graph rest on: parameter names read back to their codes, 8V/D units, a head gradient in solver units.</summary>
    <Fact>
    Public Sub NSLParametersAndUnitsReadBack()
        For Each Flow As Integer In {ParameterEnum.VolumetricFlowrate, ParameterEnum.MassFlowRate, ParameterEnum.FlowVelocity, ParameterEnum.ReducedVelocity}
            Assert.Equal(Flow, JUNCTION.GetFlowTypeFromText(JUNCTION.FlowParameterText(Flow, 2)))
        Next
        For Each Pressure As Integer In {ParameterEnum.Head_Gradient, ParameterEnum.Pressure_Gradient, ParameterEnum.Pressure_Absolute}
            Assert.Equal(Pressure, JUNCTION.GetPressureTypeFromText(JUNCTION.PressureParameterText(Pressure, 2, 2, False)))
        Next
        Assert.Equal(-1, JUNCTION.GetFlowTypeFromText("Wall Shear Stress"))
        Assert.Equal(1.0, 60 * Convert_To_inverseseconds("1/min"), 6)
        Assert.Equal(UNIT_TYPE_TIME_INVERSE, GetUnitFamilyIndexFromUnitName("1/hr"))
        SetUpUnitArray()
        Dim HeadGradient As New CRawDataSet With {.XUnits = "feet/sec"}
        HeadGradient.YUnits(1) = "ft/100 ft"
        HeadGradient.AddXYData(1, 2, 1, 0, False)
        HeadGradient.SetupArraysInSolverUnits(-1, -1, -1)
        Assert.Equal(0.02F, HeadGradient.YValueSolverUnits(1, 1), 5)
    End Sub

    ''' <summary>Velocity (feet/sec), head gradient (ft/100 ft) and regime of an NSL test in a 6 inch pipe: laminar, then turbulent.</summary>
    Private Shared ReadOnly NSLTest As String() = {"1" & vbTab & "2" & vbTab & "Laminar", "2" & vbTab & "2.5" & vbTab & "Laminar", "3" & vbTab & "3" & vbTab & "Laminar",
                                                   "4" & vbTab & "5" & vbTab & "Turbulent", "5" & vbTab & "7" & vbTab & "Turbulent", "6" & vbTab & "9.5" & vbTab & "Turbulent"}

    ''' <summary>The NSL dialog as the system-properties dialog opens it: once shown, a test pipe of Diameter (Units) and Lines pasted as its data, then Job.</summary>
    Private Shared Sub WithPastedNSLData(ByVal Lines As String(), ByVal Diameter As String, ByVal Units As String, ByVal Job As Action(Of NSLScalingForm))
        NewModel()
        Using Owner As New SystemPropertiesForm_Fathom, Dialog As New NSLScalingForm
            Dialog.SetupFormBeforeLoad()
            Dialog.ShowData(SystemData.ProjectFluid(1), Owner)
            AddHandler Dialog.Shown,
                Sub()
                    Dialog.CMB_InnerDiameterUnits.AFTListSetSelectedItem(Units)
                    Dialog.TXT_InnerDiameter.Text = Diameter
                    Clipboard.SetText(String.Join(vbCrLf, Lines))
                    Dialog.GRD_Data.Select(3, 1)
                    Dialog.mPaste.PerformClick()
                    Job(Dialog)
                End Sub
            Dialog.ShowDialog()
        End Using
    End Sub

    <Fact>
    Public Sub NSLScalingDataIsPastedGraphedAndScaledUp()
        Dim Series As New List(Of DevExpress.XtraCharts.Series)
        WithPastedNSLData(NSLTest, "", "inches",
            Sub(Dialog)
                Dialog.CHK_ScaleupPlots.Checked = True
                Dialog.OPT_PlotScaleUp_Single.Checked = True
                ' The scale-up diameter is typed in feet and shown in inches before the test pipe's diameter is entered.
                Dialog.CMB_GraphIDUnits.AFTListSetSelectedItem("feet")
                Dialog.TXT_GraphID.Text = "1"
                Dialog.CMB_GraphIDUnits.AFTListSetSelectedItem("inches")
                Dialog.TXT_InnerDiameter.Text = "6"
                Dialog.BTN_Graph.PerformClick()
                Series.AddRange(Dialog.GRA_Curve.Series)
                Dialog.BTN_OK.PerformClick()
            End Sub)
        ' The test curve (six points and the transition between them), and the curve scaled to 12 inches:
        ' a laminar point keeps its wall shear stress at the same 8V/D, a turbulent one falls by 2^-1.25 at the same velocity.
        Assert.Equal(2, Series.Count)
        Assert.Equal(7, Series(0).Points.Count)
        Dim Test As List(Of DevExpress.XtraCharts.SeriesPoint) = Series(0).Points, Scaled As List(Of DevExpress.XtraCharts.SeriesPoint) = Series(1).Points
        Assert.Equal(2 * Test(0).Argument, Scaled(0).Argument, 4)
        Assert.Equal(Test(0).Values(0) / 2, Scaled(0).Values(0), 0)
        Assert.Equal(Test(4).Argument, Scaled(2).Argument, 4)
        Assert.Equal(Test(4).Values(0) * 2 ^ -1.25, Scaled(2).Values(0), 0)
    End Sub

    ''' <summary>The NSL dialog opened from the system dialog's scaled data button: Cancel keeps the fluid's scale data, OK stores the test.</summary>
    <Fact>
    Public Sub NSLDataFromTheSystemDialogIsStoredOnOKOnly()
        NewModel()
        Dim Points As New List(Of Integer), Answer As String = "Cancel"
        Dim Driver As New Timer With {.Interval = 50}
        AddHandler Driver.Tick, Sub()
                                    For Each Open As Form In Application.OpenForms
                                        Dim NSL As NSLScalingForm = TryCast(Open, NSLScalingForm)
                                        If NSL Is Nothing OrElse Not NSL.Visible Then Continue For
                                        Driver.Stop()
                                        NSL.TXT_InnerDiameter.Text = "6"
                                        Clipboard.SetText(String.Join(vbCrLf, NSLTest))
                                        NSL.GRD_Data.Select(3, 1)
                                        NSL.mPaste.PerformClick()
                                        If Answer = "OK" Then NSL.BTN_OK.PerformClick() Else NSL.BTN_Cancel.PerformClick()
                                        Exit For
                                    Next
                                End Sub
        Using Dialog As New SystemPropertiesForm_Fathom
            AddHandler Dialog.Shown, Sub()
                                         Dialog.SSTab.SelectedTabPage = Dialog.SSTab_ViscosityModel
                                         Dialog.CMB_ViscModel.AFTListSetSelectedItem("Scaled Data")
                                         For Each Answer In {"Cancel", "OK"}
                                             Driver.Start()
                                             Dialog.BTN_EnterScaledData.PerformClick()
                                             Points.Add(SystemData.ProjectFluid(1).NSLScaleData.NumDataPoints)
                                         Next
                                         Dialog.BTN_Cancel.PerformClick()
                                     End Sub
            Dialog.ShowSystemData()
        End Using
        Driver.Dispose()
        Assert.Equal({0, 6}, Points)
    End Sub

    <Fact>
    Public Sub NSLDataIsImportedFromAFileAndCleared()
        NewModel()
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "NSLTest.txt")
        File.WriteAllLines(FileName, Array.ConvertAll(NSLTest, Function(Line) Line.Replace(vbTab, ",")))
        Dim Imported, Cleared As New List(Of String)
        ' Stored reduced-velocity (8V/D) data read back with their parameter and units.
        SystemData.ProjectFluid(1).NSLScaleData.XUnits = "1/min"
        Using Owner As New SystemPropertiesForm_Fathom, Dialog As New NSLScalingForm
            Dialog.SetupFormBeforeLoad()
            Dialog.ShowData(SystemData.ProjectFluid(1), Owner)
            AddHandler Dialog.Shown,
                Sub()
                    Imported.Add(Dialog.GRD_Data.get_TextMatrix(1, 1) & " " & Dialog.GRD_Data.get_TextMatrix(2, 1))
                    GetType(NSLScalingForm).GetMethod("ImportNSLDataFromFile", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Dialog, {Dialog.GRD_Data, FileName, sepTypeEnum.sepTypeComma, False, -1})
                    For Row As Integer = 3 To 8
                        Imported.Add(Dialog.GRD_Data.get_TextMatrix(Row, 1) & " " & Dialog.GRD_Data.get_TextMatrix(Row, 2) & " " & Dialog.GRD_Data.get_TextMatrix(Row, 3))
                    Next
                    GetType(NSLScalingForm).GetMethod("ClearGrid", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Dialog, Nothing)
                    Cleared.Add(Dialog.GRD_Data.get_TextMatrix(6, 1) & Dialog.GRD_Data.get_TextMatrix(6, 2) & " " & Dialog.GRD_Data.get_TextMatrix(6, 3))
                    Dialog.BTN_Cancel.PerformClick()
                End Sub
            Dialog.ShowDialog()
        End Using
        Assert.Equal({"Reduced Velocity (8V/D) 1/min", "1 2 Laminar", "2 2.5 Laminar", "3 3 Laminar", "4 5 Turbulent", "5 7 Turbulent", "6 9.5 Turbulent"}, Imported)
        Assert.Equal({" Laminar"}, Cleared)
    End Sub

    ''' <summary>
    ''' A power-law fluid (K = 2 Pa-sec^0.5, n = 0.5, 1000 kg/m3) in a 5 cm pipe, laminar: flow (gal/min) and wall shear stress (psia).
    ''' The power-law correlation fitted to it passes through its first and last points.
    ''' </summary>
    <Fact>
    Public Sub NSLPowerLawCorrelationPassesThroughItsData()
        Dim PowerLawTest As String() = {"10" & vbTab & "0.002325" & vbTab & "Laminar", "20" & vbTab & "0.003289" & vbTab & "Laminar",
                                        "40" & vbTab & "0.004651" & vbTab & "Laminar", "80" & vbTab & "0.006577" & vbTab & "Laminar"}
        Dim Series As New List(Of DevExpress.XtraCharts.Series)
        WithPastedNSLData(PowerLawTest, "5", "cm",
            Sub(Dialog)
                Dialog.BTN_Graph.PerformClick()
                Dialog.CHK_CrossPlotCorrelation.Checked = True
                Series.AddRange(Dialog.GRA_Curve.Series)
                Dialog.BTN_Cancel.PerformClick()
            End Sub)
        Dim Data As List(Of DevExpress.XtraCharts.SeriesPoint) = Series(0).Points, Line As List(Of DevExpress.XtraCharts.SeriesPoint) = Series.Last().Points
        Assert.Equal("Power Law", Series.Last().Name)
        Assert.Equal(Data.First().Argument, Line.First().Argument, 3)
        Assert.InRange(Line.First().Values(0) / Data.First().Values(0), 0.97, 1.03)
        Assert.Equal(Data.Last().Argument, Line.Last().Argument, 3)
        Assert.InRange(Line.Last().Values(0) / Data.Last().Values(0), 0.97, 1.03)
    End Sub

    <Fact>
    Public Sub SlurryRawDataIsPastedFittedAndKept()
        NewModel()
        Dim Fit As String = ""
        Using Owner As New SystemPropertiesForm_Fathom, Dialog As New SlurryMRawDataForm
            Dialog.IsWaterSlurry = True
            Dialog.ShowSlurryForm(Owner)
            AddHandler Dialog.Shown,
                Sub()
                    ' (im-iw)/(Sm-Sw) = 10 V^-1.5; the last point is left out of the fit.
                    Clipboard.SetText(String.Join(vbCrLf, {"1" & vbTab & "10", "2" & vbTab & "3.5355", "4" & vbTab & "1.25", "8" & vbTab & "0.4419", "16" & vbTab & "5"}))
                    Dialog.GRD_Data.Select(2, 2)
                    ' The edit menu's command, as a click on its Paste item raises it (Mono's PerformClick raises only the item's Click).
                    GetType(SlurryMRawDataForm).GetMethod("mEditGrid_ItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Dialog, {Dialog.mEditGrid, New ToolStripItemClickedEventArgs(Dialog.mPaste)})
                    Dialog.GRD_Data.Cell(Global.C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, 6, 1, 6, 1) = Global.C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                    Dialog.BTN_PerformCurveFit.PerformClick()
                    Fit = Dialog.GRA_Curve.Titles(0).Text
                    Dialog.BTN_OK.PerformClick()
                End Sub
            Assert.Equal(DialogResult.OK, Dialog.ShowDialog())
            Assert.StartsWith("M = 1.5", Fit)
            Assert.Equal(1.5, Dialog.SolidM, 2)
            With Dialog.RawDataObj
                Assert.Equal(5, .NumDataPoints)
                Assert.Equal(-5.0F, .YValue(5, 1))
            End With
        End Using
    End Sub

    ''' <summary>A single column pasted into the head-term column lands there, beside the velocities pasted before it.</summary>
    <Fact>
    Public Sub SlurryRawDataColumnIsPastedIntoTheChosenColumn()
        NewModel()
        Dim Rows As New List(Of String)
        Using Owner As New SystemPropertiesForm_Fathom, Dialog As New SlurryMRawDataForm
            Dialog.IsWaterSlurry = True
            Dialog.ShowSlurryForm(Owner)
            AddHandler Dialog.Shown,
                Sub()
                    For Each Column As String() In {({"2", "1", "2"}), ({"3", "10", "3.5"})}
                        Clipboard.SetText(Column(1) & vbCrLf & Column(2))
                        Dialog.GRD_Data.Select(2, CInt(Column(0)))
                        GetType(SlurryMRawDataForm).GetMethod("mEditGrid_ItemClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Dialog, {Dialog.mEditGrid, New ToolStripItemClickedEventArgs(Dialog.mPaste)})
                    Next
                    For Row As Integer = 2 To 3
                        Rows.Add(Dialog.GRD_Data.get_TextMatrix(Row, 2) & " " & Dialog.GRD_Data.get_TextMatrix(Row, 3))
                    Next
                    Dialog.BTN_Cancel.PerformClick()
                End Sub
            Dialog.ShowDialog()
        End Using
        Assert.Equal({"1 10", "2 3.5"}, Rows)
    End Sub

    ''' <summary>
    ''' A simple settling slurry (the module's licence checked out): water with 50 g/L of solids of
    ''' 2650 kg/m3 at 20 deg. C. The concentration is accepted, with no message, and the slurry's
    ''' density calculated. Message boxes are closed as a user pressing OK.
    ''' </summary>
    <Fact>
    Public Sub SlurryConcentrationInGramsPerLitreIsAccepted()
        NewModel()
        SSLEnabled = True
        SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeSimple
        Dim Refused As Integer, Density As String = ""
        Using Dialog As New SystemPropertiesForm_Fathom, Answer As New Timer With {.Interval = 200}
            AddHandler Answer.Tick, Sub()
                                        For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If Open.GetType().Name.Contains("MessageBox") Then Open.Close() : Refused += 1
                                        Next
                                    End Sub
            AddHandler Dialog.Shown, Sub()
                                         Answer.Start()
                                         Dialog.SSTab.SelectedTabPage = Dialog.SSTab_SlurryData
                                         Dialog.OPT_SolidSource_User.Checked = True
                                         Dialog.OPT_SlurryCalcMethod_Simplified.Checked = True
                                         Dialog.TXT_SolidD50.Text = "0.2"
                                         Dialog.CMB_SolidD50Units.AFTListSetSelectedItem("mm")
                                         Dialog.OPT_SolidMCalc_User.Checked = True
                                         Dialog.TXT_SolidM.Text = "1.7"
                                         Dialog.TXT_SolidDensity.Text = "2650"
                                         Dialog.CMB_SolidDensityUnits.AFTListSetSelectedItem("kg/m3")
                                         Dialog.CMB_SlurryConcType.AFTListSetSelectedItem("Grams per Liter of Mixture")
                                         Dialog.TXT_SolidAmount.Text = "50"
                                         Dialog.TXT_SimpleTemperature.Text = "20"
                                         Dialog.BTN_CalcSlurryProps.PerformClick()
                                         Density = Dialog.TXT_SlurryDensity.Text
                                         Dialog.BTN_Cancel.PerformClick()
                                     End Sub
            Dialog.ShowSystemData()
        End Using
        SSLEnabled = False
        Assert.Equal(0, Refused)
        ' 998.2 kg/m3 of water, 50 g/L of solids displacing 50/2650 of it: 1029.4 kg/m3
        Assert.Equal(1029.4, CDbl(Density), 0)
    End Sub

    ''' <summary>
    ''' In a settling slurry, a fluid whose solid and its density are unchanged, with no density
    ''' override, has no solid change; a user solid typed with another density has one.
    ''' </summary>
    <Fact>
    Public Sub SlurrySolidChangesOnlyWhenItsDensityDiffers()
        NewModel()
        SSLEnabled = True
        Dim Sand = Function(Density As Single) As CFluid
                       Dim Fluid As New CFluid With {.NumSolidsAdded = 1, .FluidSolid = New CSolids With {.SolidName = "Sand", .DensityUnits = "kg/m3", .DensityCurveFitType = 1, .NumDensityCurveFitConstants = 1}}
                       Fluid.FluidSolid.DensityConstant(0) = Density
                       Return Fluid
                   End Function
        Dim Unchanged As Boolean = HasSolidInfoChanged(Sand(2650), Sand(2650)), Changed As Boolean = HasSolidInfoChanged(Sand(2650), Sand(2500))
        SSLEnabled = False
        Assert.Equal({False, True}, {Unchanged, Changed})
    End Sub

End Class
