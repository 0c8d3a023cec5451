Public Class IQTransferTests

    ' Runs IQTransfer.exe as the browser would, with a home folder of the test's own, and returns
    ' the files it wrote into the folder that 003's IntelliquipWait polls.
    Private Shared Function RunOn(xml As String) As String()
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
        Using p = Diagnostics.Process.Start(info)
            p.WaitForExit(60000)
        End Using
        Dim polled = Path.Combine(home, ".config", "RENVEVIA", "IQ Transfer", "2")
        Return Directory.GetFiles(polled).Select(Function(f) Path.GetFileName(f)).ToArray()
    End Function

    <Fact>
    Public Sub CopiesTheFileUnderItsProductSize()
        Dim files = RunOn("<pump><data><productSize>4x3-10</productSize></data></pump>")
        Assert.Single(files)
        Assert.Matches("^4x3-10 {15}\d{4}-\d\d-\d\d \d\d\.\d\d\.\d\d\.iqx$", files(0))
    End Sub

    <Fact>
    Public Sub NamesTheCopyUnknownWithoutProductSize()
        Dim files = RunOn("<pump><data/></pump>")
        Assert.Single(files)
        Assert.StartsWith("unknown              2", files(0))
    End Sub

End Class
