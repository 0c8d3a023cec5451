' Keeps the process-wide software license state and runs the license lifecycle through the oShafer
' wrapper. CheckELicense loads the registration file (elLoadRegistrationInfo), queries or fetches
' a license (elCheckLicenseStatus, elGetLicenseFromServer) and then checks out the requested
' feature, while elEnd checks network seats back in at shutdown. The module-level fields are the
' shared state; elCheckLicenseStatus sets elLicenseStandalone, which decides whether feature codes
' carry an S or M prefix and whether seats are floating. elInitializeFeatures must run its three
' steps in order, because elGetVersions and GetAFTFeatures write into the Feature objects that
' elGetFeatures creates afresh. Smaller helpers format dates, validate keys and GUIDs, report the
' proxy and send usage info, and a nested class wraps symmetric encryption, with a console
' round-trip demo in Main.
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Drawing
Imports System.Text
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Windows.Forms


Module elMod

    ''' <summary>
    ''' oShafer is the one wrapper instance that every license call in the module goes through.
    ''' ShaferError holds the code from the most recent library call and is overwritten by nearly
    ''' every step, so it must be read right after the call it belongs to.
    ''' </summary>
    Friend oShafer As Shafer = New Shafer()
    Friend ShaferError As Integer = 0

    ''' <summary>
    ''' Passed unchanged to oShafer.init on the first elCheckLicenseStatus call; nothing in this
    ''' module assigns them afterwards.
    ''' </summary>
    Private CustomerID As Integer = 0
    Private ProductID As Integer = 0
    Private SecurityConstantX As UInteger = 0
    Private SecurityConstantY As UInteger = 0
    Private SecurityConstantZ As UInteger = 0

    ''' <summary>
    ''' One licensable feature. Code is also its key in elFeatures and elFeaturesCurrent (S prefix
    ''' for standalone, M for network, plus two digits). AAVersion names the license field that
    ''' elGetVersions reads into Version and that GetAFTFeatures matches when applying date
    ''' overrides; Version stays -1 until elGetVersions runs.
    ''' </summary>
    Friend Class Feature
        Public Property Name As String
        Public Property Code As String
        Public Property AAVersion As String
        Public Property Version As Integer
        ''' <summary>
        ''' Date.MaxValue means no override, so both the date test in CheckELicense and the 30-day
        ''' warning pass over features that have none.
        ''' </summary>
        Public Property DateOverride As Date = Date.MaxValue
        Public Property TXNID As UInteger = 0

        Public Sub New(sName As String, sCode As String, sAAVersion As String, iVersion As Integer)
            Name = sName
            Code = sCode
            AAVersion = sAAVersion
            Version = iVersion
        End Sub
    End Class

    ''' <summary>
    ''' Filled by elLoadRegistrationInfo from the child elements of the built registration XML; it
    ''' is cleared on each load, so keys from an older load never linger.
    ''' </summary>
    Friend Property elRegistrationInfo As Dictionary(Of String, String) = New Dictionary(Of String, String)
    Friend Property elLicenseCode As String = ""

    ''' <summary>
    ''' Read from the Network/KeepCheckedOut entry of the registration file in elEnd; when it is
    ''' still True after the exit prompt, network seats are left checked out.
    ''' </summary>
    Friend Property elNetowrkKeepCheckedOut As Boolean = False
    Friend Property elInitializedForAFT As Boolean = False
    ''' <summary>
    ''' Set by elCheckLicenseStatus: True for PROD_AUTHORIZED, False for PROD_CONCURRENT. It chooses
    ''' the S or M feature set, query-only versus floating checkout, and whether the virtual-machine
    ''' and remote-session checks apply.
    ''' </summary>
    Friend Property elLicenseStandalone As Boolean = False
    ''' <summary>
    ''' Kept as text: "-1" means no expiry; otherwise elInitializeFeatures writes seconds divided by
    ''' 86400 with two decimals, so 1296000 seconds becomes "15.00". CheckELicense converts it back
    ''' with CDbl and CSng.
    ''' </summary>
    Friend Property elExpirationDays As String = "-1"
    Friend Property elExpirationDate As String = "Never"
    ''' <summary>
    ''' Set by TimeWarning so the expiry warning appears at most once per process, however often
    ''' CheckELicense runs.
    ''' </summary>
    Friend Property elExpirationDateWarned As Boolean = False
    ''' <summary>
    ''' Set when a second standalone instance is refused; elEnd then skips the prompt and the seat
    ''' check-in, leaving the license as the other instance holds it.
    ''' </summary>
    Friend Property elExitInCurrentState As Boolean = False
    Friend Property elLicenseActivated As Boolean = False
    ''' <summary>
    ''' Guards oShafer.init so it succeeds only once per process; elEnd talks to the library only
    ''' when this is True.
    ''' </summary>
    Friend Property elDLLInitialized As Boolean = False
    Friend Property elValidRegistrationFile As Boolean = False
    ''' <summary>
    ''' Built from sXml with the license code, session name and virtual-machine text filled in;
    ''' elGetLicenseFromServer sends it to the server together with the license code.
    ''' </summary>
    Friend Property elRegistraionString As String = ""
    ''' <summary>
    ''' "NONE DETECTED" stands for a physical machine or a VIRTUALOK entry in the AFTFeatures field;
    ''' any other value makes elCheckLicenseStatus refuse a standalone license.
    ''' </summary>
    Friend Property elVirtualString As String = ""
    ''' <summary>
    ''' Upper-cased, trimmed value of the SessionName environment variable, or "UNKNOWN" when it is
    ''' missing; standalone licenses are accepted only for CONSOLE or UNKNOWN.
    ''' </summary>
    Friend Property elSessionName As String = ""
    ''' <summary>
    ''' elFeatures holds every feature of the current license kind and is where CheckELicense looks
    ''' codes up. elFeaturesCurrent holds the subset matched to this product's name and is what
    ''' elEnd checks back in.
    ''' </summary>
    Friend Property elFeatures As Dictionary(Of String, Feature) = New Dictionary(Of String, Feature)
    Friend Property elFeaturesCurrent As Dictionary(Of String, Feature) = New Dictionary(Of String, Feature)


    ''' <summary>
    ''' Computed once when the module initializes, from the current user's roaming application-data
    ''' folder.
    ''' </summary>
    Friend Property elCacheDir As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Nalpeiron"

    ''' <summary>
    ''' Filled by elGetProxyInfo: the system proxy first, then any non-blank overrides from the
    ''' registration file.
    ''' </summary>
    Friend Property elProxyIP As String = ""
    Friend Property elProxyPort As String = ""
    Friend Property elProxyUsername As String = ""
    Friend Property elProxyPassword As String = ""

    ' List of AFT App Features
    Friend Property AFTFeatures As List(Of String)
    Private CultureInfoObj As CultureInfo = New CultureInfo("en-US", False)

    Friend ColorRed As Color = Color.PapayaWhip
    Friend ColorGreen As Color = Color.PaleGreen
    Friend ColorBlue As Color = Color.Aqua

    Friend CheckoutH As String = "➲"
    Friend CheckInH As String = "➲"

    ''' <summary>
    ''' Registration XML template; elLoadRegistrationInfo replaces CCCCC with the license code,
    ''' VVVVV with the virtual-machine text and SSSSS with the session name. The values go in as raw
    ''' text, so they must contain no XML markup characters for LoadXml to succeed.
    ''' </summary>
    Friend sXml As String = "<clientinfo><LicenseCode>CCCCC</LicenseCode>" &
                             "<VirtualMachine>VVVVV</VirtualMachine>" &
                             "<SessionName>SSSSS</SessionName></clientinfo>"



    '=============================================================================================================================
    '================================================= Methods ===================================================================
    '=============================================================================================================================

    Friend ReadOnly Property elGlobalRegFile As String
        Get
            ' Derives the shared registration path from the all-users application-data folder. It
            ' upper-cases that path, cuts it just before the last occurrence of the company name,
            ' then appends the company name and \REGISTRATION.TXT. For
            ' C:\ProgramData\<Company>\<Product>\<Version> the result is
            ' C:\PROGRAMDATA\<COMPANY>\REGISTRATION.TXT. If the company name is not in the path,
            ' LastIndexOf gives -1, Substring throws and the property returns "". It is recomputed
            ' on every read.
            Try
                Dim fn As String = ToUpperEL(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData)
                fn = fn.Substring(0, fn.LastIndexOf(ToUpperEL(My.Application.Info.CompanyName)))
                fn = fn & ToUpperEL(My.Application.Info.CompanyName) & ToUpperEL("\registration.txt")
                Return fn
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Null or empty input returns "" rather than throwing, so callers can chain string calls on
    ''' the result.
    ''' </summary>
    Friend Function ToUpperEL(ByVal str As String) As String
        Try
            If String.IsNullOrEmpty(str) Then Return ""
            Return str.ToUpper(CultureInfoObj)
        Catch ex As Exception
            Return str
        End Try
    End Function


    ''' <summary>
    ''' Rebuilds both feature dictionaries from nothing, discarding any Version and DateOverride
    ''' values set earlier. The prefix comes from elLicenseStandalone, so elCheckLicenseStatus must
    ''' have set it first. elFeatures gets the full list; elFeaturesCurrent gets only the groups
    ''' whose keyword occurs in the upper-cased product name, with ELICENSE selecting every group.
    ''' Example: a standalone product named "Fathom Student" gets S02, S51, S53, S52, S55, S56 and
    ''' S10. Each group adds distinct keys, so no Add in one call meets a duplicate.
    ''' </summary>
    Friend Function elGetFeatures() As Dictionary(Of String, Feature)
        elFeatures.Clear()
        elFeaturesCurrent.Clear()

        If elLicenseStandalone Then
            elFeatures.Add("S06", New Feature("AFT Arrow", "S06", "Arrow", -1))
            elFeatures.Add("S61", New Feature("Arrow GSC", "S61", "ArrowGSC", -1))
            elFeatures.Add("S65", New Feature("Arrow APS", "S65", "ArrowAPS", -1))
            elFeatures.Add("S66", New Feature("Arrow ANS", "S66", "ArrowANS", -1))

            elFeatures.Add("S01", New Feature("AFT Fathom", "S01", "Fathom", -1))
            elFeatures.Add("S51", New Feature("Fathom GSC", "S51", "FathomGSC", -1))
            elFeatures.Add("S53", New Feature("Fathom SSL", "S53", "FathomSSL", -1))
            elFeatures.Add("S52", New Feature("Fathom XTS", "S52", "FathomXTS", -1))
            elFeatures.Add("S55", New Feature("Fathom APS", "S55", "FathomAPS", -1))
            elFeatures.Add("S56", New Feature("Fathom ANS", "S56", "FathomANS", -1))

            elFeatures.Add("S09", New Feature("AFT Impulse", "S09", "Impulse", -1))
            elFeatures.Add("S74", New Feature("Impulse PFA", "S74", "ImpulsePFA", -1))
            elFeatures.Add("S73", New Feature("Impulse SSL", "S73", "ImpulseSSL", -1))

            elFeatures.Add("S10", New Feature("Tornevia Data", "S10", "Tornevia", -1))
            elFeatures.Add("S08", New Feature("AFT Steam Calc", "S08", "SteamCalc", -1))
            elFeatures.Add("S12", New Feature("AFT Tornevia Viewer", "S12", "TorneviaViewer", -1))

            elFeatures.Add("S02", New Feature("AFT Fathom Student", "S02", "FathomStudent", -1))
        Else

            elFeatures.Add("M06", New Feature("AFT Arrow", "M06", "Arrow", -1))
            elFeatures.Add("M61", New Feature("Arrow GSC", "M61", "ArrowGSC", -1))
            elFeatures.Add("M65", New Feature("Arrow APS", "M65", "ArrowAPS", -1))
            elFeatures.Add("M66", New Feature("Arrow ANS", "M66", "ArrowANS", -1))

            elFeatures.Add("M01", New Feature("AFT Fathom", "M01", "Fathom", -1))
            elFeatures.Add("M51", New Feature("Fathom GSC", "M51", "FathomGSC", -1))
            elFeatures.Add("M53", New Feature("Fathom SSL", "M53", "FathomSSL", -1))
            elFeatures.Add("M52", New Feature("Fathom XTS", "M52", "FathomXTS", -1))
            elFeatures.Add("M55", New Feature("Fathom APS", "M55", "FathomAPS", -1))
            elFeatures.Add("M56", New Feature("Fathom ANS", "M56", "FathomANS", -1))

            elFeatures.Add("M09", New Feature("AFT Impulse", "M09", "Impulse", -1))
            elFeatures.Add("M74", New Feature("Impulse PFA", "M74", "ImpulsePFA", -1))
            elFeatures.Add("M73", New Feature("Impulse SSL", "M73", "ImpulseSSL", -1))

            elFeatures.Add("M10", New Feature("Tornevia Data", "M10", "Tornevia", -1))
            elFeatures.Add("M08", New Feature("AFT Steam Calc", "M08", "SteamCalc", -1))
            elFeatures.Add("M12", New Feature("AFT Tornevia Viewer", "M12", "TorneviaViewer", -1))

            elFeatures.Add("M02", New Feature("AFT Fathom Student", "M02", "FathomStudent", -1))
        End If

        ' A product name can match several keywords; for example, one containing both ARROW and
        ' VIEWER receives both groups.
        If elLicenseStandalone Then
            If My.Application.Info.ProductName.ToUpper.Contains("ARROW") Or
           My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then

                elFeaturesCurrent.Add("S06", New Feature("AFT Arrow", "S06", "Arrow", -1))
                elFeaturesCurrent.Add("S61", New Feature("Arrow GSC", "S61", "ArrowGSC", -1))
                elFeaturesCurrent.Add("S65", New Feature("Arrow APS", "S65", "ArrowAPS", -1))
                elFeaturesCurrent.Add("S66", New Feature("Arrow ANS", "S66", "ArrowANS", -1))

            End If

            If My.Application.Info.ProductName.ToUpper.Contains("FATHOM") Or
           My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then

                ' STUDENT chooses S02 in place of S01; the other Fathom entries are added either
                ' way, and ELICENSE names that also contain STUDENT get S02 too.
                If My.Application.Info.ProductName.ToUpper.Contains("STUDENT") Then
                    elFeaturesCurrent.Add("S02", New Feature("AFT Fathom Student", "S02", "FathomStudent", -1))
                Else
                    elFeaturesCurrent.Add("S01", New Feature("AFT Fathom", "S01", "Fathom", -1))
                End If

                elFeaturesCurrent.Add("S51", New Feature("Fathom GSC", "S51", "FathomGSC", -1))
                elFeaturesCurrent.Add("S53", New Feature("Fathom SSL", "S53", "FathomSSL", -1))
                elFeaturesCurrent.Add("S52", New Feature("Fathom XTS", "S52", "FathomXTS", -1))
                elFeaturesCurrent.Add("S55", New Feature("Fathom APS", "S55", "FathomAPS", -1))
                elFeaturesCurrent.Add("S56", New Feature("Fathom ANS", "S56", "FathomANS", -1))


            End If

            If My.Application.Info.ProductName.ToUpper.Contains("IMPULSE") Or
           My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then

                elFeaturesCurrent.Add("S09", New Feature("AFT Impulse", "S09", "Impulse", -1))
                elFeaturesCurrent.Add("S74", New Feature("Impulse PFA", "S74", "ImpulsePFA", -1))
                elFeaturesCurrent.Add("S73", New Feature("Impulse SSL", "S73", "ImpulseSSL", -1))

            End If


            If My.Application.Info.ProductName.ToUpper.Contains("STEAM") Or
           My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then


                elFeaturesCurrent.Add("S08", New Feature("AFT Steam Calc", "S08", "SteamCalc", -1))

            End If

            If My.Application.Info.ProductName.ToUpper.Contains("VIEWER") Or
           My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then


                elFeaturesCurrent.Add("S12", New Feature("AFT Tornevia Viewer", "S12", "TorneviaViewer", -1))

            End If


            ' Tornevia Data is always one of the current features, whatever the product name.
            elFeaturesCurrent.Add("S10", New Feature("Tornevia Data", "S10", "Tornevia", -1))
        Else
            ' Mirrors the standalone branch with M codes for network licenses.
            If My.Application.Info.ProductName.ToUpper.Contains("ARROW") Or
           My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then

                elFeaturesCurrent.Add("M06", New Feature("AFT Arrow", "M06", "Arrow", -1))
                elFeaturesCurrent.Add("M61", New Feature("Arrow GSC", "M61", "ArrowGSC", -1))
                elFeaturesCurrent.Add("M65", New Feature("Arrow APS", "M65", "ArrowAPS", -1))
                elFeaturesCurrent.Add("M66", New Feature("Arrow ANS", "M66", "ArrowANS", -1))

            End If

            If My.Application.Info.ProductName.ToUpper.Contains("FATHOM") Or
           My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then

                If My.Application.Info.ProductName.ToUpper.Contains("STUDENT") Then
                    elFeaturesCurrent.Add("M02", New Feature("AFT Fathom Student", "M02", "FathomStudent", -1))
                Else
                    elFeaturesCurrent.Add("M01", New Feature("AFT Fathom", "M01", "Fathom", -1))
                End If

                elFeaturesCurrent.Add("M51", New Feature("Fathom GSC", "M51", "FathomGSC", -1))
                elFeaturesCurrent.Add("M53", New Feature("Fathom SSL", "M53", "FathomSSL", -1))
                elFeaturesCurrent.Add("M52", New Feature("Fathom XTS", "M52", "FathomXTS", -1))
                elFeaturesCurrent.Add("M55", New Feature("Fathom APS", "M55", "FathomAPS", -1))
                elFeaturesCurrent.Add("M56", New Feature("Fathom ANS", "M56", "FathomANS", -1))


            End If

            If My.Application.Info.ProductName.ToUpper.Contains("IMPULSE") Or
           My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then

                elFeaturesCurrent.Add("M09", New Feature("AFT Impulse", "M09", "Impulse", -1))
                elFeaturesCurrent.Add("M74", New Feature("Impulse PFA", "M74", "ImpulsePFA", -1))
                elFeaturesCurrent.Add("M73", New Feature("Impulse SSL", "M73", "ImpulseSSL", -1))

            End If


            If My.Application.Info.ProductName.ToUpper.Contains("STEAM") Or
           My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then


                elFeaturesCurrent.Add("M08", New Feature("AFT Steam Calc", "M08", "SteamCalc", -1))

            End If

            If My.Application.Info.ProductName.ToUpper.Contains("VIEWER") Or
           My.Application.Info.ProductName.ToUpper.Contains("ELICENSE") Then


                elFeaturesCurrent.Add("M12", New Feature("AFT Tornevia Viewer", "M12", "TorneviaViewer", -1))

            End If


            ' As in the standalone branch, Tornevia Data is added whatever the product name.
            elFeaturesCurrent.Add("M10", New Feature("Tornevia Data", "M10", "Tornevia", -1))
        End If

        ' Returns the same dictionary object the module keeps, so changes made through the result
        ' change module state.
        Return elFeatures
    End Function


    ''' <summary>
    ''' For each feature, reads the license field named by AAVersion and stores it through Val,
    ''' which parses the leading numeric part: "12" gives 12, and text with no leading digits gives
    ''' 0. Setting a property on each Feature does not change the dictionary itself, so writing
    ''' while iterating Keys is allowed. Each call's return code lands in ShaferError unchecked, so
    ''' only the last one survives the loop.
    ''' </summary>
    Public Sub elGetVersions()
        Dim sVersion As String = ""

        For Each Feature As String In elFeatures.Keys
            ShaferError = oShafer.GetAAFieldValue(elFeatures(Feature).AAVersion, sVersion)
            elFeatures(Feature).Version = Val(sVersion)
        Next


    End Sub

    ''' <summary>
    ''' Reads the AFTFeatures license field, a semicolon-separated list, and applies it to the
    ''' features built by elGetFeatures, so it must run after that. Returns the raw field text,
    ''' "(none)" when the field comes back Nothing, or an exception message.
    ''' </summary>
    Public Function GetAFTFeatures() As String
        Dim AFTFeaturesString As String = ""
        ' Replaced with a fresh list on every call, even when reading fails, so SetAFTFeatures
        ' never sees entries from a previous license.
        AFTFeatures = New List(Of String)

        Try
            ShaferError = oShafer.GetAAFieldValue("AFTFeatures", AFTFeaturesString)
            If AFTFeaturesString Is Nothing Then
                AFTFeaturesString = "(none)"
            Else
                AFTFeatures.AddRange(AFTFeaturesString.Split(";"c))
            End If

            For Each sF As String In AFTFeatures
                ' An entry of the form "Name#date" sets DateOverride on each feature whose
                ' AAVersion equals the trimmed name, provided the text after # parses as a date.
                ' For example, "FathomSSL#<date>" updates S53 or M53. The string-to-Date
                ' assignment follows the current culture's date format.
                If sF.Contains("#") Then
                    Dim FArray As String() = sF.Split("#"c)
                    For Each kvp As String In elFeatures.Keys
                        If elFeatures(kvp).AAVersion = FArray(0).Trim AndAlso IsDate(FArray(1)) Then
                            elFeatures(kvp).DateOverride = FArray(1)
                            ' elFeaturesCurrent may not hold that key; the KeyNotFoundException is
                            ' swallowed, so the override still applies to elFeatures.
                            Try
                                elFeaturesCurrent(kvp).DateOverride = FArray(1)
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                Else
                    ' A VIRTUALOK entry, in any case and with surrounding spaces, lets a
                    ' standalone license run on a virtual machine by changing the detection text
                    ' that elCheckLicenseStatus tests afterwards.
                    If sF.ToUpper.Trim = "VIRTUALOK" Then elVirtualString = "NONE DETECTED"
                End If
            Next
        Catch ex As Exception
            Return ex.Message
        End Try

        Return AFTFeaturesString
    End Function

    ''' <summary>
    ''' This module function returns the list of features available for this license
    ''' </summary>
    ''' <returns></returns>
    Public Function SetAFTFeatures() As String
        ' Builds the "AFT Features" line for the log, skipping entries whose ToUpperAFT form is
        ' "B-C". With entries X and Y the result ends "X, Y". With none, the final cut removes the
        ' ": " after the label, giving "  AFT Features". If GetAFTFeatures has not run,
        ' AFTFeatures is Nothing, the loop throws and the exception text is appended.
        Dim AFTFeaturesString As String = "  AFT Features: "
        Try
            For Each sF In AFTFeatures
                Dim sFeatureName As String = GlobalMod.ToUpperAFT(sF)
                If sFeatureName = "B-C" Then 'Denotes empty
                Else
                    AFTFeaturesString &= GlobalMod.ToUpperAFT(sF) & ", "
                End If
            Next

            ' The trimmed string can never be empty here because it starts with the label, so this
            ' always cuts the last two characters.
            If AFTFeaturesString.Trim() <> "" And AFTFeaturesString.Length >= 2 Then AFTFeaturesString = AFTFeaturesString.Substring(0, AFTFeaturesString.Length - 2)
            AFTFeaturesString &= vbCrLf & "  Virtual Machine: " & elVirtualString

        Catch ex As Exception
            AFTFeaturesString &= ex.Message
        End Try

        Return AFTFeaturesString
    End Function

    '=============================================================================================================================
    '=============================================================================================================================
    '=============================================================================================================================
    ''' <summary>
    ''' Performs a 3-level eLicense Check
    ''' </summary>
    ''' <param name="CheckType">1 - Initialize for AFT at startup
    ''' 2 - Check and Checkin eLicense when checking for Error Messages
    ''' 3 - Check eLicense at Analyze and during checkkeys</param>
    ''' <returns>True or False</returns>
    Friend Function CheckELicense(CheckType As Integer,
                              FeatureNum As USBKeyMod.renveviaHASPProdNumEnum,
                              ByRef ReturnMessage As String,
                              ByRef ErrorCode As String) As Boolean

        ' The return value is the function-name variable, which starts False. Phase one sets it
        ' and phase two overwrites it, so once the license is initialized the result reflects the
        ' feature check. Phase one (load, status check, refresh or activation) runs only until
        ' elInitializedForAFT becomes True; later calls go straight to the feature check.
        ' ReturnMessage collects one log line per step through AppendMessage.
        Try

            Dim sTemp As String = ""
            ' Outside EXE mode, in a demo, or in the viewer build, the check passes at once
            ' without any library call, and ReturnMessage keeps whatever the caller passed in.
            If Not EXE_Mode Or DemoType > 0 Or ViewerVersion Then Return True
            ReturnMessage = ""

            ReturnMessage &= AppendMessage("Section Written: " & CStr(Now()))
            ReturnMessage &= AppendMessage("===== eLicense SetModule =====")
            ReturnMessage &= AppendMessage("  App Version = " & AppVersion)
            ReturnMessage &= AppendMessage("  App Folder  = " & My.Application.Info.DirectoryPath)
            ReturnMessage &= AppendMessage("  FeatureNum  = " & CInt(FeatureNum))


            ReturnMessage &= AppendMessage("  Software License Initialized = " & elInitializedForAFT.ToString)
            If Not elInitializedForAFT Then
                ReturnMessage &= AppendMessage("  Checking Software License...")

                ' sTemp is reused as the message of each step, so each log line shows the text
                ' returned by the call just before it.
                If elLoadRegistrationInfo(sTemp) Then
                    ReturnMessage &= AppendMessage("  Loading Registration Info...OK")

                    Dim LicenseStatus As Shafer.LicenseStatus
                    Try
                        ' A status that already passes initializes the session; a failing status,
                        ' including a refused virtual machine or remote session, falls through to
                        ' the activation branch below.
                        If elCheckLicenseStatus(LicenseStatus, sTemp) Then
                            ReturnMessage &= AppendMessage("  Checking Software License OK: " & LicenseStatus.ToString)
                            CheckELicense = True
                            elInitializedForAFT = True
                            ReturnMessage &= AppendMessage("  Software License Initialized = " & elInitializedForAFT.ToString)

                            ReturnMessage &= AppendMessage("  License type: " & IIf(elLicenseStandalone,
                                                        "Standalone",
                                                        "Network"))
                            ReturnMessage &= AppendMessage("  Expires: " & IIf(elExpirationDate = "Never",
                                                        "Never",
                                                        elExpirationDate))
                            ' "-1" prints Never; "15.00" prints "15.00 days".
                            ReturnMessage &= AppendMessage("  Expires: " & IIf(CDbl(elExpirationDays) = -1,
                                                             "Never",
                                                             elExpirationDays & " days"))
                            ReturnMessage &= AppendMessage(SetAFTFeatures())


                            ' A refresh from the server is tried for standalone licenses, and for
                            ' network licenses only while no feature of the license has a seat
                            ' checked out. If either refresh step fails, the license already
                            ' accepted stays in use, because elInitializedForAFT is already True.
                            If elLicenseStandalone Or (Not elLicenseStandalone And Not IsAnyFeatueCheckedOut()) Then
                                If elGetLicenseFromServer(sTemp) Then
                                    ReturnMessage &= AppendMessage("  Re-Activate License: " & sTemp)
                                    ' This second status check skips init, since elDLLInitialized
                                    ' is set, but when the status passes it reruns
                                    ' elInitializeFeatures, so features and overrides reflect the
                                    ' refreshed license.
                                    If elCheckLicenseStatus(LicenseStatus, sTemp) Then
                                        ReturnMessage &= AppendMessage("  Re-Activate License OK: " & LicenseStatus.ToString)
                                        ReturnMessage &= AppendMessage("  Software License Initialized: " & elInitializedForAFT.ToString)
                                        ReturnMessage &= AppendMessage("  License type: " & IIf(elLicenseStandalone,
                                                                    "Standalone",
                                                                    "Network"))
                                        ReturnMessage &= AppendMessage("  Expires: " & IIf(CDbl(elExpirationDays) = -1,
                                                                         "Never",
                                                                         elExpirationDays & " Days"))

                                    Else
                                        ReturnMessage &= AppendMessage("  Re-Activate License error: " & sTemp)
                                        ReturnMessage &= AppendMessage("  Using Existing License")
                                    End If
                                Else
                                    ReturnMessage &= AppendMessage("  Re-Activate License Error: " & sTemp)
                                    ReturnMessage &= AppendMessage("  Using Existing License")
                                End If
                            End If
                        Else
                            'Try to Activate eLicense
                            ReturnMessage &= AppendMessage("  Trying to Activate License: " & sTemp)

                            ' Activation path: fetch a license from the server, then check its
                            ' status again; only success here sets elInitializedForAFT.
                            If elGetLicenseFromServer(sTemp) Then
                                ReturnMessage &= AppendMessage("  Activate License: " & sTemp)
                                If elCheckLicenseStatus(LicenseStatus, sTemp) Then
                                    ReturnMessage &= AppendMessage("  Checking Software License OK: " & LicenseStatus.ToString)
                                    CheckELicense = True
                                    elInitializedForAFT = True
                                    ReturnMessage &= AppendMessage("  Software License Initialized: " & elInitializedForAFT.ToString)

                                    ReturnMessage &= AppendMessage("  License type: " & IIf(elLicenseStandalone,
                                                        "Standalone",
                                                        "Network"))
                                    ReturnMessage &= AppendMessage("  Expires: " & IIf(CDbl(elExpirationDays) = -1,
                                                                             "Never",
                                                                             elExpirationDays & " Days"))
                                    ReturnMessage &= AppendMessage(SetAFTFeatures())

                                Else
                                    ReturnMessage &= AppendMessage("  Checking Software License: " & sTemp)
                                    ' Only this failure also shows a message box; the other
                                    ' failures appear in ReturnMessage alone.
                                    MsgBox(sTemp, MsgBoxStyle.Critical, AFTAppName)
                                    CheckELicense = False
                                End If
                            Else
                                ReturnMessage &= AppendMessage("  Activate License Error: " & sTemp)
                                CheckELicense = False
                            End If
                        End If


                    Catch ex As Exception
                        ReturnMessage &= AppendMessage("  Checking Software License Failed: " & ex.Message)
                        CheckELicense = False
                    End Try
                Else
                    ReturnMessage &= AppendMessage("  " & sTemp)
                    CheckELicense = False
                End If

            End If

            ' Phase two runs on every call once the license is initialized, whether that happened
            ' now or on an earlier call.
            If elInitializedForAFT Then
                elLicenseActivated = True
                Dim sFeature As String

                ReturnMessage &= AppendMessage("  Checking Software Feature")
                Try

                    ' Feature codes are the prefix plus the product number padded to two digits.
                    ' FeatureNum 6 gives "M06" on a network license and "S06" on a standalone one;
                    ' a number of three or more digits keeps all its digits and matches no key.
                    sFeature = "M" & CInt(FeatureNum).ToString.PadLeft(2, "0"c)
                    If elLicenseStandalone Then
                        sFeature = "S" & CInt(FeatureNum).ToString.PadLeft(2, "0"c)
                    End If

                    ' Numbers without an entry fail with "Feature Not Available" before any
                    ' checkout is tried.
                    If elFeatures.ContainsKey(sFeature) Then
                        ' On a standalone license this only queries the feature's status; on a
                        ' network license it takes a floating seat.
                        If CheckoutFeature(sFeature, sTemp) Then

                            ' CheckType 2 returns the seat right away; the check-in result is
                            ' ignored, and the version and date test below still runs.
                            If CheckType = 2 Then
                                CheckinFeature(sFeature, sTemp)
                            End If

                            ' A feature passes when its license version is at least the
                            ' application version and its override date has not passed.
                            ' DateOverride defaults to Date.MaxValue, so a feature with no
                            ' override entry never fails on date. Tornevia Data (S10 or M10) passes
                            ' regardless of version and date.
                            If (elFeatures(sFeature).Version >= GetAppVersion("") And elFeatures(sFeature).DateOverride >= Now()) Or sFeature = "S10" Or sFeature = "M10" Then  'Always Excxeption for Tornevia
                                ' Example: with GetAppVersion("") returning 12, a license Version
                                ' of 12 or 13 passes and 11 fails; a Version of 0 from an empty
                                ' license field fails unless the code is S10 or M10.
                                ReturnMessage &= AppendMessage("  Checking Software Feature OK")

                                ' The single-instance test runs only when CheckType is below 2,
                                ' and only for the product numbers listed.
                                If CheckType < 2 Then
                                    ReturnMessage &= AppendMessage("  Checking Standalone Multiple Instance")
                                    If FeatureNum = USBKeyMod.renveviaHASPProdNumEnum.renveviaHASPProdNumArrow Or
                               FeatureNum = USBKeyMod.renveviaHASPProdNumEnum.renveviaHASPProdNumFathom Or
                               FeatureNum = USBKeyMod.renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse Or
                               FeatureNum = USBKeyMod.renveviaHASPProdNumEnum.renveviaHASPProdNumXStream Or
                               FeatureNum = USBKeyMod.renveviaHASPProdNumEnum.renveviaHASPProdNumMercury Or
                               FeatureNum = USBKeyMod.renveviaHASPProdNumEnum.renveviaHASPProdNumTitan Then

                                        ' More than one running copy refuses a standalone license
                                        ' and sets elExitInCurrentState, so elEnd leaves the
                                        ' license alone; network licenses allow extra copies.
                                        If Common.IsPrevAppRunningCount > 1 Then
                                            If elLicenseStandalone Then
                                                ReturnMessage &= AppendMessage("  Another instance of " & AFTAppName & " is running. Only one can be run with an eLicense.")
                                                elExitInCurrentState = True
                                                CheckELicense = False
                                            Else
                                                ReturnMessage &= AppendMessage("  Another instance of " & AFTAppName & " is running. Allowed for Network.")
                                                CheckELicense = True
                                            End If
                                        Else
                                            ReturnMessage &= AppendMessage("  Checking Standalone Multiple Instance: OK")
                                            CheckELicense = True
                                        End If
                                    Else
                                        CheckELicense = True
                                    End If
                                Else
                                    CheckELicense = True
                                End If

                                ' The subscription warning fires when the remaining days lie
                                ' strictly between 0 and 30; "-1" never qualifies. CInt rounds
                                ' halves to even, so "12.50" is shown as 12 days. Otherwise a
                                ' DateOverride between 0 and 29 days ahead triggers it;
                                ' Date.MaxValue is far beyond that. elExpirationDateWarned limits
                                ' either warning to once per process.
                                If (CSng(elExpirationDays) > 0) And (CSng(elExpirationDays) < 30) And elExpirationDateWarned = False Then
                                    ReturnMessage &= AppendMessage("  Expiration warning displayed")
                                    Call TimeWarning(FeatureNum, CInt(elExpirationDays))
                                ElseIf (DateDiff(DateInterval.Day, Now(), elFeatures(sFeature).DateOverride) >= 0.0F) And (DateDiff(DateInterval.Day, Now(), elFeatures(sFeature).DateOverride) < 30.0F) And elExpirationDateWarned = False Then
                                    ReturnMessage &= AppendMessage("  Expiration warning displayed")
                                    Call TimeWarning(FeatureNum, CInt(DateDiff(DateInterval.Day, Now(), elFeatures(sFeature).DateOverride)))
                                End If

                            Else
                                ' Reports both sides of the failed test so a version mismatch can
                                ' be told apart from a passed override date.
                                ReturnMessage &= AppendMessage("  Checking Software Feature Failed: Wrong version number or expiry date override: " & vbCrLf _
                                               & "    App Version: " & GetAppVersion("") & " License Version: " & CInt(elFeatures(sFeature).Version) & vbCrLf _
                                               & "    Override Date: " & CStr(elFeatures(sFeature).DateOverride.ToShortDateString))

                                CheckELicense = False
                            End If
                        Else
                            ' StrConv with ProperCase capitalizes each word of the library
                            ' message.
                            ReturnMessage &= AppendMessage("  Checkout Software Feature Failed: " & StrConv(sTemp, VbStrConv.ProperCase))
                            CheckELicense = False
                        End If
                    Else
                        ReturnMessage &= AppendMessage("  Checking Software Feature Failed: Feature Not Available")
                        CheckELicense = False
                    End If
                Catch ex As Exception
                    ReturnMessage &= AppendMessage(" Checking Software Feature Failed: " & ex.Message)
                    CheckELicense = False
                End Try

            End If

            Return CheckELicense

        Catch ex As Exception
            ' Catches failures outside the inner handlers, for example an error writing the debug
            ' log in AppendMessage.
            ReturnMessage &= AppendMessage(" Checking Software Feature Failed: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True as soon as any feature of elFeatures reports a positive value in Count; an empty
    ''' dictionary gives False. The call's return code is not checked.
    ''' </summary>
    Function IsAnyFeatueCheckedOut() As Boolean
        Dim Count As Integer
        For Each Feature As Feature In elFeatures.Values
            oShafer.GetFeatureStatus(Feature.Code, Count)
            If Count > 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same test restricted to elFeaturesCurrent, the features of the running product.
    ''' </summary>
    Function IsCurrentAppFeatueCheckedOut() As Boolean
        Dim Count As Integer
        For Each Feature As Feature In elFeaturesCurrent.Values
            oShafer.GetFeatureStatus(Feature.Code, Count)
            If Count > 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Checkout specific feature in the list
    ''' </summary>
    ''' <param name="ModuleNumber"></param>
    ''' <param name="errmsg"></param>
    ''' <returns></returns>
    Public Function CheckoutFeature(ModuleNumber As String, ByRef errmsg As String) As Boolean

        ' Request Checkout of feature listed in variable
        Dim Status As Integer
        ' ModuleNumber must be a key of elFeatures, because every failure message looks up its
        ' name there and a missing key throws.
        Dim FeatureStatus As Integer

        ' Standalone licenses only query the status; network licenses check out a floating seat
        ' against elLicenseCode. Success needs both a zero (NSL_SUCCESS) return and
        ' FEATSTATUS_AUTH.
        If elLicenseStandalone Then
            Status = oShafer.GetFeatureStatus(ModuleNumber, FeatureStatus)
            If Status = 0 Then
                If FeatureStatus = Shafer.FEATSTATUS.FEATSTATUS_AUTH Then
                    errmsg = ""
                    Return True
                Else
                    errmsg = elGetFeatureStatus(FeatureStatus)
                    ' Failure text is the status wording with "NSL" replaced by a space, followed
                    ' by the feature's name and code, e.g. "No Seats Available  Arrow GSC (M61)".
                    errmsg = errmsg.Replace("NSL", " ") & "  " & elFeatures(ModuleNumber).Name & " (" & ModuleNumber & ")"
                    Return False
                End If

            Else
                ' A nonzero return code is turned into the library's message text before the same
                ' suffix is added.
                Status = Shafer.GetErrorMessage(Status, errmsg)
                errmsg = errmsg.Replace("NSL", " ") & "  " & elFeatures(ModuleNumber).Name & " (" & ModuleNumber & ")"
                Return False
            End If

        Else
            Status = oShafer.CheckoutFloatingFeature(elLicenseCode, ModuleNumber, FeatureStatus)
            If Status = Shafer.Errors.NSL_SUCCESS Then
                If FeatureStatus = Shafer.FEATSTATUS.FEATSTATUS_AUTH Then
                    errmsg = ""
                    Return True
                Else
                    errmsg = elGetFeatureStatus(FeatureStatus)
                    errmsg = errmsg.Replace("NSL", " ") & "  " & elFeatures(ModuleNumber).Name & " (" & ModuleNumber & ")"
                    Return False

                End If
            Else
                Status = Shafer.GetErrorMessage(Status, errmsg)
                errmsg = errmsg.Replace("NSL", " ") & "  " & elFeatures(ModuleNumber).Name & " (" & ModuleNumber & ")"
                Return False

            End If
        End If

    End Function

    ''' <summary>
    ''' Checkin a specific features in the list
    ''' </summary>
    ''' <param name="ModuleNumber"></param>
    ''' <param name="errmsg"></param>
    ''' <returns></returns>
    Public Function CheckinFeature(ModuleNumber As String, ByRef errmsg As String) As Boolean

        Dim Status As Integer
        Dim FeatureStatus As Integer

        ' Returns the floating seat for ModuleNumber under elLicenseCode; a nonzero return gives
        ' False with the library's message in errmsg.
        Status = oShafer.CheckinFloatingFeature(elLicenseCode, ModuleNumber)
        If Status <> Shafer.Errors.NSL_SUCCESS Then
            Status = Shafer.GetErrorMessage(Status, errmsg)
            Return False
        Else
            If FeatureStatus <> Shafer.FEATSTATUS.FEATSTATUS_AUTH Then
                errmsg = elGetFeatureStatus(FeatureStatus)
                Return False
            Else
                errmsg = ""
                Return True
            End If
        End If

    End Function

    '=============================================================================================================================
    '=============================================================================================================================
    '=============================================================================================================================
    Public Sub TimeWarning(FeatureNum As USBKeyMod.renveviaHASPProdNumEnum,
                           ExpirationDays As Integer)

        ' ExpirationDays is an integer, so rounding to one decimal leaves it unchanged. 12 gives
        ' "You have 12 days remaining", 1 gives the singular form, and 0 or less gives "You have
        ' no days remaining".
        Dim sTemp As Single = Math.Round(CDbl(ExpirationDays), 1, MidpointRounding.ToEven)
        Dim sMsg As String = ""

        If sTemp > 1 Then
            sMsg = "You have " & ToSTR(sTemp) & " days"
        ElseIf sTemp = 1 Then
            sMsg = "You have 1 day"
        ElseIf sTemp < 1 Then
            sMsg = "You have no days"
        Else
            'NA
        End If

        sMsg &= " remaining"

        sMsg &= " before the Software License used by " & USBKeyMod.GetNameFromApp(FeatureNum) & " expires. " & vbCrLf & vbCrLf
        sMsg &= "Contact BrimeRia or your local representative to obtain a permanent license."

        ' The footer repeats elExpirationDate, today's date and the raw day count passed in.
        sMsg &= vbCrLf & vbCrLf &
                "Expiration date: " & elExpirationDate & vbCrLf &
                "Today's date: " & Format(Now, "MM-dd-yyyy") & vbCrLf &
                "Days left: " & CStr(ExpirationDays) & vbCrLf & vbCrLf

        MsgBox(sMsg, MsgBoxStyle.OkOnly, AFTAppName)
        ' Setting this flag stops CheckELicense from showing the warning again in this process.
        elExpirationDateWarned = True
    End Sub

    ''' <summary>
    ''' With DebugTokens on, each line is also appended to Token.dbg in the application folder. The
    ''' returned text always ends with CR LF.
    ''' </summary>
    Public Function AppendMessage(msg As String) As String
        If DebugTokens Then
            Dim nFF As Integer

            ' The log file is opened in append mode, written and closed on every call, so lines
            ' already written stay on disk even if the process stops later.
            nFF = FreeFile()

            FileOpen(nFF, Common.BuildFilePath("Token.dbg", Common.FileType.Log, 0), OpenMode.Append)
            PrintLine(nFF, msg)
            FileClose(nFF)
        End If
        Return msg & vbCrLf
    End Function

    ''' <summary>
    ''' Maps a feature status to user-facing text; values outside the listed members read "Unknown",
    ''' and EXPIRED is shown as "Not Available".
    ''' </summary>
    Friend Function elGetFeatureStatus(fs As Shafer.FEATSTATUS) As String
        Select Case fs
            Case Shafer.FEATSTATUS.FEATSTATUS_AUTH
                Return "Authorized"

            Case Shafer.FEATSTATUS.FEATSTATUS_DENIED
                Return "No Seats Available"

            Case Shafer.FEATSTATUS.FEATSTATUS_ERROR
                Return "Unknown Error"

            Case Shafer.FEATSTATUS.FEATSTATUS_EXPIRED
                Return "Not Available"

            Case Shafer.FEATSTATUS.FEATSTATUS_UNAUTH
                Return "Not Authorized"

            Case Shafer.FEATSTATUS.FEATSTATUS_UNKNOWN
                Return "Unknown"

            Case Shafer.FEATSTATUS.FEATSTATUS_UNSET
                Return "Not Set"

            Case Else
                Return "Unknown"

        End Select

    End Function

    Friend Sub elEnd()
        Dim sTemp As StringBuilder
        Dim sSection As String
        Dim ssKey As String
        Dim sDefault As String

        ' Runs the shutdown sequence only when the license library was initialized. Check-in
        ' happens only when this is the last running copy and the license was not refused for a
        ' second instance. Whatever happens before, ApplicationEndNSL is called last.
        If elDLLInitialized Then

            ' With other copies still running, the seats stay checked out and only this process's
            ' library session ends.
            If Common.IsPrevAppRunningCount() <= 1 Then

                sTemp = New StringBuilder
                sSection = "Network"
                ssKey = "KeepCheckedOut"
                sDefault = ""

                ' The buffer is a new StringBuilder with its default capacity of 16 characters,
                ' which is enough for TRUE; the comparison ignores case through ToUpper.
                GetPrivateProfileString(sSection, ssKey, sDefault, sTemp, sTemp.Capacity, elGlobalRegFile)
                If sTemp.ToString.ToUpper = "TRUE" Then
                    elNetowrkKeepCheckedOut = True
                Else
                    elNetowrkKeepCheckedOut = False
                End If

                If elExitInCurrentState = False Then
                    If elNetowrkKeepCheckedOut = True Then
                        ' DefaultButton2 makes No the default; any answer other than Yes returns
                        ' the seats.
                        If MsgBox("You have selected on the Tools menu to keep your network eLicense checked out (which will make the seat " &
                              "unavailable to others)." & vbCrLf & vbCrLf &
                              "Do you want to continue and keep your eLicense checked out? " & vbCrLf & vbCrLf &
                              "Select ‘Yes’ to keep your eLicense checked out." & vbCrLf &
                              "Select ‘No’ to return the eLicense." & vbCrLf, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.ProductName) <> MsgBoxResult.Yes Then
                            elNetowrkKeepCheckedOut = False
                        End If
                    End If


                    'CheckinFeatures
                    If elInitializedForAFT Then
                        If Not elLicenseStandalone Then
                            If Not elNetowrkKeepCheckedOut Then
                                ' Only the running product's features are checked in; each failure
                                ' is swallowed so the remaining features are still tried.
                                For Each sFeature As String In elFeaturesCurrent.Keys
                                    Try
                                        oShafer.CheckinFloatingFeature(elLicenseCode, sFeature)
                                    Catch ex As Exception

                                    End Try
                                Next


                                ' The license itself is returned only when no feature of the whole
                                ' license still shows a seat out. Codes 0 and -1079 pass without a
                                ' message lookup.
                                If Not IsAnyFeatueCheckedOut() Then
                                    ShaferError = oShafer.ReturnLicense(elLicenseCode)
                                    If ShaferError <> 0 AndAlso ShaferError <> -1079 Then
                                        Dim sTemp1 As String = ""
                                        Call Shafer.GetErrorMessage(ShaferError, sTemp1)
                                    End If

                                End If

                            End If
                        End If
                    End If
                End If
            End If
            '=====================================================================================================================
            ShaferError = oShafer.ApplicationEndNSL()
            ' Same handling of codes 0 and -1079 as for ReturnLicense above.
            If ShaferError <> 0 AndAlso ShaferError <> -1079 Then
                Dim sTemp1 As String = ""
                Call Shafer.GetErrorMessage(ShaferError, sTemp1)
            End If

        End If
    End Sub



    Friend Function elGetLicenseFromServer(ByRef errmsg As String) As Boolean
        Dim LicenseStatus As Integer
        Dim nLoaded As Boolean

        ' Reloads the registration file first, so elRegistraionString and elLicenseCode match the
        ' file on disk. It then tests connectivity, requests the license with the code and
        ' registration XML, and reads the license status. On success errmsg holds the status name,
        ' such as PROD_CONCURRENT; on failure it holds the failing step's message.
        nLoaded = elLoadRegistrationInfo(errmsg)
        If Not nLoaded Then Return False

        LicenseStatus = 0

        ShaferError = oShafer.NSLTestInternetConnection()
        If ShaferError <> 0 Then
            errmsg = "No internet connection available"
            Return False
        End If

        If Not String.IsNullOrEmpty(elRegistraionString) Then
            ShaferError = oShafer.GetLicense(elLicenseCode, elRegistraionString)
        Else
            errmsg = "Missing Registration Information"
            Return False
        End If

        If ShaferError <> 0 Then

            Shafer.GetErrorMessage(ShaferError, errmsg)
            Return False
        End If
        ShaferError = oShafer.GetLicenseStatus(LicenseStatus)
        If ShaferError <> 0 Then
            Shafer.GetErrorMessage(ShaferError, errmsg)
            Return False
        End If

        ' Converting to the enum type makes ToString give the member name instead of the number.
        errmsg = CType(LicenseStatus, Shafer.LicenseStatus).ToString

        Return True
    End Function

    ''' <summary>
    ''' Assigns value to target and returns it, so one expression can both store and use a value.
    ''' </summary>
    Private Function elInlineAssignHelper(Of T)(ByRef target As T, value As T) As T
        target = value
        Return value
    End Function


    '=============================================================================================================================
    '=============================================================================================================================
    '=============================================================================================================================

    Public Function elCheckLicenseStatus(ByRef LicenseStatus As Shafer.LicenseStatus, ByRef errmsg As String) As Boolean
        Dim NSAExpirationTimestamp As Boolean
        Dim nValue As String

        ' Returns True only for an authorized (standalone) or concurrent (network) license that
        ' also passes feature setup and, for standalone, the virtual-machine and session checks.
        ' errmsg can still hold text on True, because start-up and privacy errors are recorded
        ' without failing.
        errmsg = ""
        nValue = ""
        LicenseStatus = Shafer.LicenseStatus.PROD_UNDETERMINED

        ' The wrapper library must sit in the application folder; without it no license call is
        ' attempted.
        If Not IO.File.Exists(My.Application.Info.DirectoryPath & "\AFTeLicense.dll") Then
            errmsg = "Software License DLL Missing"
            Return False
        End If

        ' ======================================================================
        ' Init
        ' ======================================================================
        If elDLLInitialized = False Then

            ' Proxy settings are gathered just before init, so they are read only while init has
            ' not yet succeeded.
            elGetProxyInfo(errmsg)

            ShaferError = oShafer.init(CustomerID,
                                                   ProductID,
                                                   SecurityConstantX,
                                                   SecurityConstantY,
                                                   SecurityConstantZ,
                                                   NSAExpirationTimestamp)

            ' Codes 0 and -1074 both count as a successful init. elDLLInitialized is set only
            ' then, so a failed init is retried on the next call.
            If ShaferError <> 0 And ShaferError <> -1074 Then
                Dim sTemp1 As String = ""
                Call Shafer.GetErrorMessage(ShaferError, sTemp1)
                errmsg = sTemp1

                Return False
            End If
            elDLLInitialized = True

        End If
        ShaferError = oShafer.GetLicenseStatus(LicenseStatus)

        ' ======================================================================
        ' The following helps to determine the status of the User's license.

        If ShaferError <> 0 Then
            Dim sTemp1 As String = ""
            Call Shafer.GetErrorMessage(ShaferError, sTemp1)
            errmsg = sTemp1

            Return False
        Else
            If LicenseStatus = Shafer.LicenseStatus.PROD_BTCOUNTER Then
                Dim sTemp1 As String = ""

                Call Shafer.GetErrorMessage(ShaferError, sTemp1)
                errmsg = sTemp1

                Return False
            Else
                ' Every other status, trial included, fails here with the status name as the
                ' message.
                If LicenseStatus = Shafer.LicenseStatus.PROD_AUTHORIZED Or LicenseStatus = Shafer.LicenseStatus.PROD_CONCURRENT Then
                    If LicenseStatus = Shafer.LicenseStatus.PROD_AUTHORIZED Then
                        ' elLicenseStandalone is set before the later checks, so it keeps this
                        ' value even when the function then returns False.
                        elLicenseStandalone = True
                    Else
                        elLicenseStandalone = False
                    End If
                Else
                    errmsg = LicenseStatus.ToString
                    Return False
                End If

                ' ----- Start Application Registration Code ----- 
                Dim OrderingLangInfo As UInteger = 0

                ShaferError = Shafer.NSAAppStart(Nothing, Nothing, OrderingLangInfo)

                Dim assem As Assembly = My.Application.GetType().Assembly
                Dim currentCulture As Globalization.CultureInfo = Globalization.CultureInfo.InstalledUICulture

                ' ----- Call ApplicationStart for License Activation ----- '
                ' Arguments (Username, AppLanguage, Version, Build, Edition, LicenseStatus)
                ShaferError = oShafer.ApplicationStart(My.User.Name, currentCulture.Name, assem.GetName.Version.Major.ToString, assem.GetName.Version.Minor.ToString, "ENT",
                                                              If(LicenseStatus = Shafer.LicenseStatus.PROD_INTRIAL, "Trial", "Activated"))

                ' A start-up error is recorded in errmsg but does not fail the check.
                If ShaferError <> 0 And ShaferError <> -1074 Then
                    Dim stemp As String = ""
                    Call Shafer.GetErrorMessage(ShaferError, stemp)
                    errmsg = stemp
                End If
                oShafer.NSAGetComputerID(nValue)

                ' Privacy is set to 0 and read back; a negative read is an error, and
                ' ON_NO_UPDATES is switched OFF. The call after the If sets OFF once more, and its
                ' result is not checked.
                ShaferError = Shafer.NSASetPrivacy(0)
                If ShaferError <> 0 Then
                    Dim stemp As String = ""
                    Call Shafer.GetErrorMessage(ShaferError, stemp)
                    errmsg &= stemp & vbCrLf
                End If

                ShaferError = Shafer.NSAGetPrivacy()
                If ShaferError < 0 Then
                    Dim stemp As String = ""
                    Call Shafer.GetErrorMessage(ShaferError, stemp)
                    errmsg &= stemp & vbCrLf

                ElseIf CType(ShaferError, Shafer.PrivacyValues) = Shafer.PrivacyValues.ON_NO_UPDATES Then
                    ShaferError = oShafer.SetPrivacy(Shafer.PrivacyValues.OFF)
                    If ShaferError <> 0 Then
                        Dim stemp As String = ""
                        Call Shafer.GetErrorMessage(ShaferError, stemp)
                        errmsg &= stemp & vbCrLf
                    End If
                End If

                ShaferError = oShafer.SetPrivacy(Shafer.PrivacyValues.OFF)

                Try
                    ' Builds features, versions and overrides from the license now in effect; an
                    ' exception fails the whole check with its message.
                    elInitializeFeatures()
                Catch ex As Exception
                    errmsg = ex.Message
                    Return False
                End Try

                Try
                    ' This relies on elInitializeFeatures running first, since a VIRTUALOK entry
                    ' processed there changes elVirtualString.
                    If elLicenseStandalone Then
                        If elVirtualString <> "NONE DETECTED" Then
                            errmsg = "Standalone License not allowed in virtual environment: " & elVirtualString
                            Return False
                        End If
                    End If
                Catch ex As Exception

                End Try

                Try
                    If elLicenseStandalone Then
                        ' The empty branch is the accepted case: only a console session or an
                        ' unknown session name lets a standalone license through.
                        If elSessionName = "CONSOLE" Or elSessionName = "UNKNOWN" Then

                        Else
                            errmsg = "Standalone eLicense not allowed for remote connections: " & elSessionName
                            Return False
                        End If
                    End If
                Catch ex As Exception

                End Try

                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads the subscription expiry date. When it is Nothing the text becomes Never and
    ''' elExpirationDays keeps its previous value, "-1" at first. Otherwise days are seconds over
    ''' 86400, so 2592000 seconds gives "30.00". The three feature calls must stay in this order,
    ''' since each later one writes into objects the first one creates.
    ''' </summary>
    Public Sub elInitializeFeatures()


        oShafer.GetSubscriptionExpiryDate(elExpirationDate)
        If IsNothing(elExpirationDate) Then
            elExpirationDate = "Never"
        Else
            Dim seconds As Integer
            oShafer.GetSubscriptionExpirySecs(seconds)
            elExpirationDays = Format(seconds / 86400, "0.00")
        End If

        elGetFeatures()
        elGetVersions()
        GetAFTFeatures()
    End Sub
    Public Function elGetLicenseStatus(LicenseStatus As Shafer.LicenseStatus, ByRef errMsg As String) As String
        ' Keep for testing
        '--------------------------------------------------------------------
        ' The following gets the various License Status.  
        '--------------------------------------------------------------------
        elGetLicenseStatus = ""

        ' Builds a readable description of a license status. Trial shows the remaining seconds and
        ' date. Authorized and concurrent read as perpetual when the subscription-expiry call
        ' returns SHAFER_E_NO_SUBSCRIPT_EXPIRY and as a subscription otherwise, with (Standalone)
        ' or (Network) added. errMsg is written only when a library call reports an error;
        ' otherwise it keeps the caller's value.
        Select Case LicenseStatus
            Case Shafer.LicenseStatus.PROD_INTRIAL

                Dim expirysecs As Integer = 0
                Dim expirydate As String = ""

                ShaferError = oShafer.GetTrialExpirySecs(expirysecs)
                If ShaferError <> 0 Then
                    Shafer.GetErrorMessage(ShaferError, errMsg)
                End If
                oShafer.GetTrialExpiryDate(expirydate)
                If ShaferError <> 0 Then
                    Shafer.GetErrorMessage(ShaferError, errMsg)
                End If
                elGetLicenseStatus = elGetLicenseStatus & "IN TRIAL " & vbCrLf
                elGetLicenseStatus = elGetLicenseStatus & "Trial Expires in " & expirysecs.ToString & " secs " & vbCrLf
                elGetLicenseStatus = elGetLicenseStatus & "Trial Expires " & expirydate.ToString & vbCrLf

            Case Shafer.LicenseStatus.PROD_AUTHORIZED, Shafer.LicenseStatus.PROD_CONCURRENT
                Dim st As String = "(Standalone)"
                If LicenseStatus = Shafer.LicenseStatus.PROD_CONCURRENT Then
                    st = "(Network)"
                End If

                Dim expirysecs As Integer = 0
                Dim expirydate As String = ""

                ShaferError = oShafer.GetSubscriptionExpirySecs(expirysecs)
                If ShaferError = Shafer.Errors.SHAFER_E_NO_SUBSCRIPT_EXPIRY Then

                    If ShaferError <> 0 AndAlso ShaferError <> Shafer.Errors.NSL_E_NO_CONNECTION AndAlso ShaferError <> Shafer.Errors.SHAFER_E_NO_SUBSCRIPT_EXPIRY Then
                        Shafer.GetErrorMessage(ShaferError, errMsg)
                    End If
                    elGetLicenseStatus = elGetLicenseStatus & "Perpetual License " & st
                Else
                    If ShaferError <> 0 Then
                        Shafer.GetErrorMessage(ShaferError, errMsg)
                    End If

                    oShafer.GetSubscriptionExpiryDate(expirydate)

                    If ShaferError <> 0 AndAlso ShaferError <> Shafer.Errors.NSL_E_NO_CONNECTION Then
                        Shafer.GetErrorMessage(ShaferError, errMsg)
                    End If

                    elGetLicenseStatus = elGetLicenseStatus & "Subscription License " & st
                End If

            Case Shafer.LicenseStatus.PROD_BTCOUNTER
                elGetLicenseStatus = "Backtime Counter Tripped"
            Case Shafer.LicenseStatus.PROD_COMPUTERIDALREADYACTIVE
                elGetLicenseStatus = "ComputerID has already been activated"
            Case Shafer.LicenseStatus.PROD_DATE_SET_BACK_TOO_FAR
                elGetLicenseStatus = "Date set back too far"
            Case Shafer.LicenseStatus.PROD_EXPIRED
                elGetLicenseStatus = "Not Activated"
            Case Shafer.LicenseStatus.PROD_LICENSE_DOESNT_VERIFY
                elGetLicenseStatus = "License doesn't verify"
            Case Shafer.LicenseStatus.PROD_PRODINACTIVE
                elGetLicenseStatus = "Product is InActive"
            Case Shafer.LicenseStatus.PROD_RETURNED_LICENSE
                elGetLicenseStatus = "Returned license to server"
            Case Shafer.LicenseStatus.PROD_SUBSCRIPTION_EXPIRED
                elGetLicenseStatus = "Subscription Expired"
            Case Shafer.LicenseStatus.PROD_UNDETERMINED
                elGetLicenseStatus = "Undetermined"
            Case Shafer.LicenseStatus.PROD_PRODEXPIRED
                elGetLicenseStatus = "Not Activated"
            Case Else
                elGetLicenseStatus = LicenseStatus.ToString
        End Select
    End Function

    ''' <summary>
    ''' Accepts 32 hexadecimal digits with an optional brace on either side; the hyphenated
    ''' 8-4-4-4-12 form does not match, and Nothing returns False.
    ''' </summary>
    Friend Function IsGUID(expression As String) As Boolean
        If expression IsNot Nothing Then
            Dim guidRegEx As Regex = New Regex("^(\{{0,1}([0-9a-fA-F]){32}\}{0,1})$")
            Return guidRegEx.IsMatch(expression)
        Else
            Return False
        End If

    End Function

    Public Function elLoadRegistrationInfo(ByRef errmsg As Object) As Boolean
        ' Validates the registration file and builds the registration XML. It makes sure the
        ' shared file exists, detects the virtual machine and session, reads the license code from
        ' the file, fills sXml, and reads the fields back into elRegistrationInfo.
        ' elValidRegistrationFile becomes True only after a complete success.
        elValidRegistrationFile = False
        Dim filename As String

        ' elRegFilePathExists may first copy the file from the application folder into the shared
        ' location.
        If Not elRegFilePathExists() Then

            errmsg = "File Not Found: " & elGlobalRegFile
            Return False
        End If
        elRegistrationInfo.Clear()
        Dim xmlDoc As New XmlDocument

        Dim VM As New VirtualMachine
        elVirtualString = VM.GetVMInfo & " DETECTED"

        Dim HyperVisor As UInteger = 0
        Dim HVString As String = ""

        ' elVirtualString ends up as the library's answer: Nothing or "Physical" become "NONE
        ' DETECTED", and any other text names the detected environment.
        oShafer.NSLGetVMInfo(HyperVisor, HVString)
        elVirtualString = HVString
        If elVirtualString Is Nothing Then elVirtualString = "NONE DETECTED"
        If elVirtualString = "Physical" Then elVirtualString = "NONE DETECTED"

        Try
            ' GetEnvironmentVariable returns Nothing when the variable is unset, so ToString
            ' throws and the catch records UNKNOWN.
            elSessionName = Environment.GetEnvironmentVariable("SessionName").ToString.ToUpper.Trim

        Catch ex As Exception
            elSessionName = "UNKNOWN"

        End Try
        ' Files longer than 32 characters are cut to their first 32, which must be in hexadecimal
        ' GUID form or the code is emptied. Shorter files are kept whole and IsKey trims them: an
        ' 18-character code followed by CR LF is 20 characters, passes IsKey, and loses the line
        ' break later when InnerText is trimmed.
        filename = My.Computer.FileSystem.ReadAllText(elGlobalRegFile)
        If filename.Length > 32 Then
            filename = filename.Substring(0, 32)
            If Not IsGUID(filename) Then filename = ""
        End If

        Dim st As New StringBuilder(255)

        ' If the code is not 32 or 18 characters after trimming, the function returns False and
        ' leaves errmsg as the caller set it.
        If IsKey(filename) Then
            elRegistraionString = sXml
            elRegistraionString = elRegistraionString.Replace("CCCCC", filename)
            elRegistraionString = elRegistraionString.Replace("SSSSS", elSessionName)
            elRegistraionString = elRegistraionString.Replace("VVVVV", elVirtualString)

            xmlDoc.LoadXml(elRegistraionString)
            ' The root's children are LicenseCode, VirtualMachine and SessionName; clearing the
            ' dictionary earlier keeps Add from meeting a duplicate key on a second load.
            For Each item As XmlNode In xmlDoc.ChildNodes.Item(0).ChildNodes
                elRegistrationInfo.Add(item.Name.Trim, item.InnerText.ToString.Trim)
            Next

            If elRegistrationInfo.ContainsKey("LicenseCode") Then
                elLicenseCode = elRegistrationInfo("LicenseCode")
                elValidRegistrationFile = True
                Return True
            Else
                errmsg = "License Code not found in registration.txt: " & elGlobalRegFile
                Return False
            End If
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Human-readable proxy summary rebuilt by elGetProxyInfo, with the password masked.
    ''' </summary>
    Friend Property elProxyInfo As String = ""
    Friend Sub elGetProxyInfo(ByRef errmsg As String)
        '=====================================================================================================================
        Try
            ' errmsg ends as "OK" or as the exception message, and it is also written into the
            ' summary as the status.
            errmsg = "OK"
            Dim st As New StringBuilder(255)
            Dim sSection As String
            Dim ssKey As String
            Dim sDefault As String

            ' Asks the system proxy settings which proxy serves the licensing server. When
            ' GetProxy returns the server's own host there is no proxy, and IP and port are left
            ' as they were.
            Dim proxyURI As System.Uri = Net.WebRequest.GetSystemWebProxy.GetProxy(New Uri("https://my.nalpeiron.com"))
            If ToUpperEL(proxyURI.Host) <> "MY.NALPEIRON.COM" Then
                elProxyIP = proxyURI.Host
                elProxyPort = proxyURI.Port
            End If
            proxyURI = Nothing

            ' ----------------------------------------------------------- 
            '=====================================================================================================================
            sSection = "Proxy Server"
            ssKey = "IP"
            sDefault = ""

            ' Entries come from the [Proxy Server] section of the shared registration file. IP and
            ' Port override only when non-blank, while Password and UserName are always
            ' overwritten, so blank entries clear them. The one 255-character buffer is reused,
            ' and each read replaces its contents.
            GetPrivateProfileString(sSection, ssKey, sDefault, st, st.Capacity, elGlobalRegFile)
            If st.ToString.Trim <> "" Then
                elProxyIP = st.ToString
            End If


            sSection = "Proxy Server"
            ssKey = "Password"
            sDefault = ""

            GetPrivateProfileString(sSection, ssKey, sDefault, st, st.Capacity, elGlobalRegFile)
            elProxyPassword = st.ToString.Trim

            sSection = "Proxy Server"
            ssKey = "UserName"
            sDefault = ""

            GetPrivateProfileString(sSection, ssKey, sDefault, st, st.Capacity, elGlobalRegFile)
            elProxyUsername = st.ToString

            sSection = "Proxy Server"
            ssKey = "Port"
            sDefault = ""

            GetPrivateProfileString(sSection, ssKey, sDefault, st, st.Capacity, elGlobalRegFile)
            If st.ToString.Trim <> "" Then
                elProxyPort = st.ToString
            End If
        Catch ex As Exception
            errmsg = ex.Message
        Finally
            ' The Finally block builds the summary and the debug log even when reading failed, so
            ' both show whatever values were gathered so far.
            elProxyInfo = ""
            elProxyInfo &= "Proxy Server Address = " & elProxyIP & vbCrLf
            elProxyInfo &= "Proxy Server Port = " & elProxyPort & vbCrLf
            elProxyInfo &= "Proxy Server UserName = " & elProxyUsername & vbCrLf
            ' Only whether a password is set is shown, never its text.
            elProxyInfo &= "Proxy Server Password = " & If(String.IsNullOrEmpty(elProxyPassword), "", "********") & vbCrLf
            elProxyInfo &= "Proxy Server Status = " & errmsg

            If DebugTokens Then
                Dim nFF As Integer

                nFF = FreeFile()

                FileOpen(nFF, Common.BuildFilePath("Token.dbg", Common.FileType.Log, 0), OpenMode.Append)
                PrintLine(nFF, "  Proxy Server Address = " & elProxyIP)
                PrintLine(nFF, "  Proxy Server Port = " & elProxyPort)
                PrintLine(nFF, "  Proxy Server UserName = " & elProxyUsername)
                PrintLine(nFF, "  Proxy Server Password = " & If(String.IsNullOrEmpty(elProxyPassword), "", "********"))
                PrintLine(nFF, "  Proxy Server Status = " & errmsg)
                FileClose(nFF)
            End If
        End Try
    End Sub

    '=============================================================================================================================
    '=============================================================================================================================
    '=============================================================================================================================
    '=============================================================================================================================
    Public Function elRegFilePathExists() As Boolean
        ' Prefers the shared registration file; if it is missing, copies registration.txt from the
        ' application folder into the shared path. A failed copy, for example to a missing target
        ' folder or an empty shared path, shows the exception and returns False.
        Try
            Dim sDefaultFilePath As String = My.Application.Info.DirectoryPath & "\registration.txt"

            If IO.File.Exists(elGlobalRegFile) Then
                Return True
            End If
            If IO.File.Exists(sDefaultFilePath) Then
                IO.File.Copy(sDefaultFilePath, elGlobalRegFile)
                Return True
            End If

            Return False

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites a space-separated date of the shape "Www Mmm DD hh:mm:ss YYYY" as "YYYY-MM-DD
    ''' hh:mm:ss", ignoring weekday names. Any unrecognized token returns the input unchanged; this
    ''' includes a one-digit day, a time-zone token and the empty token left by two spaces. Missing
    ''' parts leave empty slots, so input without a year gives "-MM-DD hh:mm:ss".
    ''' </summary>
    Public Function FormatDate(s As String) As String
        Dim sArray As String() = s.Split(" "c)
        Dim sHour As String = ""
        Dim sMonth As String = ""
        Dim sDay As String = ""
        Dim sYear As String = ""

        For Each si As String In sArray
            If si.Contains(":") Then
                sHour = si
            ElseIf si.ToUpper = "JAN" Then
                sMonth = "01"
            ElseIf si.ToUpper = "FEB" Then
                sMonth = "02"
            ElseIf si.ToUpper = "MAR" Then
                sMonth = "03"
            ElseIf si.ToUpper = "APR" Then
                sMonth = "04"
            ElseIf si.ToUpper = "MAY" Then
                sMonth = "05"
            ElseIf si.ToUpper = "JUN" Then
                sMonth = "06"
            ElseIf si.ToUpper = "JUL" Then
                sMonth = "07"
            ElseIf si.ToUpper = "AUG" Then
                sMonth = "08"
            ElseIf si.ToUpper = "SEP" Then
                sMonth = "09"
            ElseIf si.ToUpper = "OCT" Then
                sMonth = "10"
            ElseIf si.ToUpper = "NOV" Then
                sMonth = "11"
            ElseIf si.ToUpper = "DEC" Then
                sMonth = "12"
            ElseIf si.Length = 2 And IsNumeric(si) Then
                sDay = si.Trim
            ElseIf si.Length = 4 And IsNumeric(si) Then
                sYear = si.Trim
            ElseIf si.ToUpper = "SUN" Then
            ElseIf si.ToUpper = "MON" Then
            ElseIf si.ToUpper = "TUE" Then
            ElseIf si.ToUpper = "WED" Then
            ElseIf si.ToUpper = "THU" Then
            ElseIf si.ToUpper = "FRI" Then
            ElseIf si.ToUpper = "SAT" Then
            Else
                Return s
            End If
        Next

        Return sYear & "-" & sMonth & "-" & sDay & " " & sHour

    End Function


    ''' <summary>
    ''' Case-insensitive match from start to end; \Z also accepts one trailing newline. A Nothing
    ''' argument makes Regex.IsMatch throw.
    ''' </summary>
    Public Function IsEmail(email As String) As Boolean
        Return Regex.IsMatch(email,
                             "\A(?:[a-z0-9!#$%&'*+/=?^_`{|}~-]+(?:\.[a-z0-9!#$%&'*+/=?^_`{|}~-]+)*@(?:[a-z0-9](?:[a-z0-9-]*[a-z0-9])?\.)+[a-z0-9](?:[a-z0-9-]*[a-z0-9])?)\Z",
                             RegexOptions.IgnoreCase)
    End Function
    ''' <summary>
    ''' True when the trimmed key is 32 or 18 characters long; a Nothing key throws.
    ''' </summary>
    Public Function IsKey(key As String) As Boolean
        Return If((key.Trim.Length = 32 Or key.Trim.Length = 18), True, False)

    End Function

    ''' <summary>
    ''' Sends the current user, installed UI culture, assembly major and minor version, edition ENT
    ''' and status Activated; the result is stored in ShaferError.
    ''' </summary>
    Public Sub ApplicationSendInfo()
        Dim assem As Assembly = My.Application.GetType().Assembly
        Dim currentCulture As Globalization.CultureInfo = Globalization.CultureInfo.InstalledUICulture
        ShaferError = ApplicationSendInfo(My.User.Name,
                                                      currentCulture.Name,
                                                      assem.GetName.Version.Major.ToString,
                                                      assem.GetName.Version.Minor.ToString,
                                                      "ENT",
                                                      "Activated")
    End Sub
    Public Function ApplicationSendInfo(Username As String,
                                            AppLanguage As String,
                                            Version As String,
                                            Build As String,
                                            Edition As String,
                                            LicenseStatus As String) As Integer

        ' Converts each text to UTF-8 and passes Nothing for empty values. In VB a Nothing string
        ' compares equal to "", so Nothing and "" are handled alike. ApplicationName is a local
        ' empty string, so that argument is passed as Nothing. The cache is sent only after
        ' NSASysInfo succeeds, with the TXNID that call supplied, and the send's own result is not
        ' returned.
        Dim ReturnValue As Integer = 0
        Dim TXNID As UInteger = 0
        Dim ApplicationName As String = ""

        Dim baApplicationName As Byte() = System.Text.Encoding.UTF8.GetBytes(If(ApplicationName = Nothing,
                                                                                 "",
                                                                                 ApplicationName))
        Dim baUsername As Byte() = System.Text.Encoding.UTF8.GetBytes(If(Username = Nothing,
                                                                             "",
                                                                             Username))
        Dim baAppLanguage As Byte() = System.Text.Encoding.UTF8.GetBytes(If(AppLanguage = Nothing,
                                                                                "",
                                                                                AppLanguage))
        Dim baVersion As Byte() = System.Text.Encoding.UTF8.GetBytes(If(Version = Nothing,
                                                                            "",
                                                                            Version))
        Dim baBuild As Byte() = System.Text.Encoding.UTF8.GetBytes(If(Build = Nothing,
                                                                          "",
                                                                          Build))
        Dim baEdition As Byte() = System.Text.Encoding.UTF8.GetBytes(If(Edition = Nothing,
                                                                            "",
                                                                            Edition))
        Dim baLicenseStatus As Byte() = System.Text.Encoding.UTF8.GetBytes(If(LicenseStatus = Nothing,
                                                                                  "",
                                                                                  LicenseStatus))
        ReturnValue = Shafer.NSASysInfo(If(Username = "", Nothing, baUsername),  ' Username
                                         If(AppLanguage = "", Nothing, baAppLanguage),  ' AppLanguage
                                         If(Version = "", Nothing, baVersion),  ' Version
                                         If(Build = "", Nothing, baBuild),  ' Build
                                         If(Edition = "", Nothing, baEdition),  ' Edition
                                         If(LicenseStatus = "", Nothing, baLicenseStatus),  ' LicenseStatus
                                         If(ApplicationName = "", Nothing, baApplicationName), ' Application Name
                                         TXNID)
        If ReturnValue <> Shafer.Errors.NSL_SUCCESS Then
            Return ReturnValue
        End If
        Shafer.NSASendCache(baUsername, TXNID)

        Return ReturnValue

    End Function


    ''' <summary>
    ''' Lists the AFT applications found among running processes by exact process name, one per
    ''' line; the result is empty when none of them runs.
    ''' </summary>
    Public Function elAFTAppsRunning() As String
        Dim sRes As String = ""
        If System.Diagnostics.Process.GetProcessesByName("Fathom").Length > 0 Then
            sRes &= "AFT Fathom" & vbCrLf
        End If
        If System.Diagnostics.Process.GetProcessesByName("Impulse").Length > 0 Then
            sRes &= "AFT Impulse" & vbCrLf
        End If
        If System.Diagnostics.Process.GetProcessesByName("Arrow").Length > 0 Then
            sRes &= "AFT Arrow" & vbCrLf
        End If

        Return sRes
    End Function

    ''' <summary>
    ''' Console demonstration: encrypts a sample string, prints it, then decrypts it with the same
    ''' parameters. Decrypt restores the text only when every parameter matches the ones used to
    ''' encrypt.
    ''' </summary>
    Sub Main()
        Dim original As String = "Hello, World!"
        Dim encrypted As String

        Dim passPhrase As String = "Pas5pr@se"        ' can be any string
        Dim saltValue As String = "s@1tValue"        ' can be any string
        Dim hashAlgorithm As String = "SHA1"
        Dim passwordIterations As Integer = 2                  ' can be any number
        Dim initVector As String = "@1B2c3D4e5F6g7H8" ' must be 16 bytes
        Dim keySize As Integer = 256                ' can be 192 or 128

        Console.WriteLine(String.Format("Plaintext : {0}", original))

        encrypted = RijndaelSimple.Encrypt(original, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

        Console.WriteLine(String.Format("Encrypted : {0}", encrypted))

        original = RijndaelSimple.Decrypt(encrypted, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)

        Console.WriteLine(String.Format("Decrypted : {0}", original))
    End Sub

    ''' <summary>
    ''' Both methods derive the key the same way, so Encrypt and Decrypt must be given the same
    ''' passphrase, salt, hash name, iteration count, IV and key size.
    ''' </summary>
    Public Class RijndaelSimple
        'Please use a unique string to make the cypher unique for you     
        'Note 128 bit encryption requires a 16 character string 
        ' 192 bit requires 24 
        ' 256 bit requires 32 
        Public Shared Function Encrypt(plainText As String, ' //Any text that requires encryption 
                                          passPhrase As String, '//used with saltValue to make this app unique 
                                          saltValue As String, ' //used with the passPhrase to make this app unique 
                                          hashAlgorithm As String, ' //Can be either MD5 or SHA1 
                                          passwordIterations As Integer, ' //How many iterations, this can be an number 
                                          initVector As String, ' //Must be 16 characters (prefereably ANSI, not UNICODE for fast conversions) 
                                          keySize As Integer) As String   '//16, 24 or 32 based on 128, 192 or 256 bit encryption 

            ' The IV is ASCII-encoded and must give 16 bytes, the default 128-bit block size of
            ' RijndaelManaged; the salt is ASCII and the text is UTF-8.
            Dim initVectorBytes As Byte()
            initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue)

            Dim plainTextBytes As Byte()
            plainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText)

            ' PasswordDeriveBytes stretches the passphrase with the salt, hash name and iteration
            ' count into as many key bytes as requested.
            Dim password As New System.Security.Cryptography.PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            ' keySize / 8 is a Double in VB and converts to Integer: 256 gives 32 bytes, 192 gives
            ' 24 and 128 gives 16.
            keyBytes = password.GetBytes(keySize / 8)

            Dim symmetricKey As RijndaelManaged
            symmetricKey = New System.Security.Cryptography.RijndaelManaged()
            ' CBC mode uses the class's default PKCS7 padding, so the output length is the input
            ' rounded up to the next multiple of 16: 13 UTF-8 bytes give 16, and 16 bytes give 32.
            symmetricKey.Mode = System.Security.Cryptography.CipherMode.CBC

            Dim encryptor As Security.Cryptography.ICryptoTransform
            encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)


            Dim memoryStream As System.IO.MemoryStream
            memoryStream = New System.IO.MemoryStream

            Dim cryptoStream As System.Security.Cryptography.CryptoStream
            cryptoStream = New System.Security.Cryptography.CryptoStream(memoryStream, _
                                                                         encryptor, _
                                                                         System.Security.Cryptography.CryptoStreamMode.Write)

            cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)

            ' FlushFinalBlock writes the padded last block; without it that block would be missing
            ' from memoryStream.
            cryptoStream.FlushFinalBlock()

            Dim cipherTextBytes As Byte()
            cipherTextBytes = memoryStream.ToArray()

            memoryStream.Close()
            cryptoStream.Close()


            Dim cipherText As String
            ' Base64 turns the cipher bytes into text; Decrypt decodes it first.
            cipherText = Convert.ToBase64String(cipherTextBytes)

            Return cipherText

        End Function

        ''' <summary>
        ''' Reverses Encrypt: it decodes the Base64 text, derives the same key and reads through a
        ''' decrypting stream. Invalid Base64 throws FormatException, and a wrong key or IV usually
        ''' fails the padding check with a CryptographicException.
        ''' </summary>
        Public Shared Function Decrypt(cipherText As String, _
                                          passPhrase As String, _
                                          saltValue As String, _
                                          hashAlgorithm As String, _
                                          passwordIterations As Integer, _
                                          initVector As String, _
                                          keySize As Integer) As String


            Dim initVectorBytes As Byte()
            initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue)

            Dim cipherTextBytes As Byte()
            cipherTextBytes = System.Convert.FromBase64String(cipherText)

            Dim password As New System.Security.Cryptography.PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(keySize / 8)

            Dim symmetricKey As System.Security.Cryptography.RijndaelManaged
            symmetricKey = New System.Security.Cryptography.RijndaelManaged()
            symmetricKey.Mode = System.Security.Cryptography.CipherMode.CBC

            Dim decryptor As Security.Cryptography.ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            Dim memoryStream As System.IO.MemoryStream
            memoryStream = New System.IO.MemoryStream(cipherTextBytes)

            Dim cryptoStream As System.Security.Cryptography.CryptoStream
            cryptoStream = New System.Security.Cryptography.CryptoStream(memoryStream, _
                                                                         decryptor, _
                                                                         System.Security.Cryptography.CryptoStreamMode.Read)

            Dim plainTextBytes As Byte()
            ' ReDim with upper bound n gives n+1 bytes. The plaintext is never longer than the
            ' ciphertext, so the buffer can hold it, and decryptedByteCount tells how many bytes
            ' are real.
            ReDim plainTextBytes(cipherTextBytes.Length)

            Dim decryptedByteCount As Integer
            decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

            memoryStream.Close()
            cryptoStream.Close()

            Dim plainText As String
            ' Only the bytes actually read are decoded, so the spare buffer bytes do not appear in
            ' the text.
            plainText = System.Text.Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

            Return plainText

        End Function

    End Class

End Module
