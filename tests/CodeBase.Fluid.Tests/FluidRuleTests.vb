''' <summary>
''' The rules the fluid dialogs' jobs rest on that are already in the build: the non-Newtonian
''' friction factors the NSL scaling dialog draws its fitted curves with, the import format
''' dialog of the NSL and slurry raw-data imports, and a slurry's mixed properties.
''' </summary>
Public Class FluidRuleTests

    <Fact>
    Public Sub PowerLawFrictionIsNewtonianAtFlowIndexOne()
        ' Laminar: Darcy 64/Re; turbulent: near the Newtonian (Blasius) 0.316/Re^0.25.
        Assert.Equal(0.064, Solver3.fPowerLawCalc(1000, 1), 4)
        Assert.InRange(Solver3.fPowerLawCalc(100000, 1), 0.9 * 0.316 / 100000 ^ 0.25, 1.1 * 0.316 / 100000 ^ 0.25)
        ' Shear thinning lowers the turbulent friction at the same Reynolds number.
        Assert.True(Solver3.fPowerLawCalc(100000, 0.5) < Solver3.fPowerLawCalc(100000, 1))
    End Sub

    <Fact>
    Public Sub BinghamPlasticFrictionRisesWithYieldStress()
        ' No yield stress (Hedstrom 0) is Newtonian laminar flow, 64/Re.
        Assert.Equal(0.64, Solver3.fBinghamPlasticCalc(100, 0), 3)
        ' Buckingham-Reiner: with He = 1000 at Re = 100 the Fanning factor f solves
        ' f = 16/Re (1 + He/(6 Re) - He^4/(3 f^3 Re^7)).
        Dim f As Double = Solver3.fBinghamPlasticCalc(100, 1000) / 4
        Assert.Equal(f, 16 / 100 * (1 + 1000 / 600 - 1000.0 ^ 4 / (3 * f ^ 3 * 100.0 ^ 7)), 3)
        Assert.True(f > 0.16)
    End Sub

    <Fact>
    Public Sub ImportFormatGivesSeparatorAndHeaderChoice()
        Dim FileName As String = Path.GetTempFileName()
        File.WriteAllText(FileName, "Shear Rate" & vbTab & "Shear Stress" & vbCrLf & "10" & vbTab & "5" & vbCrLf)
        Using Dialog As New DataFormatForm
            Dialog.ShowPumpFormat(FileName, "Shear Rate, Shear Stress")
            Assert.Contains("10" & vbTab & "5", Dialog.TXT_Preview.Text)
            Assert.Equal(0, Dialog.Separator)
            Dialog.OPT_Separator_Tab.Checked = True
            Dialog.CHK_IgnoreFirstLine.Checked = True
            Assert.Equal(2, Dialog.Separator)
            Assert.True(Dialog.IgnoreFirstLine)
        End Using
        File.Delete(FileName)
    End Sub

    ' A slurry whose solid has no bulk modulus data keeps the liquid's bulk modulus.
    <Fact>
    Public Sub SlurryKeepsTheLiquidsBulkModulusWhenItsSolidHasNone()
        Dim Slurry As New CFluid With {.NumSolidsAdded = 1, .SolidMassFraction = 0.3, .SolidVolFraction = 0.1, .FluidSolid = New CSolids}
        Assert.Equal(300000.0, Slurry.GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyBulkModulus, 300000.0, "psia", 60.0, "deg. F"))
    End Sub

End Class
