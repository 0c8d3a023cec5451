''' <summary>
''' Calculate: a fluid and two properties give the engine's values in the output grid; the steam
''' table values (IAPWS) they are checked against are public facts.
''' </summary>
Public Class CalculateTests

    ' Mono may run the engine's (CPWCOMP's) type initializer when it compiles a test that calls into
    ' it, so the start that sets its data path runs here, before a test is compiled.
    Public Sub New()
        Viewer.Start()
        Viewer.SelectPureFluid("water", 1)
    End Sub

    <Fact>
    Public Sub Calculate_WaterAtOnePoint_FillsTheGridWithItsProperties()
        Dim Density As Integer = Viewer.OutputRow(propertyEnum.propertyDensity, "kg/m3")
        Dim SatPressure As Integer = Viewer.OutputRow(propertyEnum.propertyVaporPressure, "MPa")
        Dim Superheat As Integer = Viewer.OutputRow(propertyEnum.propertyTSuperSub, "deg. C")
        'The volume expansivity, shown as Output Control adds it, in units of an offset scale
        ReDim Preserve OutputData.ShownParameters(OutputData.ShownParameters.Length)
        OutputData.ShownParameters(OutputData.ShownParameters.Length - 1).PropertyIndex = propertyEnum.propertyBeta
        Dim Expansivity As Integer = Viewer.OutputRow(propertyEnum.propertyBeta, "1/deg. C")
        Viewer.SetInputs(inputmodeEnum.inputmodeSingle, propertyEnum.propertyPressure, {"1"},
                         propertyEnum.propertyTemperature, {"300"})
        MainForm.CMB_Property1Units.Text = "MPa"
        MainForm.CMB_Property2Units.Text = "deg. C"
        Viewer.Calculate()

        With MainForm.GRD_Output
            Assert.Equal("Vapor", CStr(.Item(1, 1).Value))
            Assert.Equal(3.876, CDbl(.Item(1, Density).Value), 1)        'steam at 1 MPa, 300 C
            Assert.Equal(8.588, CDbl(.Item(1, SatPressure).Value), 1)    'saturation at 300 C
            Assert.Equal(300 - 179.88, CDbl(.Item(1, Superheat).Value), 0) 'saturation at 1 MPa
            '(1/v)(dv/dT) from the steam table's volumes at 250 and 350 C: 0.0019 per degree
            Assert.InRange(CDbl(.Item(1, Expansivity).Value), 0.0017, 0.0021)
        End With
    End Sub

    <Fact>
    Public Sub Calculate_WaterOverATemperatureRange_FillsOneLinePerStep()
        Dim Density As Integer = Viewer.OutputRow(propertyEnum.propertyDensity, "kg/m3")
        Dim SatPressure As Integer = Viewer.OutputRow(propertyEnum.propertyVaporPressure, "MPa")
        Viewer.SetInputs(inputmodeEnum.inputmode2ndRange, propertyEnum.propertyPressure, {"1"},
                         propertyEnum.propertyTemperature, {"200", "300", "25"})
        MainForm.CMB_Property1Units.Text = "MPa"
        MainForm.CMB_Property2Units.Text = "deg. C"
        Viewer.Calculate()

        With MainForm.GRD_Output
            Assert.Equal(6, .RowCount)
            'The headers show their units on a second line
            Assert.Equal("Density" & vbNewLine & "(kg/m3)", CStr(.Item(Density, 0).Value))
            Assert.True(.Rows(0).Height > TextRenderer.MeasureText(CStr(.Item(Density, 0).Value), .Font).Height)
            Assert.Equal(DataGridViewTriState.True, .Item(Density, 0).InheritedStyle.WrapMode)
            Assert.Equal({"200", "225", "250", "275", "300"}, Enumerable.Range(1, 5).Select(Function(i) CStr(.Item(0, i).Value)))
            Assert.Equal(4.297, CDbl(.Item(Density, 3).Value), 1)        'steam at 1 MPa, 250 C
            Assert.Equal(3.976, CDbl(.Item(SatPressure, 3).Value), 1)    'saturation at 250 C
            For i As Integer = 2 To 5
                Assert.True(CDbl(.Item(Density, i).Value) < CDbl(.Item(Density, i - 1).Value))
            Next
        End With
    End Sub

    <Fact>
    Public Sub Calculate_WaterAtTwoPoints_FillsBothPointsAndTheirDifference()
        Dim Density As Integer = Viewer.OutputRow(propertyEnum.propertyDensity, "kg/m3")
        Viewer.SetInputs(inputmodeEnum.inputmodeTwoPoints, propertyEnum.propertyPressure, {"1", "1"},
                         propertyEnum.propertyTemperature, {"250", "300"})
        MainForm.CMB_Property1Units.Text = "MPa"
        MainForm.CMB_Property2Units.Text = "deg. C"
        Viewer.Calculate()

        With MainForm.GRD_Output
            Assert.Equal({"Point 1", "Point 2", "Difference"}, Enumerable.Range(1, 3).Select(Function(i) CStr(.Item(0, i).Value)))
            Assert.Equal(4.297, CDbl(.Item(Density, 1).Value), 1)        'steam at 1 MPa, 250 C
            Assert.Equal(3.876, CDbl(.Item(Density, 2).Value), 1)        'steam at 1 MPa, 300 C
            Assert.Equal(CDbl(.Item(Density, 2).Value) - CDbl(.Item(Density, 1).Value), CDbl(.Item(Density, 3).Value), 3)
        End With
    End Sub

    <Fact>
    Public Sub Calculate_LiquidWater_TakesTheWaterReferenceTerm()
        Dim Enthalpy As Integer = Viewer.OutputRow(propertyEnum.propertyEnthalpy, "kJ/kg")
        Dim Density As Integer = Viewer.OutputRow(propertyEnum.propertyDensity, "kg/m3")
        'The bulk modulus shown too, as Output Control adds it
        ReDim Preserve OutputData.ShownParameters(OutputData.ShownParameters.Length)
        OutputData.ShownParameters(OutputData.ShownParameters.Length - 1).PropertyIndex = propertyEnum.propertyBulkModulus
        Dim BulkModulus As Integer = Viewer.OutputRow(propertyEnum.propertyBulkModulus, "MPa")
        Viewer.SetInputs(inputmodeEnum.inputmodeTwoPoints, propertyEnum.propertyPressure, {"1", "1"},
                         propertyEnum.propertyTemperature, {"10", "150"})
        MainForm.CMB_Property1Units.Text = "MPa"
        MainForm.CMB_Property2Units.Text = "deg. C"
        Viewer.Calculate()

        With MainForm.GRD_Output
            Assert.Equal("Liquid", CStr(.Item(1, 1).Value))
            Assert.Equal(1000.13, CDbl(.Item(Density, 1).Value), 0)      'IAPWS-95 at 1 MPa, 10 C
            Assert.InRange(CDbl(.Item(Enthalpy, 3).Value), 583.6, 595.4)  '632.50 - 43.00 kJ/kg
            Assert.InRange(CDbl(.Item(BulkModulus, 1).Value), 2078, 2120) 'rho c^2, 2099 MPa
        End With
        LoadOutputPrefDefaults()
    End Sub

    <Fact>
    Public Sub Calculate_WaterAirMixture_FillsTheGridWithTheMixtureProperties()
        'The mixture as the mixture dialog puts it in the tree: a parent and its components, each
        'with its fraction in the tag, on a mole basis (2, as the dialog sets it)
        RemoveFluid()
        MixtureBasis = 2
        Dim Mixture As TreeNode = MainForm.TVW_ProjectFluids.Nodes.Add(MixKey(1, 1), "water-air")
        Mixture.Nodes.Add(MixKey(2, 1) & "1", "water (50%)").Tag = 0.5
        Mixture.Nodes.Add(MixKey(2, 1) & "2", "air (50%)").Tag = 0.5
        MainForm.FluidChanged()
        Assert.Equal(Fluid.FluidTypes.Mixture, MainForm.FluidType)

        Dim Density As Integer = Viewer.OutputRow(propertyEnum.propertyDensity, "kg/m3")
        Viewer.SetInputs(inputmodeEnum.inputmodeSingle, propertyEnum.propertyPressure, {"0.101325"},
                         propertyEnum.propertyTemperature, {"200"})
        MainForm.CMB_Property1Units.Text = "MPa"
        MainForm.CMB_Property2Units.Text = "deg. C"
        Viewer.Calculate()
        'A gas of molar mass (18.015 + 28.96) / 2 at 1 atm and 200 C: 0.6052 kg/m3 as an ideal gas
        Assert.InRange(CDbl(MainForm.GRD_Output.Item(1, Density).Value), 0.6, 0.611)
    End Sub

End Class
