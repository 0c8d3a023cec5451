Imports CodeBase

' The checks and parts share the program's module state (AFTAppName, INI_FileName): one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The parts behind the checks: the INI file through the native stand-in, the key-memory checksum,
''' the bypass-file checksum, and the single-instance mutex.
''' </summary>
Public Class LicencePartsTests
    <Fact>
    Public Sub IniValueWrittenIsReadBack()
        INI_FileName = Path.Combine(Path.GetTempPath(), "Licence Tests", "CPView3.ini")
        Directory.CreateDirectory(Path.GetDirectoryName(INI_FileName))
        File.WriteAllText(INI_FileName, "[PROTECTION TYPE]" & vbCrLf & "App Protection=4" & vbCrLf)
        ' Windows paths reach the native INI code with backslashes, in any case.
        Dim WindowsName As String = INI_FileName.Replace("/", "\").ToUpperInvariant.Replace("CPVIEW3.INI", "cpview3.ini")
        Assert.NotEqual(0, Common.WritePrivateProfileString("Protection Type", "Tornevia Data Protection", "7", WindowsName))
        Assert.Equal(protectmodeEnum.protectmodeELicense, Get_INI_LastProtection(logfileTypeEnum.logfileTornevia))
        Assert.Equal(protectmodeEnum.protectmodeUSBKey, Get_INI_LastProtection(logfileTypeEnum.logfileApp))
        Assert.Equal(protectmodeEnum.protectmodeNoProtection, Get_INI_LastProtection(logfileTypeEnum.logfileXTS))
    End Sub

    ' CRC-32 (reflected polynomial EDB88320) kept as VB6 kept it, a signed 32-bit value: the check
    ' value of "123456789" is CBF43926.
    <Fact>
    Public Sub KeyMemoryCrcIsCrc32()
        Assert.Equal(CLng(&HCBF43926), Common.GetCRCValue("123456789"))
    End Sub

    ' A bypass line whose last six digits are not the sum of its characters, or that is too short to
    ' carry them, is refused.
    <Fact>
    Public Sub BypassLineWithoutItsSumIsRefused()
        Assert.False(CBool(CheckBypassString("RENVEVIA|2026|00000000|000000")))
        Assert.False(CBool(CheckBypassString("12")))
    End Sub

    ' A second instance of the program finds the first one's named mutex.
    <Fact>
    Public Sub SecondInstanceIsSeen()
        AFTAppName = "Licence Tests"
        Common.IsPrevAppRunning()
        Assert.True(Common.IsPrevAppRunning())
    End Sub
End Class
