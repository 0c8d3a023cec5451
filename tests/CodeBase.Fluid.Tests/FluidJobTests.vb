''' <summary>
''' The custom fluid database job through the dialogs' own methods: a fluid entered in the curve
''' fit dialog is fitted, saved, found again after the database file is read back, renamed and
''' deleted; and a table of the system properties kept through the table dialog.
''' </summary>
Public Class FluidJobTests

    ' The curve fit dialog's table: units in row 1, data from row 2; column 0 temperature,
    ' 1 density, 2 viscosity.
    Private Shared Sub EnterPoint(ByVal Dialog As CurveFitConfigurationForm, ByVal Row As Integer, ByVal T As Single, ByVal Density As Single, ByVal Viscosity As Single)
        Dialog.GRD_Data.set_TextMatrix(Row, 0, T.ToString())
        Dialog.GRD_Data.set_TextMatrix(Row, 1, Density.ToString())
        Dialog.GRD_Data.set_TextMatrix(Row, 2, Viscosity.ToString())
    End Sub

    Private Shared Sub ReopenDatabase(ByVal FileName As String)
        CompData.NumCustomFluids = 0
        ReDim CompData.CustomFluidObj(0)
        CompData.DatabaseObj.RemoveRange(1, CompData.DatabaseObj.Count - 1)
        CUSTOM.OpenCustomFluidDatabase(FileName, 0)
    End Sub

    <Fact>
    Public Sub CustomFluidIsFittedSavedRenamedAndDeleted()
        Common.SetRegionalSettings()
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "FluidJobTests.dat")
        File.Delete(FileName)
        ReopenDatabase(FileName)
        Using Editor As New FluidEditListForm, Fit As New CurveFitConfigurationForm
            Editor.CurrentFluidObj = New CFluid
            Fit.ShowFluidPropertyData(Editor, Editor.CurrentFluidObj, False)
            Fit.TXT_FluidName.Text = "Test Oil"
            Fit.CMB_Order.SelectedIndex = 1
            ' Density 1000 - 0.5 T + 0.01 T^2, viscosity 2 - 0.01 T.
            For i As Integer = 0 To 4
                Dim T As Single = 20 * i
                EnterPoint(Fit, 2 + i, T, 1000 - 0.5F * T + 0.01F * T * T, 2 - 0.01F * T)
            Next
            Fit.XferFluidDataFromForm(Editor)
            CUSTOM.AddCustomFluid(Editor.CurrentFluidObj)
        End Using

        ReopenDatabase(FileName)
        Dim Index As Integer = CUSTOM.GetCustomFluidIndex("Test Oil")
        Assert.True(Index > 0)
        With CompData.CustomFluidObj(Index)
            Assert.Equal(0.0F, .MinTemp)
            Assert.Equal(80.0F, .MaxTemp)
            Assert.Equal(1000 - 25 + 25, .GetDensityValue(50, False), 1)
            Assert.Equal(1.5, .GetViscosityValue(50, False), 3)
            Assert.Equal(.GetDensityValue(50, False), CUSTOM.GetCstmFluidProp(CUSTOM.CT_Polynomial, 50, {.DensityConstant(0), .DensityConstant(1), .DensityConstant(2)}, .FluidName), 2)
        End With

        Dim DBNum As Integer
        CUSTOM.ChngCstmFluidName(1, "Test Oil", "Light Oil", DBNum)
        ReopenDatabase(FileName)
        Assert.Equal(0, CUSTOM.GetCustomFluidIndex("Test Oil"))
        Assert.True(CUSTOM.GetCustomFluidIndex("Light Oil") > 0)

        CUSTOM.DelCstmFluid(1, "Light Oil")
        ReopenDatabase(FileName)
        Assert.Equal(0, CompData.NumCustomFluids)
        File.Delete(FileName)
    End Sub

    <Fact>
    Public Sub AmbientPressureTableKeepsValuesAndUnits()
        Dim Table As New CRawDataSet
        Table.XUnits = "meters"
        Table.AddXYData(0, 14.7, 1, 0, False)
        Table.AddXYData(1000, 13, 1, 0, False)
        Table.YUnits(1) = "psia"
        Using Dialog As New GeneralTableForm
            Dialog.ShowPAmbientTable(Table)
            Dim Result As New CRawDataSet
            Dialog.XferGridRawData(Result, 1, -1)
            Assert.Equal("meters", Result.XUnits)
            Assert.Equal("psia", Result.YUnits(1))
            Assert.Equal(2, Result.NumDataPoints)
            Assert.Equal(13.0F, Result.YValue(2, 1))
        End Using
    End Sub

End Class
