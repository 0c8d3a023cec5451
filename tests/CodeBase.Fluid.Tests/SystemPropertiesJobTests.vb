''' <summary>
''' The system properties dialog's main job through its own methods, as the host opens it
''' (ShowSystemData): the standard database, one of its fluids at a temperature and pressure, its
''' properties calculated, and OK writes them into SystemData.
''' </summary>
Public Class SystemPropertiesJobTests

    ''' <summary>A standard-database fluid whose properties are straight lines in deg. C.</summary>
    Private Shared Function LinearFluid() As CFluid
        LinearFluid = New CFluid
        With LinearFluid
            .FluidName = "Test Water" : .FluidType = FLUIDDBAFTSTANDARD
            .TemperatureUnits = "deg. C" : .MinTemp = 0 : .MaxTemp = 100
            .DensityUnits = "kg/m3" : .ViscosityUnits = "centipoise" : .VaporPressureUnits = "kPa" : .BulkModulusUnits = "kPa"
            .DensityCurveFitType = -3 : .DensityConstant(0) = 1000 : .DensityConstant(1) = -0.5F
            .ViscosityCurveFitType = -3 : .ViscosityConstant(0) = 2 : .ViscosityConstant(1) = -0.01F
            .VaporPressureCurveFitType = -3 : .VaporPressureConstant(0) = 1 : .VaporPressureConstant(1) = 0.1F
            .BulkModulusCurveFitType = -3 : .BulkModulusConstant(0) = 2000000
        End With
    End Function

    <Fact>
    Public Sub StandardFluidAtTemperatureAndPressureIsAcceptedIntoSystemData()
        SetVersionInfo()
        SetRegionalSettings()
        SetUpUnitArray()
        ReDim ParameterData.PreferredUnits(37)
        LoadUnitPrefDefaults()
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "SystemPropertiesJobTests.dat")
        File.Delete(FileName)
        CompData.NumCustomFluids = 0
        ReDim CompData.CustomFluidObj(0)
        CompData.DatabaseObj.RemoveRange(1, CompData.DatabaseObj.Count - 1)
        CUSTOM.OpenCustomFluidDatabase(FileName, 0)
        CUSTOM.AddCustomFluid(LinearFluid())
        With SystemData
            .NumberOfProjectFluids = 1
            ReDim .ProjectFluid(1)
            .ProjectFluid(1) = New CFluid With {.FluidType = FLUIDDBUNSPECIFIED}
            .TemperatureUnits = "deg. C" : .PressureUnits = "atm"
            .DensityUnits = "kg/m3" : .ViscosityUnits = "centipoise" : .VaporPressureUnits = "kPa" : .BulkModulusUnits = "kPa"
            .AmbientPressure = 1 : .AmbientPressureUnits = "atm" : .AmbientPressSubZeroDensityUnits = "kg/m3"
            .STPTemperature = 15 : .STPTemperatureUnits = "deg. C" : .STPPressure = 1 : .STPPressureUnits = "atm"
            .Gravity = 1 : .ReTransLam = 2300 : .ReTransTurb = 4000
            .ViscosityData = New CViscosityModel
        End With

        Dim Shown As New Dictionary(Of String, String)
        Using Dialog As New SystemPropertiesForm_Fathom
            AddHandler Dialog.Shown,
                Sub()
                    Dialog.OPT_Database_AFTStandard.Checked = True
                    Dialog.LVW_AvailableFluids.FindItemWithText("Test Water").Selected = True
                    Dialog.BTN_Add.PerformClick()
                    Dialog.TXT_Temperature.Text = "20"
                    Dialog.TXT_Pressure.Text = "1"
                    Dialog.BTN_Calculate.PerformClick()
                    For Each Box As TextBox In {Dialog.TXT_Density, Dialog.TXT_Viscosity, Dialog.TXT_VaporPressure, Dialog.TXT_BulkModulus}
                        Shown(Box.Name) = Box.Text
                    Next
                    Dialog.BTN_OK.PerformClick()
                End Sub
            Dialog.ShowSystemData()
        End Using

        Assert.Equal(990.0, CDbl(Shown("TXT_Density")), 1)
        Assert.Equal(1.8, CDbl(Shown("TXT_Viscosity")), 3)
        Assert.Equal(3.0, CDbl(Shown("TXT_VaporPressure")), 3)
        Assert.Equal(2000000.0, CDbl(Shown("TXT_BulkModulus")), 0)
        With SystemData
            Assert.Equal("Test Water", .ProjectFluid(1).FluidName)
            Assert.Equal(20.0F, .Temperature)
            Assert.Equal(990.0, .Density, 1)
            Assert.Equal(1.8, .Viscosity, 3)
        End With
    End Sub

End Class
