Public Class IQTransferTests

    ' Runs IQTransfer.exe as the browser would, with a home folder of the test's own, and returns
    ' the files it wrote into the folder that 003's IntelliquipWait polls. TimeZone, when given, is
    ' the program's local time zone (TZ).
    Private Shared Function RunOn(xml As String, Optional TimeZone As String = Nothing) As String()
        Dim home = Path.Combine(Path.GetTempPath(), "iqt" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(home)
        Dim source = Path.Combine(home, "product.xml")
        File.WriteAllText(source, xml)
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IQTransfer.exe")
        Dim info As New Diagnostics.ProcessStartInfo("mono", """" & exe & """ """ & source & """")
        info.UseShellExecute = False
        info.EnvironmentVariables("HOME") = home
        info.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(home, ".config")
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        If TimeZone IsNot Nothing Then info.EnvironmentVariables("TZ") = TimeZone
        Using p = Diagnostics.Process.Start(info)
            p.WaitForExit(60000)
        End Using
        Dim polled = Path.Combine(home, ".config", "RENVEVIA", "IQ Transfer", "2")
        Return Directory.GetFiles(polled).Select(Function(f) Path.GetFileName(f)).ToArray()
    End Function

    ' Made in a time zone where it is 15:00 to 15:59 now: the name's hour is on a 24-hour clock, so
    ' an afternoon copy sorts after a morning one of the same day.
    <Fact>
    Public Sub CopiesTheFileUnderItsProductSize()
        Dim Offset = (15 - Date.UtcNow.Hour + 24) Mod 24
        If Offset > 14 Then Offset -= 24
        Dim files = RunOn("<pump><data><productSize>4x3-10</productSize></data></pump>", "Etc/GMT" & (-Offset).ToString("+0;-0"))
        Assert.Single(files)
        Assert.Matches("^4x3-10 {15}\d{4}-\d\d-\d\d 1[56]\.\d\d\.\d\d\.iqx$", files(0))
    End Sub

    <Fact>
    Public Sub NamesTheCopyUnknownWithoutProductSize()
        Dim files = RunOn("<pump><data/></pump>")
        Assert.Single(files)
        Assert.StartsWith("unknown              2", files(0))
    End Sub

End Class
