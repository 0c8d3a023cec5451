Imports System.Diagnostics
Imports System.Reflection

Public Class PumpExchangeTests

    Private Shared Sub SetUpUnits()
        SetRegionalSettings()
        SetUpUnitArray()
        ReDim ParameterData.PreferredUnits(37)
        LoadUnitPrefDefaults()
    End Sub

    ' The IQ hand-off: IQTransfer.exe, started as the browser starts it, writes the downloaded
    ' file into <application data>/RENVEVIA/IQ Transfer/2, and IntelliquipWait lists that folder
    ' of the program's company. The test runner's company is not RENVEVIA, so its company folder
    ' is linked to RENVEVIA's, as the host program's company would be.
    <Fact>
    Public Sub IntelliquipWaitFindsTheFileThatIQTransferWrites()
        Dim Home = Path.Combine(Path.GetTempPath(), "iqw" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Home)
        Dim Source = Path.Combine(Home, "product.iqx")
        File.WriteAllText(Source, "<pump><data><productSize>4x3-10</productSize></data></pump>")
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IQTransfer.exe") & """ """ & Source & """") With {.UseShellExecute = False}
        Info.EnvironmentVariables("HOME") = Home
        Info.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(Home, ".config")
        Using Transfer = Process.Start(Info)
            Transfer.WaitForExit(60000)
        End Using
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Home, "runner"))
        Dim Company = New DirectoryInfo(Microsoft.VisualBasic.FileIO.SpecialDirectories.CurrentUserApplicationData).Parent.Parent.FullName
        Process.Start("ln", "-s """ & Path.Combine(Home, ".config", "RENVEVIA", "IQ Transfer") & """ """ & Path.Combine(Company, "IQ Transfer") & """").WaitForExit()
        Using Wait As New IntelliquipWait
            Wait.GetType().GetMethod("tmrIQXFer_Tick_1", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Wait, {Nothing, EventArgs.Empty})
            Assert.Single(Wait.FileInfos)
            Assert.StartsWith("4x3-10", Wait.FileInfos(0).Name)
        End Using
    End Sub

    ' The search address carries the suggest form's operating point in the units chosen in the dialog.
    <Fact>
    Public Sub IntelliquipSearchOpensTheAddressBuiltFromThePumpData()
        SetUpUnits()
        Dim Log As New StringWriter
        Dim Listener As New TextWriterTraceListener(Log)
        Trace.Listeners.Add(Listener)
        Dim SearchPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", "/nonexistent")
        ReDim JctObj(0) : JctObj(0) = New CJctCommon
        ReDim PipeObj(0) : PipeObj(0) = New CPipe
        ProjectPathName = Path.Combine(Path.GetTempPath(), "model.fth")
        Dim Suggest As New PumpSuggestForm With {.OperatingFlowCFS = 1, .OperatingHeadFeet = 100, .OperatingNPSHAFeet = 20, .OperatingDensity = 62.4}
        Using Search As New IntelliquipSearch With {.LocalParentFormPumpSuggest = Suggest}
            Search.Show()
            Search.CMB_VolumetricFlow.SelectedIndex = Search.CMB_VolumetricFlow.FindStringExact("gal/min")
            Search.CMB_Head.SelectedIndex = Search.CMB_Head.FindStringExact("feet")
            Search.Intelliquip()
        End Using
        Trace.Listeners.Remove(Listener)
        Environment.SetEnvironmentVariable("PATH", SearchPath)
        ' No browser here: the address that the shell was asked to open is in the trace log.
        Dim Address = Log.ToString().Split(" "c)(1).TrimEnd(":"c)
        Assert.StartsWith("https://aft.intelliquip.com/IEQ_HydSel/HydSel_JSP/aft.html?&flowRated=448.8&unitsFlow=", Address)
        Assert.Contains("&headRated=100&unitsHead=17&npshaRated=20&unitsNPSH=17&", Address)
        Assert.EndsWith("&hz=60", Address)
    End Sub

End Class
