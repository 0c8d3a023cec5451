' The tests share the program's fluid databases and model (module state) and open forms, which
' Mono's WinForms does not do from two threads at once: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The fluid database jobs through the fluid editor's own buttons (a custom fluid added from its
''' curve-fit data, graphed, renamed and deleted; a Bayer liquor added and edited), and the rules
''' they rest on: the standard database's fluids and their fits, temperatures in the fluid's own
''' units, and the database file that keeps each fluid.
''' </summary>
Public Class FluidJobTests

    ''' <summary>Opens the fluid databases as the host does: the standard one beside the program, then the user's.</summary>
    Private Shared Function OpenDatabases() As String
        SetVersionInfo()
        SetRegionalSettings()
        CompData.NumCustomFluids = 0
        ReDim CompData.CustomFluidObj(0)
        CompData.DatabaseObj.RemoveRange(1, CompData.DatabaseObj.Count - 1)
        CUSTOM.OpenCustomFluidDatabase(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StandardFluids.dat"), 1)
        OpenDatabases = Path.Combine(Path.GetTempPath(), "FluidJobTests.dat")
        File.Delete(OpenDatabases)
        CUSTOM.OpenCustomFluidDatabase(OpenDatabases, 0)
    End Function

    ''' <summary>Answers the modal dialogs that the next clicks open, one step to each as it shows.</summary>
    Private Shared Function Answer(ParamArray Steps() As Action(Of Form)) As Timer
        Dim Pending As New Queue(Of Action(Of Form))(Steps)
        Dim Seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Answer = New Timer With {.Interval = 50}
        AddHandler Answer.Tick, Sub()
                                    For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        If Pending.Count > 0 AndAlso Open.Visible AndAlso Seen.Add(Open) Then Pending.Dequeue()(Open)
                                    Next
                                End Sub
        Answer.Start()
    End Function

    Private Shared Sub Press(ByVal Dialog As Form, ByVal ButtonText As String)
        Dim Buttons As IEnumerable(Of Button) = Dialog.Controls.OfType(Of Button)()
        Buttons.First(Function(b) b.Text.Replace("&", "") = ButtonText).PerformClick()
    End Sub

    Private Shared Function Reread(ByVal Name As String) As CFluid
        Reread = New CFluid
        Dim RetCode As Integer
        CUSTOM.SetUpCustomFluidData(Name, Reread, 0, RetCode)
        Assert.Equal(0, RetCode)
    End Function

    <Fact>
    Public Sub CustomFluidIsAddedFromItsDataGraphedRenamedAndDeleted()
        Dim UserFile As String = OpenDatabases()
        SystemData.ProjectFluid = {Nothing, New CFluid}
        Dim Points As New List(Of Double)
        Using Editor As New FluidEditListForm
            Editor.Show()
            ' The standard database's fluids are listed, read only.
            Assert.Contains("Water at 1 atm", Editor.LST_Fluid.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
            ' Density 1000 - 0.5 T + 0.01 T^2 and viscosity 2 - 0.01 T (deg. C) at five points, fitted to order 2.
            Using Answer(Sub(Dialog)
                             Dim Fit As CurveFitConfigurationForm = Dialog
                             Fit.TXT_FluidName.Text = "Test Oil"
                             Fit.CMB_Order.SelectedIndex = 1
                             Fit.GRD_Data.set_TextMatrix(1, 0, "deg. C") : Fit.GRD_Data.set_TextMatrix(1, 1, "kg/m3")
                             For i As Integer = 0 To 4
                                 Dim T As Single = 20 * i
                                 Fit.GRD_Data.set_TextMatrix(2 + i, 0, T.ToString())
                                 Fit.GRD_Data.set_TextMatrix(2 + i, 1, (1000 - 0.5F * T + 0.01F * T * T).ToString())
                                 Fit.GRD_Data.set_TextMatrix(2 + i, 2, (2 - 0.01F * T).ToString())
                             Next
                             Fit.BTN_OK.PerformClick()
                         End Sub)
                Editor.BTN_AddFluid.PerformClick()
            End Using
            Assert.Equal("Test Oil", Editor.LST_Fluid.Text)
            Editor.CMB_GraphPropertyTypes.SelectedIndex = Editor.CMB_GraphPropertyTypes.AFTListGetIndex(PT_Density)
            Using Answer(Sub(Graph)
                             Points.AddRange(CType(Graph, QuickGraphForm).GRA_Curve.Series(0).Points.Cast(Of DevExpress.XtraCharts.SeriesPoint)().Select(Function(p) p.Values(0)))
                             Graph.Close()
                         End Sub)
                Editor.BTN_Graph.PerformClick()
            End Using
            Using Answer(Sub(Dialog)
                             CType(Dialog, NameForm).TXT_Name.Text = "Light Oil"
                             CType(Dialog, NameForm).BTN_OK.PerformClick()
                         End Sub)
                Editor.BTN_ChangeFluidName.PerformClick()
            End Using
            ' Kept in the user's file under the new name, with its units and fits.
            OpenDatabases_Reopen(UserFile)
            With Reread("Light Oil")
                Assert.Equal("deg. C", .TemperatureUnits)
                Assert.Equal("kg/m3", .DensityUnits)
                Assert.Equal(80.0F, .MaxTemp)
                Assert.Equal(1000.0, .GetDensityValue(50, False), 1)
                Assert.Equal(1.5, .GetViscosityValue(50, False), 3)
            End With
            Editor.LST_Fluid.SelectedIndex = Find_ListBox_ListIndex(Editor.LST_Fluid, "Light Oil")
            Using Answer(Sub(Box) Press(Box, "Yes"))
                Editor.BTN_DeleteFluid.PerformClick()
            End Using
        End Using
        ' The graph's density over the fluid's range, 0 to 80 deg. C (1024 kg/m3 there).
        Assert.InRange(Points.Count, 100, 101)
        Assert.Equal(1000.0, Points.First(), 1)
        Assert.InRange(Points.Last(), 1023.0, 1024.0)
        OpenDatabases_Reopen(UserFile)
        Assert.Equal(0, CUSTOM.GetCustomFluidIndex("Light Oil"))
        Assert.True(CUSTOM.GetCustomFluidIndex("Water at 1 atm") > 0)
    End Sub

    ''' <summary>Reads the databases' files again, as a new start of the program does.</summary>
    Private Shared Sub OpenDatabases_Reopen(ByVal UserFile As String)
        CompData.NumCustomFluids = 0
        ReDim CompData.CustomFluidObj(0)
        CompData.DatabaseObj.RemoveRange(1, CompData.DatabaseObj.Count - 1)
        CUSTOM.OpenCustomFluidDatabase(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StandardFluids.dat"), 1)
        CUSTOM.OpenCustomFluidDatabase(UserFile, 0)
    End Sub

    <Fact>
    Public Sub BayerLiquorIsAddedAndEdited()
        Dim UserFile As String = OpenDatabases()
        ' A Bayer liquor model: the editor offers the liquor type.
        SystemData.ProjectFluid = {Nothing, New CFluid With {.FluidType = FluidTypeEnum.fluidtypeBayer}}
        Using Editor As New FluidEditListForm
            Editor.Show()
            Using Answer(Sub(Choice)
                             CType(Choice, GeneralOptionsForm).OPT_GeneralOptions_Option1.Checked = True
                             CType(Choice, GeneralOptionsForm).BTN_OK.PerformClick()
                         End Sub,
                         Sub(Dialog)
                             Dim Liquor As BayerLiquorEditForm = Dialog
                             Liquor.TXT_FluidName.Text = "Plant Liquor"
                             Liquor.TXT_BayerTA.Text = "250" : Liquor.TXT_BayerTC.Text = "230" : Liquor.TXT_BayerA.Text = "120"
                             Liquor.TXT_BayerTOC.Text = "20" : Liquor.TXT_BayerSO4.Text = "15" : Liquor.TXT_BayerCl.Text = "8"
                             Liquor.BTN_OK.PerformClick()
                         End Sub)
                Editor.BTN_AddFluid.PerformClick()
            End Using
            Assert.Equal("Plant Liquor", Editor.LST_Fluid.Text)
            Using Answer(Sub(Dialog)
                             CType(Dialog, BayerLiquorEditForm).TXT_BayerTC.Text = "200"
                             CType(Dialog, BayerLiquorEditForm).BTN_OK.PerformClick()
                         End Sub)
                Editor.BTN_ChangeFluidConstants.PerformClick()
            End Using
        End Using
        OpenDatabases_Reopen(UserFile)
        With Reread("Plant Liquor")
            Assert.Equal(5, .FluidType)
            Assert.Equal(250.0F, .BayerTA)
            Assert.Equal(200.0F, .BayerTC)
            ' The liquor's properties at 80 deg. C: denser and more viscous than water, its vapour
            ' pressure lowered by the dissolved salts (water: 971.8 kg/m3, 0.355 cP, 47.4 kPa).
            Assert.InRange(.GetDensityValue(80, False), 1200, 1300)
            Assert.InRange(.GetViscosityValue(80, False), 1, 4)
            Assert.InRange(.GetVaporPressureValue(80), 30, 45)
        End With
    End Sub

    <Fact>
    Public Sub StandardWaterMatchesTheSteamTables()
        OpenDatabases()
        ' IAPWS values of liquid water at 1 atm and 20 deg. C.
        With Reread("Water at 1 atm")
            Assert.True(.FluidReadOnly)
            Assert.Equal(998.2, .GetDensityValue(20, False), 1)
            Assert.Equal(1.0016, .GetViscosityValue(20, False), 2)
            Assert.Equal(2.339, .GetVaporPressureValue(20), 2)
            Assert.Equal(2.193, .GetBulkModulusValue(20, False) / 1000000.0, 2)
            Assert.Equal(4.184, .GetSpecificHeatValue(20, False), 2)
        End With
    End Sub

    <Fact>
    Public Sub FunctionFitsTakeTheTemperatureInTheFluidsUnits()
        OpenDatabases()
        Dim Water As CFluid = Reread("Water at 1 atm")
        Dim Viscosity As Single = Water.GetViscosityValue(20, False), VaporPressure As Single = Water.GetVaporPressureValue(20)
        ' The function fits work in kelvin: 68 deg. F is the same 20 deg. C.
        Water.TemperatureUnits = "deg. F"
        Assert.Equal(Viscosity, Water.GetViscosityValue(68, False), 4)
        Assert.Equal(VaporPressure, Water.GetVaporPressureValue(68), 3)
    End Sub

    <Fact>
    Public Sub CustomFluidFileKeepsEveryField()
        Dim UserFile As String = OpenDatabases()
        Dim Fluid As CFluid = Reread("Heavy Water at 1 atm")
        Fluid.FluidName = "Copy"
        Fluid.ViscosityCurveFitType = CT_Interp_XY
        Dim Table As New CRawDataSet
        Table.AddXYData(10, 1.6, 1, 0, False)
        Table.AddXYData(50, 0.65, 1, 0, False)
        Fluid.CreateRawDataSet(Table)
        CUSTOM.AddCustomFluid(Fluid)
        OpenDatabases_Reopen(UserFile)
        Dim Copy As CFluid = Reread("Copy")
        Assert.Equal(Fluid.BuildData(), Copy.BuildData())
        Assert.Equal(1.125, Copy.GetViscosityValue(30, False), 3)
        ' A change is written over the fluid's record.
        Copy.MaxTemp = 90
        CUSTOM.ChangeCustomFluidData(Copy.DBSourceNum, Copy, "Copy")
        OpenDatabases_Reopen(UserFile)
        Assert.Equal(90.0F, Reread("Copy").MaxTemp)
    End Sub

End Class
