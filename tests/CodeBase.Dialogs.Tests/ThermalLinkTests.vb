Imports System.Xml.Linq
Imports CodeBase.ArrowAPI

Public Class ThermalLinkTests

    ' The reply value as the thermal link reads it: <Get|Set>/Parameter/value.
    Private Shared Function Value(Reply As String, Optional Action As String = "Get") As String
        Return XElement.Parse(Reply).Element(Action).Element("Parameter").Element("value").Value
    End Function

    ' The stand-in service started from stubs/ on this machine (it ends when its input closes).
    Private Shared Function StartService() As Diagnostics.Process
        Dim Exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ArrowAPIService.exe")
        Dim Info As New Diagnostics.ProcessStartInfo("mono", """" & Exe & """") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        StartService = Diagnostics.Process.Start(Info)
        Assert.StartsWith("ready", StartService.StandardOutput.ReadLine())
    End Function

    Private Shared Sub StopService(Service As Diagnostics.Process)
        Service.StandardInput.Close()
        If Not Service.WaitForExit(10000) Then Service.Kill()
    End Sub

    ' The host's part, as the host example does it: a heat exchanger J1 with hot water (180 deg. F,
    ' 20 lbm/sec) in by pipe P1 and out by pipe P2, its data in the host's API, and its link to the
    ' second program's heat exchanger J1.
    Private Shared Sub LinkedHeatExchangerModel()
        SetRegionalSettings()
        ReDim JctObj(1)
        JctObj(0) = New CJctCommon
        JctObj(1) = New CJctCommon With {.JctIndex = 1}
        JctObj(1).InitializeJctType(ArrowAPI.GlobalDeclarationsJunctionTypeEnum.HEAT_EXCH)
        JctObj(1).Number = 1 : JctObj(1).Name = "Heat Exchanger"
        MaxJctIndex = 1
        ReDim PipeObj(2)
        PipeObj(1) = New CPipe With {.Number = 1, .DownstreamJctIndex = 1, .FluidTemperature = 180, .FluidTemperatureUnits = "deg. F"}
        PipeObj(2) = New CPipe With {.Number = 2, .UpstreamJctIndex = 1, .FluidTemperature = 180, .FluidTemperatureUnits = "deg. F"}
        MaxPipeIndex = 2
        AFTAPI.AFTAPIService.HeatExchangers.Clear()
        AFTAPI.AFTAPIService.HeatExchangers(1) = New AFTAPI.HeatExchangerData With {.MassFlow = 20}
        With ComponentData.SolutionUtilitiesData.HeatExchangerLinkManager
            .ClearLinks()
            .RunCrossAppHXLinking = True
            With .HeatExchangerLinkObj(.AddLink())
                .FathomJctTag = 1 : .FathomJctName = "J1 (Heat Exchanger)"
                .ArrowJctTag = 1 : .ArrowJctName = "J1 (Heat Exchanger)"
            End With
        End With
    End Sub

    ' The link runs both programs in turn, handing each the other's stream, until the heat the
    ' hot water gives up is the heat the second program's stream takes in (within the tolerance).
    <Fact>
    Public Sub TheLinkIteratesTheModelsHeatExchangerToConvergence()
        LinkedHeatExchangerModel()
        Using Service = StartService()
            Try
                ComponentData.SolutionUtilitiesData.HeatExchangerLinkManager.Run()
                Dim Progress = Application.OpenForms.OfType(Of ThermalLinkProgress_Form).Single()
                Assert.Equal("Thermal Link iteration converged", Progress.LST_Message.Items(Progress.LST_Message.Items.Count - 1))
                Assert.True(Progress.BTN_ViewOutput.Enabled)
                Progress.Close()
                Dim Client As New AFTAPIClient()
                Dim ArrowHeatRate = CDbl(Value(Client.AFTAPIGetHeatExchangerOutputValue(1, AFTAPIParametersAPIParamJunctionHeatExchangerOutput.HeatRateIn, "Btu/s")))
                Client.Close()
                Dim HostHeatRate = AFTAPI.AFTAPIService.HeatExchangers(1).HeatRate
                Assert.True(ArrowHeatRate > 0)
                Assert.InRange(Math.Abs(HostHeatRate + ArrowHeatRate), 0, 0.001 * ArrowHeatRate)
                Assert.StartsWith("Thermal Link run converged", AFTAPI.AFTAPIService.Messages.Last())
            Finally
                StopService(Service)
            End Try
        End Using
    End Sub

    ' Cancel (here after a solver error, when it asks nothing) cancels both programs' runs: the
    ' second program's results are gone.
    <Fact>
    Public Sub CancelCancelsBothProgramsRuns()
        LinkedHeatExchangerModel()
        Using Service = StartService()
            Try
                Dim Client As New AFTAPIClient()
                Assert.NotEqual("-2", CStr(Client.AFTAPIStartRun(True)))
                Assert.Equal(AFTAPIActionErrorEnum.NoError, New AFTAPI.AFTAPIService().AFTAPIStartRun(True))
                SolveMod.SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR
                Using Progress As New ThermalLinkProgress_Form
                    Progress.Show()
                    Progress.BTN_Cancel.PerformClick()
                    Assert.True(Progress.Cancelled)
                End Using
                SolveMod.SolverError = SolveMod.SolverErrorEnum.NO_ERRORS
                Assert.Equal("ERR", Value(Client.AFTAPIGetHeatExchangerOutputValue(1, AFTAPIParametersAPIParamJunctionHeatExchangerOutput.HeatRateIn, "Btu/s")))
                Assert.Equal("ERR", Value(New AFTAPI.AFTAPIService().AFTAPIGetHeatExchangerOutputValue(1, AFTAPI.AFTAPIParameters.APIParamJunctionHeatExchangerOutput.HeatRateIn, "Btu/s")))
                Client.Close()
            Finally
                StopService(Service)
            End Try
        End Using
    End Sub

End Class
