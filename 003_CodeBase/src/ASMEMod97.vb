''' <summary>
''' The ASME (IAPWS-IF97) steam calls of the fluid dialogs, through the steam library's StmCalc
''' (GlobalMod). Values go in and come out in the units of GetAppUnitsForStmCalc: psia, deg. R,
''' Btu/lbm, lbm/ft3 ...
''' </summary>
Friend Module ASMEMod97

    ' The range of IAPWS-IF97: 273.15 K to 1073.15 K up to 100 MPa, and to 2273.15 K up to 50 MPa.
    Private Const MinTemperatureR As Double = 273.15 * 1.8
    Private Const MaxTemperatureR As Double = 1073.15 * 1.8
    Private Const MaxHighTemperatureR As Double = 2273.15 * 1.8
    Private Const HighTemperatureMaxPressurePsia As Double = 50000000.0 * 0.0001450377

    ''' <summary>
    ''' Finds the NumToFind properties FindType(1 ...) from the two known properties of types Type1
    ''' and Type2 into Solved(1 ...). ResultFlag is 0 when all were solved; StmCalc gives NaN for a
    ''' state outside the steam tables.
    ''' </summary>
    Friend Sub CalcASME97Props(ByVal Type1 As Integer, ByVal Value1 As Double, ByVal Units1 As String, ByVal Type2 As Integer, ByVal Value2 As Double, ByVal Units2 As String, ByVal NumToFind As Integer, ByVal FindType() As Integer, ByVal Solved() As Double, ByVal AllowPhase As FLUID.allowphaseEnum, ByRef ResultFlag As Integer)
        ResultFlag = 0
        For i As Integer = 1 To NumToFind
            Solved(i) = GlobalMod.StmCalc(Type1, Type2, FindType(i), Value1, Value2)
            If Double.IsNaN(Solved(i)) Then ResultFlag = 1
        Next
    End Sub

    ''' <summary>The temperature range (deg. R) of the steam tables at Pressure (psia).</summary>
    Friend Sub CalcSteamCalcTempLimits(ByVal Phase As Integer, ByVal Pressure As Double, ByRef MaxTemperature As Single, ByRef MinTemperature As Single)
        MinTemperature = CSng(MinTemperatureR)
        MaxTemperature = CSng(If(Pressure <= HighTemperatureMaxPressurePsia, MaxHighTemperatureR, MaxTemperatureR))
    End Sub

End Module
