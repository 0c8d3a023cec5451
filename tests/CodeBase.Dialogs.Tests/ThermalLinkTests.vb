Imports System.Xml.Linq
Imports CodeBase.ArrowAPI

Public Class ThermalLinkTests

    ' The reply value as the thermal link reads it: <Get|Set>/Parameter/value.
    Private Shared Function Value(Reply As String, Optional Action As String = "Get") As String
        Return XElement.Parse(Reply).Element(Action).Element("Parameter").Element("value").Value
    End Function

    ' One iteration of the link on the second program's side, through the project's API client and
    ' its configured endpoint: the stand-in service started from stubs/ on this machine.
    <Fact>
    Public Sub OneIterationAgainstTheStandInService()
        Dim Exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ArrowAPIService.exe")
        Dim Info As New Diagnostics.ProcessStartInfo("mono", """" & Exe & """") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using Service = Diagnostics.Process.Start(Info)
            Try
                Assert.StartsWith("ready", Service.StandardOutput.ReadLine())
                Dim Client As New AFTAPIClient()
                Assert.False(Client.AFTAPIFormIsOpen())
                Assert.True(Client.AFTAPIModelIsDefined())
                Dim Exchangers = XElement.Parse(Client.AFTAPIGetAllObjects()).Elements("junction").Where(Function(j) j.Element("type").Value = "HEAT_EXCH")
                Dim Tag = CInt(Exchangers.Single().Element("number").Value)
                Dim Outlet = CInt(Value(Client.AFTAPIGetPipeTagsForJunction(Tag, 1)))
                Dim Units = XElement.Parse(Client.AFTAPIGetHeatExchangerInputValue(Tag, AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecTemp, "")).Element("Get").Element("Parameter").Element("units").Value
                Assert.Equal("deg. R", Units)
                Client.AFTAPILockModel()
                Assert.Equal("700", Value(Client.AFTAPISetHeatExchangerValue(Tag, AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecTemp, "700", Units), "Set"))
                Assert.Equal("ERR", Value(Client.AFTAPISetHeatExchangerValue(Tag, AFTAPIParametersAPIParamJunctionHeatExchangerInput.SecFlow, "5", "kg/sec"), "Set"))
                Assert.Equal("ERR", Value(Client.AFTAPIGetHeatExchangerOutputValue(Tag, AFTAPIParametersAPIParamJunctionHeatExchangerOutput.HeatRateIn, "Btu/s")))
                Assert.NotEqual("-2", CStr(Client.AFTAPIStartRun(True)))
                Dim HeatRate = CDbl(Value(Client.AFTAPIGetHeatExchangerOutputValue(Tag, AFTAPIParametersAPIParamJunctionHeatExchangerOutput.HeatRateIn, "Btu/s")))
                Dim Flow = CDbl(Value(Client.AFTAPIGetPipeOutputValue(Outlet, AFTAPIParametersAPIParamPipeOutput.MassFlowRate, "lbm/sec")))
                Dim OutletTemp = CDbl(Value(Client.AFTAPIGetPipeOutputValue(Outlet, AFTAPIParametersAPIParamPipeOutput.TemperatureStagnationOutlet, "deg. R")))
                Dim SpecHeat = CDbl(Value(Client.AFTAPIGetPipeOutputValue(Outlet, AFTAPIParametersAPIParamPipeOutput.SpecificHeatOutlet, "Btu/lbm-R")))
                ' Heat flows from the 700 R secondary into the 530 R primary, and no more than the
                ' secondary can give; the primary stream carries it away.
                Assert.InRange(HeatRate, 1, 5 * 1 * (700 - 530))
                Assert.Equal(HeatRate, Flow * SpecHeat * (OutletTemp - 530), 6)
                Client.AFTAPICreateInformationMessage("Thermal link converged")
                Client.AFTAPIUnlockModel()
                Assert.Equal("0", CStr(Client.AFTAPICancelRun()))
                Client.Close()
            Finally
                Service.StandardInput.Close()
                If Not Service.WaitForExit(10000) Then Service.Kill()
            End Try
        End Using
    End Sub

End Class
