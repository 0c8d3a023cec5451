Imports CodeBase

''' <summary>
''' Each licence check refuses through the stand-ins (no USB key, CrypKey and the eLicense server
''' refuse), as the program runs them after its start.
''' </summary>
Public Class LicenceCheckTests
    Shared Sub New()
        ' The program's start (StartForm_Load), with its user data folder in a scratch place.
        Environment.SetEnvironmentVariable("APPDATA", Path.Combine(Path.GetTempPath(), "licence-tests"))
        EXE_Mode = True
        SetVersionInfo()
        SetupGlobalPaths()
        SetInitialFileNames()
    End Sub

    <Fact>
    Public Sub UsbKeyLoginFindsNoKey()
        Dim Msg As String = "", Status As CopyControl.cccheckEnum, ErrorCode, Users, Serial As Integer
        Dim KeyType As USBKeyMod.renveviaHASPKeyType
        LogIntoUSBKey(0, renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData, Msg, Status, ErrorCode, KeyType, Users, Serial, False)
        Assert.Equal(CopyControl.cccheckEnum.cccheckNoToken, Status)
    End Sub

    <Fact>
    Public Sub CrypKeyFindsNoLicenceAndStartsNoTrial()
        'The program's check finds the library's interop assembly beside it and asks the library
        CKObj = Nothing
        CheckAppProtection(0, "", False, False)
        Assert.NotNull(CKObj)
        Assert.Equal(protectmodeEnum.protectmodeNoProtection, ProtectionMode)
        Dim Msg As String = "", ErrorCode As String = ""
        Assert.False(CheckCrypKey(0, renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData, Msg, ErrorCode, 0, 0))
        Assert.Equal("LIC file does not exist in directory", ErrorCode)
        Assert.False(New CCrypkey().CheckTrial("", ErrorCode))
        Assert.StartsWith("Cannot Activate Trial License", ErrorCode)
    End Sub

    <Fact>
    Public Sub ELicenseCheckNeedsARegistration()
        Dim Msg As String = "", Code As String = ""
        Assert.False(elMod.CheckELicense(0, renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData, Msg, Code))
        Assert.Contains("File Not Found", Msg)
        Assert.False(elMod.elInitializedForAFT)
    End Sub

    ' Behind the registration: the library reports the product not activated, and the server
    ' refuses a feature check-out with its own message.
    <Fact>
    Public Sub ELicenseLibraryReportsNotActivatedAndRefusesCheckOut()
        Dim Status As Shafer.LicenseStatus, Msg As String = ""
        Assert.False(elCheckLicenseStatus(Status, Msg))
        Assert.Equal("Not Activated", elGetLicenseStatus(Status, Msg))
        elGetFeatures()
        Assert.False(CheckoutFeature("M10", Msg))
        Assert.Contains("licence server refuses", Msg)
    End Sub

    <Fact>
    Public Sub TorneviaDataStaysUnlicensed()
        TorneviaStatus = 1
        CheckTorneviaProtection("", True)
        Assert.Equal(0, TorneviaStatus)
    End Sub

    ' On failure the program asks what to do in the "License Error" dialog, then lists the chosen
    ' check's diagnostics (CopyControl.CheckAppProtection, ShowMoreInfo).
    <Fact>
    Public Sub LicenceErrorDialogsOfferAndListTheDiagnostics()
        Using Dialog As New GeneralOptionsForm
            Dialog.Text = "License Error"
            Dialog.NumOptions = 3 + 1
            Dialog.OPT_GeneralOptions_Option0.Text = "View additional USB key information"
            Dialog.OPT_GeneralOptions_Option1.Text = "View Crypkey information"
            Dialog.OPT_GeneralOptions_Option2.Text = "View eLicense information"
            Dialog.OPT_GeneralOptions_Option3.Text = "Just quit"
            Dialog.OPT_GeneralOptions_Option2.Checked = True
            Dialog.Show()
            Dialog.BTN_OK.PerformClick()
            Assert.Equal(DialogResult.OK, Dialog.DialogResult)
            Assert.Equal(2, Dialog.OptChosen)
        End Using
        Dim Msg As String = "", Code As String = ""
        elMod.CheckELicense(0, renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData, Msg, Code)
        Using Info As New InfoForm
            Info.Text = "eLicense Diagnostics"
            AddStringArrayToListBox(Info.LST_Info, Msg, True)
            Info.HideHelp()
            Info.ShowData()
            Info.Show()
            Assert.Contains(Info.LST_Info.Items.Cast(Of String), Function(Line) Line.Contains("File Not Found"))
        End Using
    End Sub
End Class
