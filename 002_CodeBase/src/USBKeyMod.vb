Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Module USBKeyMod

    ''' <summary>
    ''' These values are the feature numbers passed to FromProgNumFeature. They also set each
    ''' feature's user-count slot, at (value-1)*4 in file 65522, so changing a value moves both.
    ''' </summary>
    Public Enum renveviaHASPProdNumEnum
        renveviaHASPProdNumFathom = 1
        renveviaHASPProdNumFathomStudent = 2
        renveviaHASPProdNumArrow = 6
        renveviaHASPProdNumImpulse = 9
        renveviaHASPProdNumMercury = 11
        renveviaHASPProdNumTitan = 16
        renveviaHASPProdNumXStream = 20

        renveviaHASPProdNumFthCST = 50
        renveviaHASPProdNumFthGSC = 51
        renveviaHASPProdNumFthXTS = 52
        renveviaHASPProdNumFthSSL = 53
        renveviaHASPProdNumFthNSL = 54
        renveviaHASPProdNumFthAPS = 55
        renveviaHASPProdNumFthANS = 56
        renveviaHASPProdNumAroCST = 60
        renveviaHASPProdNumAroGSC = 61
        renveviaHASPProdNumAroXTS = 62
        renveviaHASPProdNumAroAPS = 65
        renveviaHASPProdNumAroANS = 66
        renveviaHASPProdNumImpSSL = 73
        renveviaHASPProdNumImpPFA = 74

        renveviaHASPProdNumTorneviaData = 10
        renveviaHASPProdNumCPViewer = 12
        renveviaHASPProdNumCPAddin = 13
        renveviaHASPProdNumSteamCalc = 8
        renveviaHASPProdNumEUS = 7
    End Enum
    ''' <summary>
    ''' The type comes from the nethasptype count: 0 is stand-alone (Max or Time), and 10, 50 and
    ''' any other count map to the three network types.
    ''' </summary>
    Friend Enum renveviaHASPKeyType
        renveviaHASPKeyTypeMax = 0
        renveviaHASPKeyTypeNet10 = 1
        renveviaHASPKeyTypeNet50 = 2
        renveviaHASPKeyTypeNet250 = 3
        renveviaHASPKeyTypeTime = 4
    End Enum
    ''' <summary>
    ''' Callers get these back as plain integers through USBKeyErrorCode, so existing values must
    ''' keep their numbers.
    ''' </summary>
    Friend Enum renveviaHASPErrorEnum
        renveviaHASPErrorNone = 0
        renveviaHASPErrorCannotFindKey = 1
        renveviaHASPErrorLoginFailed = 2
        renveviaHASPErrorFeatureNotAvailable = 3
        renveviaHASPErrorWrongVersion = 4
        renveviaHASPErrorInvalidEncrypt = 5
        renveviaHASPErrorCannotGetKeyInfo = 6
        renveviaHASPErrorCannotParseXMLData = 7
        renveviaHASPErrorKeyIDMismatch = 8
        renveviaHASPErrorGeneralKeyReading = 9
        renveviaHASPErrorInactiveKey = 10
        renveviaHASPErrorAlreadyRunning = 11
        renveviaHASPErrorKeyIDInvalid = 12
        renveviaHASPErrorKeyWiped = 13
        renveviaHASPErrorNoUsers = 14
        renveviaHASPErrorInUse = 15
        renveviaHASPErrorNoInteropDLL = 16
    End Enum


    'Temp variables to store the key information from the HASP copy protection key
    Private USBKeyID As Long
    Private USBKeyIDCPData As Long

    'Temp variables to store the AKS HASP Objects 
    Private haspApp As AKSHASP.HaspApplication
    Private haspKeyProduct As AKSHASP.Hasp
    Private haspKeyCST As AKSHASP.Hasp
    Private haspKeyGSC As AKSHASP.Hasp
    Private haspKeyXTS As AKSHASP.Hasp
    Private haspKeyTorneviaData As AKSHASP.Hasp

    Friend Sub CheckUSBKey_DEAD(CheckType As Integer, FeatureNum As renveviaHASPProdNumEnum, ReturnMessage As String _
                               , CheckStatus As CopyControl.cccheckEnum, USBKeyErrorCode As Integer _
                               , NumNetUsers As Integer, ProdSerialNum As Long)
    End Sub
    ''' <summary>
    ''' Runs the full key check for one feature and returns the result through CheckStatus,
    ''' USBKeyErrorCode and KeyType. GetKeyInfo False skips the ID, key type, status and
    ''' invalid-list steps, but still checks version and profile.
    ''' </summary>
    Friend Sub LogIntoUSBKey(CheckType As Integer, FeatureNum As renveviaHASPProdNumEnum, ByRef ReturnMessage As String _
                             , ByRef CheckStatus As CopyControl.cccheckEnum, ByRef USBKeyErrorCode As Integer, ByRef KeyType As renveviaHASPKeyType _
                             , ByRef NumNetUsers As Integer, ByRef ProdSerialNum As Long, GetKeyInfo As Boolean)
        'CheckType specifies the type of check that is occuring:
        '   0=General full check, 1=Periodic Check, 2=Initial check that key exists
        'ReturnMessage contains any additional information that needs to be returned to the user regarding protection status

        Dim Status As Long
        Dim NumUsers As Integer
        Dim Obj As AKSHASP.Hasp
        Dim DataObj As AKSHASP.HaspData
        Dim HaspFile As AKSHASP.HaspFile
        Dim Feature As AKSHASP.HaspFeature
        Dim KeyObj As AKSHASP.HaspLegacy
        Dim xmlString As String
        Dim xmlDoc As System.Xml.XmlDocument = Nothing
        Dim xmlNodes As System.Xml.XmlNodeList = Nothing

        Dim FileNum As Integer, OKToProceed As Boolean
        Dim tempAppStr As String, tempLoc As Long
        Dim CheckMachineID As Long, UKID As Long, UKIDStr As String
        Dim TempNumT As Integer, ITempNumT As Integer
        Dim KeyError As renveviaHASPErrorEnum
        Dim ProdKeyID As Long
        Dim DataVersion As Integer
        Dim ProdError As Integer
        Dim EncrString As String
        Dim lastVer As Single
        Dim AppVerVal As Single
        Dim I As Long

        Dim TempAppVer As String = ""
        Dim UsersInPlace As String = ""
        Dim NumberUsers As String = ""
        Dim LastUpgradeVersion As Single
        Dim ModuleVer As Single

        Dim ReturnString As String = ""
        Dim ReturnError As String = ""

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        If CheckType = 0 Then
            'On a full check, clear the saved Key ID
            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumEUS, renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer, renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumTitan
                    ' Clearing the saved ID first means a full check that fails before reading the
                    ' ID leaves 0 stored. A zero ID turns off the mismatch test on later periodic
                    ' checks.
                    USBKeyID = 0
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    USBKeyIDCPData = 0
            End Select
        Else
            'Otherwise get the saved Key ID to compare against
            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumEUS, renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer, renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumTitan
                    ProdKeyID = USBKeyID
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    ProdKeyID = USBKeyIDCPData
            End Select
        End If
        KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNone : ReturnMessage = ""

        'Don't run the USB Key protection check if it is not the EXE mode - i.e. in the VBIDE
        If EXE_Mode = False Or DemoType > 0 Then
            ' Outside the compiled EXE, or in any demo mode, the key is never touched and the
            ' check always reports a token found.
            CheckStatus = CopyControl.cccheckEnum.cccheckTokenFound
            Exit Sub
        End If
        ' From here on, errors never raise. A failed call just moves on to the next line, so each
        ' step is gated by OKToProceed, and any new step must check it too.
        On Error Resume Next

        'Set initial status to not-checked.
        CheckStatus = CopyControl.cccheckEnum.cccheckNoToken
        Err.Clear() : OKToProceed = True


        'Open and print to the debug file
        If DebugTokens = True Then
            FileNum = FreeFile()
            FileOpen(FileNum, Common.BuildFilePath("Token.dbg", Common.FileType.Log), OpenMode.Append)
            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumEUS, renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer, renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin _
                        , renveviaHASPProdNumEnum.renveviaHASPProdNumTitan
                    PrintLine(FileNum, "===== Looking for the application on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthCST, renveviaHASPProdNumEnum.renveviaHASPProdNumAroCST
                    PrintLine(FileNum, "===== Looking for the CST Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC, renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC
                    PrintLine(FileNum, "===== Looking for the GSC Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroXTS
                    PrintLine(FileNum, "===== Looking for the XTS Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL
                    PrintLine(FileNum, "===== Looking for the SSL Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthNSL
                    PrintLine(FileNum, "===== Looking for the NSL Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    PrintLine(FileNum, "===== Looking for the Tornevia data on a USB Key =====")
                Case Else
                    PrintLine(FileNum, "===== Looking for the application on a USB Key =====")
            End Select
            PrintLine(FileNum, "  CheckType   = " & CheckType)
            PrintLine(FileNum, "  FeatureNum  = " & FeatureNum)
        End If

        ' haspApp is module-wide, and CheckForKeyInUse and FindKeyFeature use it without creating
        ' their own. They must run while it is set, that is before the release at the end of this
        ' routine.
        haspApp = New AKSHASP.HaspApplication   'Initialize the AKS Objects


        ' Get the main protection object by its Feature Number 
        OKToProceed = True
        If DebugTokens = True Then PrintLine(FileNum, "  Looking for feature #" & FeatureNum & ".")
        If CheckType = 0 Or CheckType = 2 Then   'CheckType = 0: Full check, 1= Checking once per day, 2=Initial check that key exists
            Feature = haspApp.FromProgNumFeature(FeatureNum)        'This is the Fathom Feature or ModuleFeature
            Status = Feature.SetOptions(8192, 0)
            If DebugTokens = True Then PrintLine(FileNum, "  SetOptions   = " & Status)
            Obj = haspApp.Hasp(Feature)
            If Obj Is Nothing Then
                If DebugTokens = True Then PrintLine(FileNum, "  Error setting key to Feature.")
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorCannotFindKey
                OKToProceed = False
            End If
        Else
            ' Periodic checks do not log in again. They reuse the object a successful full check
            ' stored for Tornevia data or the viewer, and only test that it is still logged in.
            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    Obj = haspKeyTorneviaData
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer
                    Obj = haspKeyProduct
            End Select
        End If

        'Login to the key. This will check that the HASP Driver is installed and this specific Feature is on the key
        If CheckType = 0 Or CheckType = 2 Then
            If DebugTokens = True Then PrintLine(FileNum, "  Logging into the key.")
            Status = Obj.Login(vendorCode) 'This logs in using our Vendor Code
            If Status <> 0 Then
                If DebugTokens = True Then PrintLine(FileNum, "  Feature #" & FeatureNum & " not available: " & StatusCode(Status))
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorFeatureNotAvailable
                OKToProceed = False
            Else
                If DebugTokens = True Then PrintLine(FileNum, "  Feature #" & FeatureNum & " OK")
            End If
        Else
            If Obj.IsLoggedIn = False Then
                If DebugTokens = True Then PrintLine(FileNum, "  Feature #" & FeatureNum & " not logged in: " & StatusCode(Status))
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorFeatureNotAvailable
                OKToProceed = False
            End If
        End If

        If GetKeyInfo = True Then

            'Get the Key information.
            If OKToProceed = True Then
                If DebugTokens = True Then PrintLine(FileNum, "  Getting the key information.")
                ' The key information comes back as XML. The key ID and the network type are both
                ' read from this one document.
                DataObj = Obj.GetSessionInfo(Obj.KeyInfo)
                If DataObj.Status <> 0 Or DataObj Is Nothing Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Error getting the key information: " & StatusCode(DataObj.Status))
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorCannotGetKeyInfo
                    OKToProceed = False
                End If
            End If

            'Set key ID Number from the Key Information 
            If OKToProceed = True Then
                If DebugTokens = True Then PrintLine(FileNum, "  Reading the key information.")
                xmlString = DataObj.String
                xmlDoc = New System.Xml.XmlDocument
                xmlDoc.LoadXml(xmlString)

                If DebugTokens = True Then PrintLine(FileNum, "  Reading the key ID.")
                ' Only the first haspid node is used if the key reports several.
                xmlNodes = xmlDoc.SelectNodes("hasp_info/keyspec/hasp/haspid")
                If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Error getting the key ID ")
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorCannotParseXMLData
                    OKToProceed = False
                Else
                    UKID = CInt(xmlNodes.Item(0).InnerText)
                    If DebugTokens = True Then
                        PrintLine(FileNum, "  Read Key ID  = " & UKID)
                        PrintLine(FileNum, "  Saved Key ID = " & ProdKeyID)
                    End If
                    If CheckType = 0 Then
                        'On common check, set the Key ID
                        Select Case FeatureNum
                            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow _
                                    , renveviaHASPProdNumEnum.renveviaHASPProdNumEUS, renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc _
                                    , renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury _
                                    , renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer, renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin _
                                    , renveviaHASPProdNumEnum.renveviaHASPProdNumTitan
                                USBKeyID = UKID
                            Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                                USBKeyIDCPData = UKID
                        End Select
                    ElseIf CheckType = 2 Then
                        'Check that the Key exists
                    Else
                        'On periodic check, make sure the ID has not changed
                        'It changed, return a non-matched value so that the key will be re-checked
                        If UKID <> ProdKeyID And ProdKeyID > 0 Then
                            ' A mismatch counts only when an ID was saved by an earlier full check
                            ' (ProdKeyID > 0). A swapped key then gives cccheckUSBKeyChanged
                            ' instead of a plain failure.
                            KeyError = renveviaHASPErrorEnum.renveviaHASPErrorKeyIDMismatch
                            OKToProceed = False
                        End If
                    End If
                End If
            End If

            'Get the Key Type and Network Hasp Type
            If OKToProceed = True Then
                If DebugTokens = True Then PrintLine(FileNum, "  Getting the key type.")
                xmlNodes = xmlDoc.SelectNodes("hasp_info/keyspec/hasp/nethasptype")
                If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Error getting the key type ")
                    ' KeyError stays None here. Because OKToProceed is False, the final branch
                    ' turns it into GeneralKeyReading.
                    OKToProceed = False
                Else
                    tempAppStr = xmlNodes.Item(0).InnerText
                    If ToUpperRENVEVIA(tempAppStr).Trim = "UNLIMITED" Then
                        ' "UNLIMITED" is mapped to 250 so that it falls into the Net250 key type
                        ' below.
                        NumUsers = 250
                    Else
                        ' With Option Strict Off the text is converted to a number implicitly.
                        ' Text that is not a number raises a conversion error, which On Error
                        ' Resume Next skips.
                        NumUsers = tempAppStr
                    End If
                    ' A count of 0 means a stand-alone key. It counts as time-limited only when
                    ' the key reports an rtc (real-time clock) capability. Any count other than 0,
                    ' 10 or 50, including 250, is treated as Net250.
                    Select Case NumUsers
                        Case 0
                            xmlNodes = xmlDoc.SelectNodes("hasp_info/keyspec/keycaps/rtc") 'This indicates a time limited key
                            If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                                KeyType = renveviaHASPKeyType.renveviaHASPKeyTypeMax
                            Else
                                KeyType = renveviaHASPKeyType.renveviaHASPKeyTypeTime
                            End If
                        Case 10
                            KeyType = renveviaHASPKeyType.renveviaHASPKeyTypeNet10
                        Case 50
                            KeyType = renveviaHASPKeyType.renveviaHASPKeyTypeNet50
                        Case Else
                            KeyType = renveviaHASPKeyType.renveviaHASPKeyTypeNet250
                    End Select
                    If DebugTokens = True Then
                        Select Case KeyType
                            Case renveviaHASPKeyType.renveviaHASPKeyTypeMax
                                PrintLine(FileNum, "  Key Type     = single user stand-alone key")
                            Case renveviaHASPKeyType.renveviaHASPKeyTypeTime
                                PrintLine(FileNum, "  Key Type     = time-limited, stand-alone key")
                            Case Else
                                PrintLine(FileNum, "  Key Type     = " & NumUsers & " user network key")
                        End Select
                    End If
                End If
            End If

            'Check if this is an active key
            If OKToProceed = True Then
                'Checks to make sure this is for the current release of the software
                '  Get the main Fathom file object 
                HaspFile = Obj.GetFile(65520)

                ' Is it logged in?
                If HaspFile.IsLoggedIn = False Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Failed to get HaspFile object.")
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    OKToProceed = False
                End If
            End If
            'Get the version number
            If OKToProceed = True Then
                tempLoc = 0
                ' Every memory position in this module is an index multiplied by
                ' HaspFile.TypeSize(17). New reads and writes must use the same scaling so their
                ' offsets line up with the stored layout.
                HaspFile.FilePos = tempLoc * HaspFile.TypeSize(17)
                DataObj = HaspFile.ReadByte()
                If DataObj.Status <> 0 Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Error getting byte #" & tempLoc & " from key data version: " & StatusCode(DataObj.Status))
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    OKToProceed = False
                Else
                    ' The data version decides whether the key carries ID pairs. The ID check
                    ' below runs only for version 2 or higher.
                    DataVersion = DataObj.Integer
                    If DebugTokens = True Then PrintLine(FileNum, "  Key Data     = " & DataVersion)
                End If
            End If

            'Make sure that the key status is active.

            If OKToProceed = True Then
                'Checks to make sure this is for the current release of the software
                tempLoc = 2
                HaspFile.FilePos = tempLoc * HaspFile.TypeSize(17)
                DataObj = HaspFile.ReadByte()
                If DataObj.Status <> 0 Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Error getting byte #" & tempLoc & " from active status: " & StatusCode(DataObj.Status))
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    OKToProceed = False
                Else
                    If DebugTokens = True Then PrintLine(FileNum, "  Key Status   = " & DataObj.Integer)
                    ' Only status 1 counts as active. CheckForInvalidKey writes 2 to block wiped
                    ' keys.
                    If DataObj.Integer <> 1 Then
                        KeyError = renveviaHASPErrorEnum.renveviaHASPErrorInactiveKey
                        OKToProceed = False
                    End If
                End If
            End If

            'Check that the Key ID is unique.
            'Skip this check for the demo/student key.
            'BUT!!! This has to be checked before the list and the last user is added for the super-student key.
            If OKToProceed = True And CheckType = 0 And DataVersion >= 2 Then

                UKIDStr = CStr(UKID)
                ' The stored ID pairs come from the absolute CRC of the decimal key ID text, not
                ' from the ID itself. The digits must be produced exactly this way, or every pair
                ' comparison below fails.
                CheckMachineID = Math.Abs(GetCRCValue(UKIDStr))
                UKIDStr = CStr(CheckMachineID)
                ITempNumT = 0
                Do While Len(UKIDStr) <> 0
                    If Len(UKIDStr) = 1 Then
                        TempNumT = CInt(UKIDStr)
                        UKIDStr = ""
                    Else
                        TempNumT = CInt(VB.Right(UKIDStr, 2))
                        UKIDStr = VB.Left(UKIDStr, Len(UKIDStr) - 2)
                    End If
                    ITempNumT = ITempNumT + 1
                    If ITempNumT <= 6 Then
                        tempLoc = 3 'Set the file pointer to the Data memory
                        ' The check is positional: pair n of the CRC digits must equal byte 3+n-1
                        ' of the main memory. For a CheckMachineID of 1234567 the pairs taken from
                        ' the right are 67, 45, 23 and then 1, so bytes 3 to 6 must hold 67, 45,
                        ' 23 and 1. Pairs past the sixth are split off but never compared.
                        HaspFile.FilePos = (tempLoc + ITempNumT - 1) * HaspFile.TypeSize(17)
                        DataObj = HaspFile.ReadByte()
                        If DataObj.Status <> 0 Then
                            If DebugTokens = True Then PrintLine(FileNum, "  Error getting byte #" & ITempNumT & " from KeyID: " & StatusCode(DataObj.Status))
                            KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                            OKToProceed = False
                        Else
                            If DebugTokens = True Then PrintLine(FileNum, "  ID Pair(" & ITempNumT & ")   = " & DataObj.Integer & ", " & TempNumT)
                            If DataObj.Integer <> TempNumT Then
                                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorKeyIDInvalid
                                OKToProceed = False
                            End If
                        End If
                    End If
                    If OKToProceed = False Then Exit Do
                Loop
            End If

            'Check against list of invalid keys
            'This logic is only for centralized check, and everything else from version 505
            If OKToProceed = True And CheckType = 0 Then
                Select Case FeatureNum

                    Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow, renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury, renveviaHASPProdNumEnum.renveviaHASPProdNumTitan
                        CheckForInvalidKey(Obj, UKID, FileNum, OKToProceed)

                    Case renveviaHASPProdNumEnum.renveviaHASPProdNumEUS, renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc, renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer, renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin
                        'Hopefully these will never appear on the list. No supplemental checks possible.
                        CheckForInvalidKey(Obj, UKID, FileNum, OKToProceed)

                End Select
                If OKToProceed = False Then
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorKeyWiped
                End If

            End If

            xmlDoc = Nothing
            If DebugTokens = True Then PrintLine(FileNum, "  OKToProceed  = " & OKToProceed)
        End If

        'Checks to make sure this is for the current release of the software
        If OKToProceed = True Then
            If DebugTokens = True Then PrintLine(FileNum, "  Getting version information.")
            HaspFile = Obj.GetFile(65520)

            ' Is it logged in?
            If HaspFile.IsLoggedIn = False Then
                If DebugTokens = True Then PrintLine(FileNum, "  Failed to get HaspFile object main memory.")
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                OKToProceed = False
            End If
        End If

        ' The file size is queried once more after Delay(5) before the read counts as failed.
        If OKToProceed = True Then
            DataObj = HaspFile.FileSize()  'FileSize property is a function
            If DataObj.Status <> 0 Then
                If DebugTokens = True Then PrintLine(FileNum, "  Failed to determine file size the first time.")
                DataObj = Nothing
                Delay(5)
                DataObj = HaspFile.FileSize()  'FileSize property is a function
                If DataObj.Status <> 0 Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Failed to determine file size.")
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    OKToProceed = False
                End If
            End If
        End If

        'Reset the file pointer to the current application's version location
        'Then read in the version number
        If OKToProceed = True Then
            tempLoc = GetMemoryOffsetFromApp(FeatureNum)
            If DebugTokens = True Then PrintLine(FileNum, "  Key ML       = " & tempLoc & ", " & VB.Hex(tempLoc) & "h")
            ' A feature without a memory block (offset 0) cannot be checked and fails as a reading
            ' error.
            If tempLoc = 0 Then
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                OKToProceed = False
            End If
        End If

        If OKToProceed = True Then
            'Pull the product number and version number from the memory
            Select Case FeatureNum
                ' Tornevia data always uses product number "10" and version 1.0, independent of the
                ' running application.
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    TempAppVer = "10"
                    AppVerVal = 1.0
                Case Else
                    TempAppVer = Format(GetAppNumber(), "00")
                    AppVerVal = GetAppVersion()
            End Select
            ' TempAppVer becomes the two-digit product number followed by the three version
            ' characters read from the key. With product number 12 and key bytes "020" it reads
            ' "12020".
            For I = 1 To 3
                HaspFile.FilePos = (tempLoc + I - 1) * HaspFile.TypeSize(17)
                DataObj = HaspFile.ReadByte()
                If DataObj.Status <> 0 Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Error getting byte #" & I & " from version: " & StatusCode(DataObj.Status))
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    OKToProceed = False
                    Exit For
                Else
                    If DebugTokens = True Then PrintLine(FileNum, "  Ver byte #" & I & "  = " & Chr(DataObj.Long) & ", " & DataObj.Long)
                    TempAppVer = TempAppVer & Chr(DataObj.Long)
                End If
            Next I
        End If
        'Correct for SA10 to SA20 upgrade 08/09/05
        If OKToProceed = True And TempAppVer = "0107," Then
            ' The key's three version characters "07," are rewritten so the third byte becomes
            ' ASCII "0" (48). The in-memory string gets the same change, so this run and every
            ' later read see the corrected version.
            HaspFile.FilePos = (tempLoc + 2) * HaspFile.TypeSize(17)
            Dim bytCorrector As Byte = 48 'This should be 0 for now
            Status = HaspFile.WriteByte(bytCorrector)
            TempAppVer = VB.Left(TempAppVer, Len(TempAppVer) - 1) & "0"

        End If
        'Check for version control
        If OKToProceed = True Then
            'Pull the current program version for whether this is an upgrade
            'Because of changes in how the minor version is listed, rounding may occur, depending on the "level",
            'i.e. "10" may be read as "9.99" and "20" may be read as "19.99"
            'To avoid problems with equality, all following testing must
            'consider a possible small difference, say 0.001
            lastVer = GetAppVersion(TempAppVer) + 0.001
            If lastVer < AppVerVal Then
                If DebugTokens = True Then
                    PrintLine(FileNum, "  *** Version Error ***")
                    PrintLine(FileNum, "  AppVerVal    = " & lastVer)
                    PrintLine(FileNum, "  AppVerStr    = " & TempAppVer)
                    PrintLine(FileNum, "  AppVerRun    = " & AppVerVal)
                End If
                'Attempt to upgrade
                ' SA10 is programmed as SA10 but later versions comes in as 9.99 then the 0.1 in the main key shows up as 0.09

                LastUpgradeVersion = lastVer

                ' lastVer is passed ByRef, so the test that follows sees any value the upgrade
                ' raised it to. Only a value still below the running version gives WrongVersion.
                AutoUpgradeKey(HaspFile, FeatureNum, lastVer, UKID, FileNum)  'Make sure it upgrades the main app
                ' Now upgrade modules if FATHOM
                If lastVer < AppVerVal Then
                    ' Compared again after the upgrade attempt. A key that is still too old fails
                    ' with WrongVersion, and the modules are tried only when the main product
                    ' passed.
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorWrongVersion
                    OKToProceed = False
                ElseIf FeatureNum = renveviaHASPProdNumEnum.renveviaHASPProdNumFathom Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Trying to Upgrade Modules")
                    ' ModuleVer is reset before each call because AutoUpgradeKey takes the version
                    ' ByRef. Without the reset, each module would start from whatever the previous
                    ' call left behind instead of the version read from the key.
                    ModuleVer = LastUpgradeVersion
                    AutoUpgradeKey(HaspFile, renveviaHASPProdNumEnum.renveviaHASPProdNumFthCST, ModuleVer, UKID, FileNum)
                    ModuleVer = LastUpgradeVersion
                    AutoUpgradeKey(HaspFile, renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC, ModuleVer, UKID, FileNum)
                    ModuleVer = LastUpgradeVersion
                    AutoUpgradeKey(HaspFile, renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS, ModuleVer, UKID, FileNum)
                    ModuleVer = LastUpgradeVersion
                    AutoUpgradeKey(HaspFile, renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL, ModuleVer, UKID, FileNum)
                    ModuleVer = LastUpgradeVersion
                    AutoUpgradeKey(HaspFile, renveviaHASPProdNumEnum.renveviaHASPProdNumFthNSL, ModuleVer, UKID, FileNum)
                    ' Now upgrade modules if ARROW
                ElseIf FeatureNum = renveviaHASPProdNumEnum.renveviaHASPProdNumArrow Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Trying to Upgrade Modules")
                    ModuleVer = LastUpgradeVersion
                    AutoUpgradeKey(HaspFile, renveviaHASPProdNumEnum.renveviaHASPProdNumAroCST, ModuleVer, UKID, FileNum)
                    ModuleVer = LastUpgradeVersion
                    AutoUpgradeKey(HaspFile, renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC, ModuleVer, UKID, FileNum)
                End If
            End If
        End If

        'Checks to make sure this is for the current release of the software
        '  Get the main Fathom file object 
        If OKToProceed = True Then
            If DebugTokens = True Then PrintLine(FileNum, "  Getting encrypted information.")

            tempLoc = tempLoc + 10 '10 is the constant for where all the program numbers are located. Includes program id and version, which are 7 characters.
            EncrString = GetAppEncryptString(FeatureNum)  'Gets a concatenated string of 3 characters unique to the application combined with the minor version #
            DecryptUSBKeyMemory(tempLoc, EncrString, Obj, HaspFile, ReturnString:=ReturnString, ReturnError:=ReturnError)

            'This part is a little involved.
            'The EncrString begins with a 3 character tag, such as "FCS", unique to that application
            'and then the minor version # (010, 020, etc.) The assumption is that the minor versions have a guaranteed encryption profile unique to that application

            'lastVer is the version read from the key and AppVerVal is the version of the running application.
            'If the encryption profile is wrong and the key holds a higher version than the running one,
            'the profile is redone with the version read from the key.

            If Len(ReturnError) > 0 Then
                ' lastVer includes the +0.001 margin, so this retry also runs when the key and the
                ' running version are equal. It always runs when the key holds a newer version.
                If lastVer > AppVerVal Then 'See comments above - for a new encryption profile between versions
                    ' The last three characters of TempAppVer are the three version bytes read
                    ' from the key. "Fth020" with key bytes "030" becomes "Fth030", so the profile
                    ' is redone for the version the key was programmed with.
                    EncrString = VB.Left(EncrString, 3) & VB.Right(TempAppVer, 3)

                    DecryptUSBKeyMemory(tempLoc, EncrString, Obj, HaspFile, ReturnString:=ReturnString, ReturnError:=ReturnError)

                    If DebugTokens And Len(ReturnError) = 0 Then
                        PrintLine(FileNum, "  Profile for higher version.")
                    End If
                End If
            End If

            If Len(ReturnError) > 0 Then  'This would break backward compatability on Fathom 50, but not one else
                If DebugTokens = True Then
                    PrintLine(FileNum, "  Error - Encryption profile invalid.")
                    PrintLine(FileNum, "  ReturnError = " & ReturnError)
                End If
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorInvalidEncrypt
                OKToProceed = False
            Else
                If DebugTokens = True Then PrintLine(FileNum, "  Encryption profile matches.")
            End If
        End If

        If OKToProceed = True And CheckType = 0 And GetKeyInfo Then

            ' Stand-alone and time-limited keys always count as one user, without asking the key.
            If KeyType = renveviaHASPKeyType.renveviaHASPKeyTypeMax Or KeyType = renveviaHASPKeyType.renveviaHASPKeyTypeTime Then
                NumUsers = 1
                If DebugTokens = True Then PrintLine(FileNum, "  Max Users    = " & NumUsers & "  (stand-alone)")

            Else

                'Get the number of Network Users.
                DataObj = Obj.GetSessionInfo(Obj.SessionInfo)

                ' -1 marks a failed session query, so it can be told apart from the 1 used when
                ' the maxlogins node is missing.
                If DataObj.Status <> 0 Or DataObj Is Nothing Then
                    NumUsers = -1
                    If DebugTokens = True Then PrintLine(FileNum, "  Error getting Max Users")
                Else
                    'Get the number of users from the xml nodes
                    xmlDoc = New System.Xml.XmlDocument
                    xmlString = DataObj.String
                    xmlDoc.LoadXml(xmlString)

                    xmlNodes = xmlDoc.SelectNodes("hasp_info/feature/maxlogins")
                    If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                        NumUsers = 1
                        If DebugTokens = True Then PrintLine(FileNum, "  Max Users    = " & NumUsers & "  (error)")
                    Else
                        NumUsers = CInt(xmlNodes.Item(0).InnerText)
                        If DebugTokens = True Then PrintLine(FileNum, "  Max Users    = " & NumUsers & "  (network)")
                    End If
                    'Set Network idle timeout
                    If Obj.HasLegacy = True Then
                        ' The idle timeout can only be set through the legacy interface. Keys
                        ' without one keep their default, and the check still passes.
                        KeyObj = Obj.GetLegacy
                        If KeyObj Is Nothing Then
                            If DebugTokens = True Then PrintLine(FileNum, "  Legacy Obj   = Failed")
                        ElseIf KeyObj.IsLoggedIn = False Then
                            If DebugTokens = True Then PrintLine(FileNum, "  Legacy Obj   = Not Logged in")
                        Else
                            'Taking these lines out stopped Tornevia from reading the USB Key after the FA_INFO form had been closed.
                            Status = KeyObj.SetIdleTime(CShort(USBNetworkIdleTimeMin))
                            If Status <> 0 Then
                                If DebugTokens = True Then
                                    PrintLine(FileNum, "  Legacy Obj   = OK")
                                    PrintLine(FileNum, "  Idletime Set = Failed")
                                End If
                            Else
                                If DebugTokens = True Then
                                    PrintLine(FileNum, "  Legacy Obj   = OK")
                                    PrintLine(FileNum, "  Idletime Set = " & USBNetworkIdleTimeMin)
                                End If
                            End If
                        End If
                    Else
                        If DebugTokens = True Then PrintLine(FileNum, "  Legacy Obj   = False")
                    End If
                End If
            End If

        End If

        If OKToProceed = True And GetKeyInfo = True Then
            If KeyType = renveviaHASPKeyType.renveviaHASPKeyTypeMax And CheckType = 0 And KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNone Then
                Select Case FeatureNum
                    ' A second copy on a single-user key sets AlreadyRunning, so CheckStatus
                    ' becomes cccheckNoToken.
                    Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury, renveviaHASPProdNumEnum.renveviaHASPProdNumTitan, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow  'This check only applies to single-user applications that should not be run on more than one computer.
                        If IsPrevAppRunning() = True Then
                            MsgBox("Another instance of " & RENVEVIAAppName & " is running. Only one can be run with an USB key.", MsgBoxStyle.Exclamation, RENVEVIAAppName)
                            KeyError = renveviaHASPErrorEnum.renveviaHASPErrorAlreadyRunning
                        End If
                End Select
            End If

            If KeyType <> renveviaHASPKeyType.renveviaHASPKeyTypeMax And KeyType <> renveviaHASPKeyType.renveviaHASPKeyTypeTime And (CheckType = 0 Or CheckType = 2) And KeyError = renveviaHASPErrorEnum.renveviaHASPErrorFeatureNotAvailable Then

                'Check to see if the key is in use
                If DebugTokens = True Then PrintLine(FileNum, "  Checkin In Use Status")
                CheckForKeyInUse(FeatureNum, TempAppVer, UsersInPlace, NumberUsers, ProdError)

                If ProdError = 0 Then
                    'Check flag variable
                    If CInteger(NumberUsers) = 0 Then
                        If DebugTokens = True Then PrintLine(FileNum, "  No users found on the key")
                    ElseIf CInteger(NumberUsers) = 255 Then
                        If DebugTokens = True Then PrintLine(FileNum, "  No license found on the key")
                    Else
                        Dim UsersVersion As Single = CSingle(CDecimalRead(TempAppVer))
                        If FeatureNum = renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData Then
                            If UsersVersion >= 1 Then KeyError = renveviaHASPErrorEnum.renveviaHASPErrorInUse
                        Else
                            If UsersVersion >= GetAppVersion() - 0.001 Then KeyError = renveviaHASPErrorEnum.renveviaHASPErrorInUse
                        End If
                        If DebugTokens = True Then
                            PrintLine(FileNum, "  Num Users    = " & NumberUsers)
                            PrintLine(FileNum, "  Ver String   = " & TempAppVer)
                            PrintLine(FileNum, "  Ver Value    = " & UsersVersion)
                            PrintLine(FileNum, "  FeatureError = " & KeyError)
                        End If
                    End If
                Else
                    If DebugTokens = True Then PrintLine(FileNum, "  In Use Error = " & ProdError)
                End If
            End If
        ElseIf (OKToProceed = False And KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNone) Then
            ' Gives a generic reading error when a step stopped the check without naming a
            ' specific error, so the caller never sees None together with a failure.
            KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
        End If

        'Store the key object that has been established
        If KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNone And CheckType = 0 Then
            ' Only a fully successful full check keeps the logged-in object. Periodic checks and
            ' LogOutFromUSBKey depend on it staying logged in until then.
            Select Case FeatureNum  'Store HaspKey for the Product Key or the module
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    haspKeyTorneviaData = Obj
                Case Else
                    haspKeyProduct = Obj
            End Select
        ElseIf CheckType = 2 Then
            ' The existence check (CheckType 2) always logs out again, whatever the result, so it
            ' never holds a network licence.
            Status = Obj.Logout
            If DebugTokens = True Then
                If Status = 0 Then  'Need to log out if the key is not installed
                    PrintLine(FileNum, "Logout of feature OK")
                Else
                    PrintLine(FileNum, "Logout of feature ERROR = " & Status)
                End If
            End If

        ElseIf CheckType = 0 Then   'Need to log out if the key is not installed
            ' A failed full check logs out so it does not keep a licence seat. Periodic checks
            ' leave the stored session alone.
            Status = Obj.Logout
        End If

        'Return the overall status and any other information
        If KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNone Then
            ' Every error other than WrongVersion, KeyIDMismatch and InUse is reported as
            ' cccheckNoToken. The exact cause is only available through USBKeyErrorCode.
            CheckStatus = CopyControl.cccheckEnum.cccheckTokenFound
        ElseIf KeyError = renveviaHASPErrorEnum.renveviaHASPErrorWrongVersion Then
            CheckStatus = CopyControl.cccheckEnum.cccheckWrongVersion
        ElseIf KeyError = renveviaHASPErrorEnum.renveviaHASPErrorKeyIDMismatch Then
            CheckStatus = CopyControl.cccheckEnum.cccheckUSBKeyChanged
        ElseIf KeyError = renveviaHASPErrorEnum.renveviaHASPErrorInUse Then 'Catch InUse (no users on error)
            CheckStatus = CopyControl.cccheckEnum.cccheckExceededUsers
            ReturnMessage = "A USB key could be found but all licenses may be in use. Please try again later."
        Else
            CheckStatus = CopyControl.cccheckEnum.cccheckNoToken
        End If
        USBKeyErrorCode = KeyError
        If DebugTokens = True Then
            PrintLine(FileNum, "  OKToProceed  = " & OKToProceed)
            PrintLine(FileNum, "  FeatureError = " & KeyError)
            PrintLine(FileNum, "  Returning CheckStatus = " & CheckStatus)

            'Close the debug file.
            FileClose(FileNum)
        End If

        If LogUsersToFile = True And CheckType = 0 And CheckStatus = CopyControl.cccheckEnum.cccheckTokenFound Then
            ' The user count and serial number are written only when user logging is on and a full
            ' check succeeded. Otherwise the caller's values are left unchanged.
            NumNetUsers = NumUsers
            ProdSerialNum = UKID
        End If

        Obj = Nothing : Obj = Nothing : HaspFile = Nothing
        DataObj = Nothing : xmlDoc = Nothing : haspApp = Nothing

    End Sub
    ''' <summary>
    ''' Logs in to the base feature 0 and reads the version characters and user digits from the
    ''' product block, then the user count from file 65522. ErrFlag records the failing step: 1
    ''' login, 2 main memory, 3 file size, 4 version bytes, 5 user memory, 6 user byte.
    ''' </summary>
    Private Sub CheckForKeyInUse(ByVal FeatureNum As renveviaHASPProdNumEnum, ByRef AppVersionString As String, ByVal AppFeatureString As String, ByVal AppNumUsersString As String, ByVal ErrFlag As Integer)

        Dim Obj As AKSHASP.Hasp, HaspFile As AKSHASP.HaspFile
        Dim Status As Long, OffSet As Long
        Dim LastC As String, I As Integer, NumUsers As Integer
        Dim DataObj As AKSHASP.HaspData
        Dim Feature As AKSHASP.HaspFeature

        ErrFlag = 0 : AppVersionString = ""

        ' Logs in through the base feature 0, so user counts can be read even when the requested
        ' feature cannot be logged in.
        Feature = haspApp.FromProgNumFeature(0)  'Base Feature
        Feature.SetOptions(8192, 0)
        Obj = haspApp.Hasp(Feature)

        Status = Obj.Login(vendorCode) 'This logs in using our Vendor Code

        If Status <> 0 Then ErrFlag = 1 : GoTo LastLine

        'Checks to make sure this is for the current release of the software
        '  Get the main Fathom file object 
        HaspFile = Obj.GetFile(65520)

        ' Is it logged in?
        If HaspFile.IsLoggedIn = False Then ErrFlag = 2 : GoTo LastLine

        'Get the version number
        DataObj = HaspFile.FileSize()  'FileSize property is a function
        If DataObj.Status <> 0 Then ErrFlag = 3 : GoTo LastLine

        OffSet = GetMemoryOffsetFromApp(FeatureNum)
        AppVersionString = "" : LastC = ""

        'Begin Get App tempAppStr
        For I = 1 To 5
            HaspFile.FilePos = (OffSet + I - 1) * HaspFile.TypeSize(17)
            DataObj = HaspFile.ReadByte()
            If DataObj.Status <> 0 Then ErrFlag = 4 : GoTo LastLine
            ' Builds a dotted version from the three characters. A leading "0" is dropped, a dot
            ' goes after the second character, and a zero third byte empties the result. Bytes
            ' "020" give "2.0" and "100" give "10.0".
            If I <= 3 Then
                LastC = LastC & VB.Chr(DataObj.Long)
                If Not (I = 1 And DataObj.Integer = 48) Then
                    AppVersionString = AppVersionString & VB.Chr(DataObj.Long)
                End If
                If I = 2 Then AppVersionString = AppVersionString & "."
                If I = 3 And DataObj.Long = 0 Then AppVersionString = ""
            ElseIf I = 4 Or I = 5 Then
                ' Bytes 4 and 5 are ASCII digits for the tens and units. "1" and "5" give 15, and
                ' a zero byte gives 0.
                If I = 4 Then
                    If DataObj.Long = 0 Then
                        NumUsers = 0
                    Else
                        NumUsers = Int(VB.Chr(DataObj.Long)) * 10
                    End If
                Else
                    If DataObj.Long = 0 Then
                        NumUsers = 0
                    Else
                        NumUsers = NumUsers + Int(VB.Chr(DataObj.Long))
                    End If
                End If
            End If
        Next I

        AppNumUsersString = "unknown"

        ' User counts are kept four bytes per feature number in file 65522. Tornevia data (10)
        ' reads at (10-1)*4 = 36 and the viewer (12) at 44. Renumbering renveviaHASPProdNumEnum
        ' moves these slots.
        OffSet = (FeatureNum - 1) * 4

        HaspFile = Obj.GetFile(65522)

        ' Is it logged in?
        If HaspFile.IsLoggedIn = False Then ErrFlag = 5 : GoTo LastLine

        HaspFile.FilePos = OffSet * HaspFile.TypeSize(17)
        DataObj = HaspFile.ReadByte()
        If DataObj.Status <> 0 Then ErrFlag = 6 : GoTo LastLine
        ' Only 1 to 254 count as a user number. Any other byte, including the 255 fill, is
        ' reported as 0.
        If DataObj.Long > 254 Or DataObj.Long < 1 Then
            AppNumUsersString = 0
        Else
            AppNumUsersString = DataObj.Long
        End If

LastLine:

        Obj = Nothing : HaspFile = Nothing : DataObj = Nothing : Feature = Nothing

    End Sub


    Private Sub AutoUpgradeKey(ByVal file As AKSHASP.HaspFile _
                               , ByVal FeatureNum As renveviaHASPProdNumEnum _
                               , ByRef AppVerValue As Single _
                               , ByVal LocalKeyID As Long _
                               , ByVal FileNum As Integer)

        Dim bytInput(0 To 5) As Byte

    End Sub


    ''' <summary>
    ''' Blocks a key whose ID is on the invalid list. It marks the key inactive, clears all product
    ''' data and removes every user licence, and it always returns OKToProceed = False for a listed
    ''' ID.
    ''' </summary>
    Private Sub CheckForInvalidKey(ByVal LocalKey As AKSHASP.Hasp, ByVal CheckID As Long _
                                   , ByVal FileNum As Integer, ByRef OKToProceed As Boolean)
        Dim file As AKSHASP.HaspFile
        Dim offSet As Long
        Dim bytInput As Byte
        Dim I As Long

        If InvalidKeyList(CheckID) = True Then
            OKToProceed = False

            If DebugTokens = True Then PrintLine(FileNum, "  KeyID On List= " & CheckID)

            'Wipe out the key data
            file = LocalKey.GetFile(65520)
            offSet = 2 'Set the file pointer to the Status location
            file.FilePos = (offSet) * file.TypeSize(17)

            'Return if the data is not initialized
            If file.IsLoggedIn = False Then If DebugTokens = True Then PrintLine(FileNum, "  Is Logged In = False") : Exit Sub

            Dim StartPos As Long
            Dim EndPos As Long

            'Overwrite the Status byte
            bytInput = 2
            ' The status byte is written as 2. Both LogIntoUSBKey and the diagnostic accept only
            ' 1, so every later check reports the key as inactive.
            If file.WriteByte(bytInput) <> 0 Then
                If DebugTokens = True Then PrintLine(FileNum, "  Error writing status.")
            End If


            'Overwrite the maindata, but start at key ID
            StartPos = 16
            ' EndPos = 1279 - 16 = 1263, so 1248 bytes from offset 16 upward are zeroed. Offset 16
            ' is the lowest product block (Fathom), so every product's version, user digits and
            ' encrypted profile are cleared. The data version and ID pair bytes below 16 are left
            ' as they are.
            EndPos = 1279 - StartPos
            For I = StartPos To EndPos
                file.FilePos = (I) * file.TypeSize(17)
                bytInput = 0
                If file.WriteByte(bytInput) <> 0 Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Error main at byte #" & I)
                End If
            Next I

            'Overwrite all users starting at the UserList
            file = Nothing
            file = LocalKey.GetFile(65522)
            StartPos = 0
            EndPos = 447
            'Return if the data is not initialized
            If file.IsLoggedIn = False Then If DebugTokens = True Then PrintLine(FileNum, "  License Is Logged In = False") : Exit Sub
            ' 448 bytes of the user-count memory are set to 255. CheckForKeyInUse and the
            ' diagnostic both read 255 in a feature's slot as "no licence", so after this no
            ' feature on the key shows any users.
            For I = StartPos To EndPos
                file.FilePos = (I) * file.TypeSize(17)
                bytInput = 255
                If file.WriteByte(bytInput) <> 0 Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Error main at byte #" & I)
                End If
            Next I
            file = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Holds encrypted pairs of a key ID and the CRC of that ID. An entry only counts when its CRC
    ''' matches, so a damaged entry never blocks a key.
    ''' </summary>
    Private Function InvalidKeyList(ByVal CheckKeyID As Long) As Boolean

        Dim CheckMirrorID As Long
        Dim bolOnList As Boolean
        Dim NumKeys As Long = 10
        Dim KeyID() As String
        Dim KeyMirror() As String
        Dim tempKID As Long
        Dim tempKIDMirror As Long
        Dim tmpKeyIDKey As String
        Dim I As Long

        ' Index 0 is never used. NumKeys must be raised with each new entry, or entries past it
        ' are ignored.
        ReDim KeyID(0 To NumKeys)
        ReDim KeyMirror(0 To NumKeys)

        bolOnList = False

        'This is the follow key list
        KeyID(1) = "A29D9787F965C2B7ADB3"
        KeyMirror(1) = "E75EE671C292A9B0A3B584DA"

        KeyID(2) = "B8BFAAB5A186E555C2A3"
        KeyMirror(2) = "3E2038 75DF5401F1D3D1C37"

        KeyID(3) = "ED69D847C755D744303F"
        KeyMirror(3) = "18 E2931 45EFC5CC49E"

        KeyID(4) = "282F20 67DE04ACF4421"
        KeyMirror(4) = "61D964F54A1B203A3A 559"

        KeyID(5) = "4E3121 E79FA69D3482A19"
        KeyMirror(5) = "FB62FE41112D A2C2936 7"

        KeyID(6) = "4B3223 C 262C1B8ABB7A9"
        KeyMirror(6) = "67DF7FD86BFA4215 252"

        KeyID(7) = "CBB2AC88FE62CB4EC757CB"
        KeyMirror(7) = "5EDB64F64EE677C3BE87D0"

        KeyID(8) = "8AF56ACC472B 670E7483E"
        KeyMirror(8) = "5ACC94A6BB8BADB0ABB58BD8"

        KeyID(9) = "63DB482D26 26BEC65CEB9"
        KeyMirror(9) = "40263E1B33 158E553EC73C3"

        KeyID(10) = "142E2A2A39D14EE9"
        KeyMirror(10) = "302F36 450E274CA49"

        For I = 1 To NumKeys
            tmpKeyIDKey = Crypt("D", Encryp.GetKey(1), KeyID(I))
            ' "LASTKEY" ends the list early, so an entry that decrypts to it stops the loop before
            ' the remaining indexes.
            If tmpKeyIDKey = "LASTKEY" Then Exit For
            tempKID = CLong(tmpKeyIDKey)
            CheckMirrorID = GetCRCValue(tmpKeyIDKey)

            tmpKeyIDKey = Crypt("D", Encryp.GetKey(2), KeyMirror(I))
            tempKIDMirror = CLong(tmpKeyIDKey)
            ' The ID is compared only after its mirror CRC matches, so a garbled ID can never
            ' match a real key by chance.
            If CheckMirrorID = tempKIDMirror Then
                If tempKID = CheckKeyID Then
                    bolOnList = True
                    Exit For
                End If
            End If

        Next I

        InvalidKeyList = bolOnList

    End Function

    ''' <summary>
    ''' Logs in through the default feature rather than FeatureNum. FeatureNum is used only for the
    ''' in-use and version step, so this report can show a working key even when the feature check
    ''' failed.
    ''' </summary>
    Friend Sub ShowUSBKeyDiag(FeatureNum As renveviaHASPProdNumEnum, USBKeyType As renveviaHASPKeyType)
        'Attempts to log into the USB Key and run diagnostics.

        Dim FileNum As Integer, errMessage As String, Status As Long, KeyError As renveviaHASPErrorEnum
        Dim Obj As AKSHASP.Hasp = Nothing, DataObj As AKSHASP.HaspData = Nothing
        Dim HaspFile As AKSHASP.HaspFile = Nothing
        Dim xmlDoc As System.Xml.XmlDocument = Nothing
        Dim xmlNodes As System.Xml.XmlNodeList = Nothing
        Dim tempLoc As Long, DataVersion As Integer
        Dim TempAppString As String = ""
        Dim TempAppUsers As String = ""
        Dim TempAppID As String = ""
        Dim ErrFlag As Integer
        Dim TempAppVer As Single, AppVerVal As Single
        Dim PrivateProfile As New System.Text.StringBuilder(128)
        On Error Resume Next
        Dim OkToProceed As Boolean, NoteString As String = ""


        ErrFlag = 0

        'Open and print to the debug file
        OkToProceed = True : ErrFlag = 0 : FileNum = 0 : KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNone : System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If DebugTokens = True Then
            FileNum = FreeFile()
            FileOpen(FileNum, Common.BuildFilePath("Token.dbg", Common.FileType.Log), OpenMode.Append)
            PrintLine(FileNum, "===== USB Key Diagnostic Checks =====")
        End If

        haspApp = New AKSHASP.HaspApplication   'Initialize the AKS Objects
        NoteString = GetAppVersionString(0) 'Set the notestring to include the version number of the application

        'First make sure the Interop.AKSHASP.dll file is in the root directory, and give user an error message if not there
        If OkToProceed = True Then
            ' A missing interop assembly is reported as its own error and stops every later key
            ' step.
            If Not FileExists(BuildFilePath("Interop.AKSHASP.dll")) Then
                NoteString = NoteString + vbCrLf & "Could not find the file: Interop.AKSHASP.dll"
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNoInteropDLL
                OkToProceed = False
            End If
        End If

        ' Get the main protection object by its Feature Number 
        If OkToProceed = True Then

            Obj = haspApp.Hasp(haspApp.ProgNumDefaultFeature)
            If Obj Is Nothing Then
                NoteString = NoteString & "There was an error setting the key object."
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorCannotFindKey
                OkToProceed = False
            Else
                NoteString = NoteString & "Successfully set the key object."
            End If
        End If

        'Login to the key. This will check that the HASP Driver is installed and this specific Feature is on the key
        If OkToProceed = True Then
            Status = Obj.Login(vendorCode) 'This logs in using our Vendor Code
            If Status <> 0 Then
                NoteString = NoteString & vbCrLf & "There was an error logging into the key: " & StatusCode(Status)
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorLoginFailed
                OkToProceed = False
            Else
                NoteString = NoteString & vbCrLf & "Successfully logged into the key."
            End If
        End If

        'Get the Key information.
        If OkToProceed = True Then
            DataObj = Obj.GetSessionInfo(Obj.KeyInfo)
            If DataObj.Status <> 0 Or DataObj Is Nothing Then
                NoteString = NoteString & vbCrLf & "Error getting the key information: " & StatusCode(DataObj.Status)
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorCannotGetKeyInfo
                OkToProceed = False
            Else
                NoteString = NoteString & vbCrLf & "Successfully obtained key information."
            End If
        End If

        'Set key ID Number from the Key Information 
        If OkToProceed = True Then
            NoteString = NoteString & vbCrLf & "Parsing the key information."
            Dim xmlString = DataObj.String
            xmlDoc = New System.Xml.XmlDocument
            xmlDoc.LoadXml(xmlString)
            If xmlDoc Is Nothing Then
                NoteString = NoteString & vbCrLf & "XML document is empty."
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorCannotParseXMLData
                OkToProceed = False
            End If
        End If

        'Get the main key ID.
        If OkToProceed = True Then

            NoteString = NoteString & vbCrLf & "Getting the key ID."

            'Set key ID Number from the Key Information 
            xmlNodes = xmlDoc.SelectNodes("hasp_info/keyspec/hasp/haspid")
            If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                NoteString = NoteString & vbCrLf & "Retry getting the key ID."
                OkToProceed = False
            Else
                NoteString = NoteString & vbCrLf & "Key ID = " & xmlNodes.Item(0).InnerText
            End If

        End If

        If OkToProceed = True Then
            ' Get the main file object 
            HaspFile = Obj.GetFile(65520)
            ' Is it logged in?
            If HaspFile.IsLoggedIn = False Then
                NoteString = NoteString & vbCrLf & "There was an error finding the main memory."
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                OkToProceed = False
            End If
        End If

        If OkToProceed = True Then
            tempLoc = 0
            HaspFile.FilePos = tempLoc * HaspFile.TypeSize(17)
            DataObj = HaspFile.ReadByte()

            If DataObj.Status <> 0 Then
                NoteString = NoteString & vbCrLf & "There was an error getting the data version on the key."
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                OkToProceed = False
            Else
                DataVersion = DataObj.Integer
                NoteString = NoteString & vbCrLf & "The data version on the key is " & DataVersion & "."
            End If
        End If

        If OkToProceed = True Then
            'Checks to make sure this is for the current release of the software
            tempLoc = 2
            HaspFile.FilePos = tempLoc * HaspFile.TypeSize(17)
            DataObj = HaspFile.ReadByte()

            If DataObj.Status <> 0 Then
                NoteString = NoteString & vbCrLf & "There was an error getting the status flag."
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                OkToProceed = False
            Else
                If DataObj.Integer <> 1 Then
                    NoteString = NoteString & vbCrLf & "The key status is INACTIVE (" & DataObj.Integer & ")."
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorInactiveKey
                    OkToProceed = False
                Else
                    NoteString = NoteString & vbCrLf & "The key status is ACTIVE."
                End If
            End If
        End If

        'Next, obj is no longer needed.
        Obj.Logout()
        ' Logs out before the in-use check, which logs in separately through the base feature. The
        ' diagnostic holds no licence at this point.
        Obj = Nothing

        'Check to see if key in use
        If OkToProceed = True Then
            NoteString = NoteString & vbCrLf & "Checking if the key is being used."

            CheckForKeyInUse(FeatureNum, TempAppString, TempAppUsers, TempAppID, ErrFlag)
            If ErrFlag <> 0 Then
                NoteString = NoteString & vbCrLf & "Returned error = " & ErrFlag
            Else
                'Process the number of users
                NoteString = NoteString & vbCrLf & "Found version number " + TempAppString
                TempAppVer = CSingle(CDecimalRead(TempAppString))
                AppVerVal = GetAppVersion() 'Get the current readable version of the program.
                'The number retrieved is only coming back to the first significant digit, so convert to a single.
                'This is a re-calculation of GetAppVersion for the single digit minor version.
                NoteString = NoteString & vbCrLf & "Converted version number " + CStr(TempAppVer)
                NoteString = NoteString & vbCrLf & "Running version number " + CStr(AppVerVal)
                ' The 0.001 margin absorbs rounding in the version read back, so a key read as
                ' 1.999 still counts as version 2.0.
                If TempAppVer < AppVerVal - 0.001 Then
                    NoteString = NoteString & vbCrLf & "The key is for a previous version of the application."
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorWrongVersion
                ElseIf CInt(TempAppID) = 0 And USBKeyType = renveviaHASPKeyType.renveviaHASPKeyTypeMax Then
                    NoteString = NoteString & vbCrLf & "This is a stand-alone key with one user."
                ElseIf CInt(TempAppID) = 0 Or CInt(TempAppID) = 255 Then
                    ' 0 and 255 in the user slot both mean no licence, matching the 255 fill from
                    ' CheckForInvalidKey.
                    NoteString = NoteString & vbCrLf & "The key does not have any users licensed."
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNoUsers
                Else
                    If TempAppVer >= AppVerVal - 0.001 Then
                        NoteString = NoteString & vbCrLf & "There are " & CInt(TempAppID) & " users licensed."
                        ' A key licensed for the current version with no earlier error is reported
                        ' as fully in use. This report is shown only after a failed check, so a
                        ' free licence would have let that check pass.
                        If KeyError = 0 Then
                            NoteString = NoteString & vbCrLf & "It appears that all licenses are being used."
                            KeyError = renveviaHASPErrorEnum.renveviaHASPErrorInUse
                        End If
                    Else
                        NoteString = NoteString & vbCrLf & "The key is for a previous version of the application."
                        KeyError = renveviaHASPErrorEnum.renveviaHASPErrorWrongVersion
                    End If
                End If
            End If
        End If

        'Setup the flags
        Dim RetFlag As Integer = 0
        Dim RetValue As String = EMPTY_VALUE
        Dim RetError1 As String = EMPTY_VALUE

        'Set the Key File path and variables
        Dim FileName As String = BuildFilePath("nethasp.ini")
        If Not FileExists(FileName) Then
            NoteString = NoteString & vbCrLf & "The NetHasp.ini file does not exist in the application folder."
            RetFlag = 1
        Else
            'Look for the network TCP/IP address listed
            NoteString = NoteString & vbCrLf & "The NetHasp.ini file was found in the application folder."

            'Get the Network Address
            GetPrivateProfileString("NH_TCPIP", "NH_SERVER_ADDR", "0.0.0.0", PrivateProfile, PrivateProfile.Capacity, FileName)
            If VB.Left(PrivateProfile.ToString, 7) = "0.0.0.0" Then
                NoteString = NoteString & vbCrLf & "Could not find the server IP address in the NetHasp.ini file."
                RetFlag = 2
            ElseIf VB.Left(PrivateProfile.ToString, 7) = "<Addr1>" Then
                NoteString = NoteString & vbCrLf & "The server IP address is not set in the NetHasp.ini file."
                RetFlag = 3
            Else
                ReadMod.GetStringData(PrivateProfile.ToString, 1, 1, RetValue, ErrFlag)
                PrivateProfile.Clear()
                PrivateProfile.Append(RetValue)
                ReadMod.GetStringData(PrivateProfile.ToString, 1, 2, RetValue, ErrFlag)
                RetValue = Trim(RetValue)
                NoteString = NoteString & vbCrLf & "The server IP address is set to " & RetValue & " in the NetHasp.ini file."
            End If

            'Get the Network Name
            GetPrivateProfileString("NH_TCPIP", "NH_SERVER_NAME", "EMPTY", PrivateProfile, PrivateProfile.Capacity, FileName)
            ' The name is read only when present and filled in. RetValue still holds the address
            ' from above, which the next test depends on.
            If VB.Left(PrivateProfile.ToString, 5) <> "EMPTY" _
                And VB.Left(PrivateProfile.ToString, 7) <> "<Addr1>" Then
                ReadMod.GetStringData(PrivateProfile.ToString, 1, 1, RetError1, ErrFlag)
                PrivateProfile.Clear()
                PrivateProfile.Append(RetError1)
                ReadMod.GetStringData(PrivateProfile.ToString, 1, 2, RetError1, ErrFlag)
                RetError1 = Trim(RetError1)
                NoteString = NoteString & vbCrLf & "The server name is set to " & RetError1 & " in the NetHasp.ini file."

                'Make sure either the network address or the network name is listed in the NetHasp.ini file.
                If Not EmptyString(RetValue) Then
                    ' Setting both an address and a name is flagged, and so is a name longer than
                    ' 7 characters. RetFlag keeps only one of these, and the later one wins.
                    NoteString = NoteString & vbCrLf & "Both the server name and IP address should NOT be set in the NetHasp.ini file."
                    NoteString = NoteString & vbCrLf & "It is recommended to only use the IP address."
                    RetFlag = 4
                ElseIf Len(RetError1) > 7 Then
                    NoteString = NoteString & vbCrLf & "The server name is more than 7 characters."
                    RetFlag = 5
                End If

            End If
        End If

        If DebugTokens = True Then PrintLine(FileNum, NoteString)

        'Setup the message
        If KeyError = renveviaHASPErrorEnum.renveviaHASPErrorInUse Then
            errMessage = "A USB key was found but it appears that all licenses are being used. Please try again later."
        ElseIf KeyError = renveviaHASPErrorEnum.renveviaHASPErrorWrongVersion Then
            errMessage = "A USB key was found but it is for a previous version."
        ElseIf KeyError = renveviaHASPErrorEnum.renveviaHASPErrorCannotFindKey Or KeyError = renveviaHASPErrorEnum.renveviaHASPErrorLoginFailed Then
            errMessage = "*** A USB key could not be found. ***"
            errMessage = errMessage & vbCrLf & "Make sure that the key is attached and the drivers have been installed."
            errMessage = errMessage & vbCrLf
            errMessage = errMessage & vbCrLf & "If you are using a network-based USB key then check that the license manager has been"
            errMessage = errMessage & vbCrLf & "installed and is running. Also, if the clients are on a different subnet than the server then"
            errMessage = errMessage & vbCrLf & "the server's IP address must be added to the NetHasp.ini file in the application folder."
            If RetFlag = 1 Then  'File not found in root directory
                errMessage = errMessage & vbCrLf & "The NetHasp.ini file was not found in the application folder."
            ElseIf RetFlag = 2 Or RetFlag = 3 Then 'IP Address not set
                errMessage = errMessage & vbCrLf & "The server's IP address was not set in the NetHasp.ini file located in the application folder."
            ElseIf RetFlag = 4 Then
                errMessage = errMessage & vbCrLf & "Both the server's IP address and name were set in the NetHasp.ini file located in the application folder."
                errMessage = errMessage & vbCrLf & "It is recommended to only use the IP address."
            ElseIf RetFlag = 5 Then
                errMessage = errMessage & vbCrLf & "The server name is more than 7 characters in the NetHasp.ini file located in the application folder."
            End If
            errMessage = errMessage & vbCrLf
            errMessage = errMessage & vbCrLf & "Drivers and the License Manager can be installed by running the CopyProtection setup"
            errMessage = errMessage & vbCrLf & "from the CD or downloaded from http://www.northwind.example/customer/download.php."
            errMessage = errMessage & vbCrLf
            errMessage = errMessage & vbCrLf & "Additional information can be found in the HASP_USB_KEY_GUIDE.pdf usually located in"
            errMessage = errMessage & vbCrLf & "the RENVEVIA Products folder or downloaded from http://www.northwind.example/usb.php."

        ElseIf KeyError = renveviaHASPErrorEnum.renveviaHASPErrorInactiveKey Then
            errMessage = "A USB key was found but it is inactive."
            errMessage = errMessage & vbCrLf & "Please contact Northwind Engineering at support@northwind.example or 555-0100."
        ElseIf KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNoUsers Then
            errMessage = "A USB key was found but there are no licenses for this application on the key."
        ElseIf KeyError = renveviaHASPErrorEnum.renveviaHASPErrorCannotParseXMLData Then
            errMessage = "A USB key was found but there was a problem getting the XML key information."
            errMessage = errMessage & vbCrLf & vbCrLf & "Make sure the following DLLs are registered in the Windows\System32 folder using regsvr32:"
            errMessage = errMessage & vbCrLf & "   msxml.dll"
            errMessage = errMessage & vbCrLf & "   msxml2.dll"
            errMessage = errMessage & vbCrLf & "   msxml3.dll"
            errMessage = errMessage & vbCrLf & "   msxml4.dll"
        Else
            errMessage = "A USB key was found but there was a problem getting information from the key."
        End If

        NoteString = errMessage & vbCrLf & vbCrLf & "========================================" & vbCrLf & "Diagnostic Details" & vbCrLf & vbCrLf & NoteString
        System.Windows.Forms.Cursor.Current = Cursors.Default    'Reset cursor to waiting or default
        LoadingForm.Close()

        If DebugTokens = True Then
            PrintLine(FileNum, " " & errMessage)
            PrintLine(FileNum, "Message given: " & errMessage)
            PrintLine(FileNum, "===== Done With USB Key Diagnostic Checks =====")
            FileClose(FileNum)
        End If

        Dim DiagForm As New InfoForm
        With DiagForm
            .HelpTopic = 0
            .Text = "USB Key Diagnostics"
            .LBL_Header.Text = ""
            AddStringArrayToListBox(.LST_Info, NoteString, True)  'Show as a tree structure due to carriage returns and tabs.
            .ShowFormCenterScreen()
            .HideHelp()
            .ShowData()
            .ShowDialog()
        End With

        ' This only shows the message. It does not end the process itself.
        MsgBox(RENVEVIAAppName & " will now shut down.", MsgBoxStyle.Critical, RENVEVIAAppName)


    End Sub

    ''' <summary>
    ''' Repeats the login, version and profile steps for one feature and stores the object on a full
    ''' check. IsError becomes False on the first failed step.
    ''' </summary>
    Private Sub FindKeyFeature(ByVal CheckType As Integer, ByVal FeatureNum As renveviaHASPProdNumEnum, ByVal FileNum As Integer, ByVal LocalKeyType As renveviaHASPKeyType, ByVal LocalNumUsers As Integer, ByVal FeatureError As renveviaHASPErrorEnum)
        'CheckType specifies the type of check that is occuring:
        '   0=General full check, 1=Periodic Check, 2=Initial check that key exists

        Dim KeyObj As AKSHASP.Hasp = Nothing, Tempstr As String, AppNumStr As String, DataObj As AKSHASP.HaspData, tempLoc As Long
        Dim Feature As AKSHASP.HaspFeature, xmlDoc As System.Xml.XmlDocument, xmlNodes As System.Xml.XmlNodeList
        Dim Status As Long, HaspFile As AKSHASP.HaspFile = Nothing

        Dim IsError As Boolean, AppVerVal As Single, AppVerFile As Single

        Dim ReturnString As String = "", ReturnError As String = "", EncryptString As String = ""
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' IsError stays True while every step succeeds and is set False on the first failure. Each
        ' later block runs only while it is True.
        IsError = True : AppNumStr = ""

        'Get the Fathom feature 
        'Get the main protection object by its Feature Number 
        If DebugTokens = True Then PrintLine(FileNum, "  Looking for feature #" & FeatureNum & ".")

        Feature = haspApp.FromProgNumFeature(FeatureNum)        'This is the Fathom Feature or ModuleFeature
        Status = Feature.SetOptions(8192, 0)
        If DebugTokens = True Then PrintLine(FileNum, "  SetOptions = " & Status)

        KeyObj = haspApp.Hasp(Feature)

        'Set the global variable
        If CheckType = 0 Then

            ' The object is stored before the login, so a full check keeps it whether or not the
            ' login below succeeds.
            Select Case FeatureNum 'Store HaspKey for the Product Key or the module
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    haspKeyTorneviaData = KeyObj
                Case Else
                    haspKeyProduct = KeyObj
            End Select

        End If

        Status = KeyObj.Login(vendorCode) 'This logs in using our Vendor Code
        If Status <> 0 Then
            If DebugTokens = True Then PrintLine(FileNum, "  Feature #" & FeatureNum & " not available: " & StatusCode(Status))
            FeatureError = renveviaHASPErrorEnum.renveviaHASPErrorFeatureNotAvailable
            IsError = False
        Else
            If DebugTokens = True Then PrintLine(FileNum, "  Feature #" & FeatureNum & " OK")
        End If

        If IsError = True Then
            'Get the main file object
            If DebugTokens = True Then PrintLine(FileNum, "  Getting version information.")

            HaspFile = KeyObj.GetFile(65520)

            ' Is it logged in?
            If HaspFile.IsLoggedIn = False Then
                If DebugTokens = True Then PrintLine(FileNum, "  Failed to get HaspFile object.")
                FeatureError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                IsError = False
            End If
        End If


        'Get the main file size.
        If IsError = True Then
            DataObj = HaspFile.FileSize  'FileSize property is a function
            If DataObj.Status <> 0 Then
                If DebugTokens = True Then PrintLine(FileNum, "  Failed to determine file size.")
                FeatureError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                IsError = False
            End If
        End If

        If IsError = True Then
            'Reset the file poitner to the current application's version location
            'Then read in the version number
            tempLoc = GetMemoryOffsetFromApp(FeatureNum)
            ' Same layout rule as in LogIntoUSBKey: offset 0 means the feature has no block and
            ' fails as a reading error.
            If DebugTokens = True Then PrintLine(FileNum, "  Key ML          = " & tempLoc & ", " & VB.Hex(tempLoc) & "h")
            If tempLoc = 0 Then
                FeatureError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                IsError = False
            End If
        End If

        Dim I As Integer
        If IsError = True Then
            'Pull the product number and version number from the memory

            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    AppNumStr = "10"
                    AppVerVal = 1
                Case Else
                    AppNumStr = Format(GetAppNumber(), "00")
                    AppVerVal = GetAppVersion()
            End Select
            For I = 1 To 3
                HaspFile.FilePos = (tempLoc + I - 1) * HaspFile.TypeSize(17)
                DataObj = HaspFile.ReadByte()
                If DataObj.Status <> 0 Then
                    If DebugTokens = True Then PrintLine(FileNum, "  Error getting byte #" & I & " from version.")
                    FeatureError = renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    IsError = False
                    Exit For
                Else
                    If DebugTokens = True Then PrintLine(FileNum, "  Version byte #" & I & " = " & VB.Chr(DataObj.Long) & ", " & DataObj.Long)
                    AppNumStr = AppNumStr & VB.Chr(DataObj.Long)
                End If
            Next I
        End If

        If IsError = True Then
            'Pull the current program version for whether this is an upgrade
            AppVerFile = GetAppVersion(AppNumStr) + 0.001
            If AppVerFile < AppVerVal Then
                If DebugTokens = True Then
                    PrintLine(FileNum, "  Version Error")
                    PrintLine(FileNum, "  AppVersionVal = " & AppVerFile)
                    PrintLine(FileNum, "  AppVersionStr = " & AppNumStr)
                    PrintLine(FileNum, "  GetAppVersion = " & AppVerVal)
                End If
                FeatureError = renveviaHASPErrorEnum.renveviaHASPErrorWrongVersion
                IsError = False
            End If
        End If

        'Checks to make sure this is for the current release of the software
        If IsError = True Then
            If DebugTokens = True Then PrintLine(FileNum, "  Getting encrypted information.")

            ' The profile starts 10 positions after the product's version block, as in
            ' LogIntoUSBKey.
            tempLoc = tempLoc + 10
            EncryptString = GetAppEncryptString(FeatureNum)

            DecryptUSBKeyMemory(tempLoc, EncryptString, KeyObj, HaspFile, ReturnString:=ReturnString, ReturnError:=ReturnError)

            If Len(ReturnError) > 0 Then
                ' Same rule as in LogIntoUSBKey: AppVerFile carries the +0.001 margin, so equal
                ' versions also get the retry with the key's own three version characters.
                If AppVerFile > AppVerVal Then
                    EncryptString = VB.Left(EncryptString, 3) & VB.Right(AppNumStr, 3)

                    DecryptUSBKeyMemory(tempLoc, EncryptString, KeyObj, HaspFile, ReturnString:=ReturnString, ReturnError:=ReturnError)
                    If DebugTokens = True And Len(ReturnError) = 0 Then
                        PrintLine(FileNum, "  Profile for higher version.")
                    End If
                End If
            End If

            If Len(ReturnError) > 0 Then  'This would break backward compatability on Fathom 50, but not one else

                If DebugTokens = True Then
                    PrintLine(FileNum, "  Error - Encryption profile invalid.")
                    PrintLine(FileNum, "  ReturnError = " & ReturnError)
                End If
                FeatureError = renveviaHASPErrorEnum.renveviaHASPErrorInvalidEncrypt
                IsError = False
            Else
                If DebugTokens = True Then PrintLine(FileNum, "  Encryption profile matches.")
            End If
        End If

        If CheckType = 0 Then
            If LocalKeyType = renveviaHASPKeyType.renveviaHASPKeyTypeMax Or LocalKeyType = renveviaHASPKeyType.renveviaHASPKeyTypeTime Then
                LocalNumUsers = 1
                If DebugTokens = True Then PrintLine(FileNum, "  Max Users   = " & LocalNumUsers & "  (stand-alone)")

            Else

                'Get the number of Network Users.
                DataObj = KeyObj.GetSessionInfo(KeyObj.SessionInfo)

                If DataObj.Status <> 0 Or DataObj Is Nothing Then
                    LocalNumUsers = -1
                    If DebugTokens = True Then PrintLine(FileNum, "  Error getting Max Users")
                Else
                    'Get the number of users from the xml nodes
                    xmlDoc = New System.Xml.XmlDocument
                    Tempstr = DataObj.String
                    xmlDoc.LoadXml(Tempstr)

                    xmlNodes = xmlDoc.SelectNodes("hasp_info/feature/maxlogins")
                    If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                        LocalNumUsers = 1
                        If DebugTokens = True Then PrintLine(FileNum, "  Max Users   = " & LocalNumUsers & "  (error)")
                    Else
                        LocalNumUsers = CInt(xmlNodes.Item(0).InnerText)
                        If DebugTokens = True Then PrintLine(FileNum, "  Max Users   = " & LocalNumUsers & "  (network)")
                    End If
                End If

            End If

        End If

        KeyObj = Nothing : HaspFile = Nothing : DataObj = Nothing : xmlDoc = Nothing

    End Sub
    Private Function GetAppEncryptString(ByVal AppNum As renveviaHASPProdNumEnum) As String

        Dim AppName As String = ""
        Dim AppVersionStr As String

        ' Features without a tag here get only the version characters, so their profile string is
        ' three characters long.
        Select Case AppNum
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom
                AppName = "Fth"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthCST
                AppName = "FCS"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC
                AppName = "FGS"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS
                AppName = "FXT"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumArrow

                AppName = "Aro"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroCST

                AppName = "ACS"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC

                AppName = "AGS"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroXTS

                AppName = "AXT"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse

                AppName = "Imp"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumMercury

                AppName = "Mrc"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumTitan

                AppName = "Ttn"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData

                AppName = "Cpk"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer

                AppName = "Cpv"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin

                AppName = "Cpa"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc

                AppName = "Stm"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumEUS

                AppName = "EUS"
        End Select

        If AppNum = renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData Then
            AppVersionStr = "010"
        Else
            ' The version part is characters 3 to 5 of AppVersion. For an AppVersion of "5.020"
            ' that is "020".
            AppVersionStr = Mid(GlobalMod.AppVersion, 3, 3)
        End If

        GetAppEncryptString = AppName & AppVersionStr

    End Function

    ''' <summary>
    ''' Encrypts EncryptString on the key and compares the result byte by byte with the key memory
    ''' from StartLoc. An empty ReturnError means the stored profile matches.
    ''' </summary>
    Private Sub DecryptUSBKeyMemory(ByVal StartLoc As Long, ByVal EncryptString As String _
                                    , ByVal Key As AKSHASP.Hasp, ByVal file As AKSHASP.HaspFile _
                                    , ByRef ReturnString As String, ByRef ReturnError As String)
        'This encrypts the USB key and then compares the encrypted string with the key memory

        Dim I As Long, tempKeyProfile As AKSHASP.HaspCollection, Status As Long
        Dim tempLen As Long, tempLoc As Long, DataObj As AKSHASP.HaspData

        ' ReturnError starts out non-empty and is cleared only on the last step. Any early Exit
        ' Sub, or an error skipped by the caller's On Error Resume Next, therefore reads as a
        ' failed profile.
        ReturnError = "Key profile check did not complete" : ReturnString = ""
        tempLen = Len(EncryptString)

        ' The collection comes from a new HaspApplication, so this routine does not depend on the
        ' module-wide haspApp being set.
        tempKeyProfile = (New AKSHASP.HaspApplication).Collection
        If tempKeyProfile Is Nothing Then
            ReturnError = "Failed to get HaspCollection object"
            Exit Sub
        End If
        With tempKeyProfile
            .Clear()
            For I = 1 To tempLen
                .Add(AscB(CChar(VB.Mid(EncryptString, CInt(I), 1))))
            Next I
        End With

        'Fill memory with spaces
        If tempKeyProfile.Count < 16 Then
            ' The collection is padded with spaces to 16 bytes before encrypting, because the key
            ' rejects shorter buffers with status 8 (buffer too short). For "Fth020" that is 6
            ' characters plus 10 spaces.
            For I = tempKeyProfile.Count + 1 To 16
                tempKeyProfile.Add(AscB(CChar(" ")))
            Next I
        End If
        Status = Key.Encrypt(tempKeyProfile)
        If Status <> 0 Then
            ReturnError = "Error encrypting key information: " & StatusCode(Status)
            Exit Sub
        End If

        'Loop through each character
        For I = 0 To tempLen - 1
            ' Only the first Len(EncryptString) encrypted bytes are compared with the key memory.
            ' The padding bytes are encrypted but never checked, so the profile stored on the key
            ' needs only that many bytes.
            tempLoc = StartLoc + I
            file.FilePos = (tempLoc) * file.TypeSize(17)
            DataObj = file.ReadByte  'READ BYTE ONLY WORKS!!! WOW!
            If DataObj.Status <> 0 Then
                ReturnError = "Error getting byte #" & CStr(I)
                Exit Sub
            End If

            'Test for validity
            If tempKeyProfile.Item(I) <> DataObj.Byte Then
                ReturnError = "Key string fails to match @ pos " & I
                Exit Sub
            End If
        Next I

        ' Decrypting the same collection again returns the original bytes. ReturnString then holds
        ' the plain encrypt string, which shows the round trip through the key worked.
        Status = Key.Decrypt(tempKeyProfile)
        If Status <> 0 Then
            ReturnError = "Error decrypting key information: " & StatusCode(Status)
            Exit Sub
        End If

        ReturnString = ""
        For I = 0 To tempLen - 1
            ReturnString = ReturnString & VB.Chr(tempKeyProfile.Item(I))
        Next I
        ReturnError = ""

        tempKeyProfile = Nothing : DataObj = Nothing

    End Sub
    ''' <summary>
    ''' Returns the start of a product's block in the main memory, counted in TypeSize(17) units.
    ''' The three version characters sit at offset+0 to +2 and the user digits at +3 and +4. The
    ''' encrypted profile starts at +10. A new product needs a free block of at least 10 plus the
    ''' length of its encrypt string; with the usual 16-byte spacing that leaves 6 profile
    ''' characters.
    ''' </summary>
    Private Function GetMemoryOffsetFromApp(ByVal AppNum As renveviaHASPProdNumEnum) As Long
        Select Case AppNum
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom
                Return 16
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthCST
                Return 800
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC
                Return 816
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS
                Return 832
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumArrow
                Return 96
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroCST
                Return 960
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC
                Return 976
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroXTS
                Return 992
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse
                Return 144
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumMercury
                Return 176
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumTitan
                Return 256
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                Return 160
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer
                Return 192
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin
                Return 208

            Case renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc
                Return 128

            Case renveviaHASPProdNumEnum.renveviaHASPProdNumEUS
                Return 112

            ' Features without a block return 0. Every caller treats 0 as a read failure, so these
            ' features can never pass the version and profile checks.
            Case Else
                Return 0

        End Select

    End Function
    ''' <summary>
    ''' Logs out each stored feature object. The references are kept, so calling this again logs out
    ''' again and returns an already-logged-out status.
    ''' </summary>
    Friend Sub LogOutFromUSBKey()
        'Logs out of every USB Key feature that has been stored

        Dim Status As Long

        Dim FileNum As Integer

        'Open and print to the debug file
        If DebugTokens = True Then
            FileNum = FreeFile()
            FileOpen(FileNum, Common.BuildFilePath("Token.dbg", Common.FileType.Log), OpenMode.Append)
            PrintLine(FileNum, "===== Logging Out of the USB Key =====")
        End If

        If haspKeyProduct IsNot Nothing Then
            Status = haspKeyProduct.Logout

            If DebugTokens = True Then
                If Status = 0 Then  'Need to log out if the key is not installed
                    PrintLine(FileNum, "Logout of application OK")
                Else
                    PrintLine(FileNum, "Logout of application ERROR = " & Status)
                End If
            End If
        End If

        If haspKeyCST IsNot Nothing Then
            Status = haspKeyCST.Logout()
            If DebugTokens = True Then
                If Status = 0 Then  'Need to log out if the key is not installed
                    PrintLine(FileNum, "Logout of CST module OK")
                Else
                    PrintLine(FileNum, "Logout of CST module ERROR = " & Status)
                End If
            End If
        End If

        If haspKeyGSC IsNot Nothing Then
            Status = haspKeyGSC.Logout()
            If DebugTokens = True Then
                If Status = 0 Then  'Need to log out if the key is not installed
                    PrintLine(FileNum, "Logout of GSC module OK")
                Else
                    PrintLine(FileNum, "Logout of GSC module ERROR = " & Status)
                End If
            End If
        End If

        If haspKeyXTS IsNot Nothing Then
            Status = haspKeyXTS.Logout()
            If DebugTokens = True Then
                If Status = 0 Then  'Need to log out if the key is not installed
                    PrintLine(FileNum, "Logout of XTS module OK")
                Else
                    PrintLine(FileNum, "Logout of XTS module ERROR = " & Status)
                End If
            End If
        End If

        If haspKeyTorneviaData IsNot Nothing Then
            Status = haspKeyTorneviaData.Logout()
            If DebugTokens = True Then
                If Status = 0 Then  'Need to log out if the key is not installed
                    PrintLine(FileNum, "Logout of Tornevia Data OK")
                Else
                    PrintLine(FileNum, "Logout of Tornevia Data ERROR = " & Status)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns a key status number into readable text for the debug log and the diagnostic report.
    ''' </summary>
    Private Function StatusCode(ByVal Status As Long) As String
        Dim Msg As String = ""
        Select Case Status
            Case 0 'AKSHASP.Constants.haspStatusOk
                StatusCode = "Success (haspStatusOk)."
            Case 1 'AKSHASP.Constants.haspStatusInvalidAddress
                StatusCode = "Invalid memory address (haspStatusInvalidAddress)."
            Case 2 'AKSHASP.Constants.haspStatusInvalidFeature
                StatusCode = "Unknown/invalid feature id option (haspStatusInvalidFeature)."
            Case 3 'AKSHASP.Constants.haspStatusEnoughMemory
                StatusCode = "Memory allocation failed (haspStatusEnoughMemory)."
            Case 4 'AKSHASP.Constants.haspStatusManyOpenFeatures
                StatusCode = "Too many open features (haspStatusManyOpenFeatures)."
            Case 5 'AKSHASP.Constants.haspStatusAccessDenied
                StatusCode = "Feature access denied (haspStatusAccessDenied)."
            Case 6 'AKSHASP.Constants.haspStatusIncompatibleFeature
                StatusCode = "Incompatible feature (haspStatusIncompatibleFeature)."
            Case 7 'AKSHASP.Constants.haspStatusContainerNotFound
                StatusCode = "Container not found (haspStatusContainerNotFound)."
            Case 8 'AKSHASP.Constants.haspStatusBufferTooShort
                StatusCode = "En-/decryption length too short (haspStatusBufferTooShort)."
            Case 9 'AKSHASP.Constants.haspStatusInvalidHandle
                StatusCode = "Invalid handle (haspStatusInvalidHandle)."
            Case 10 'AKSHASP.Constants.haspStatusInvalidFile
                StatusCode = "Invalid file id / memory descriptor (haspStatusInvalidFile)."
            Case 11 'AKSHASP.Constants.haspStatusDriverTooOld
                StatusCode = "Driver or support daemon version too old (haspStatusDriverTooOld)."
            Case 12 'AKSHASP.Constants.haspStatusNoTime
                StatusCode = "Real time support not available (haspStatusNoTime)."
            Case 13 'AKSHASP.Constants.haspStatusSystemError
                StatusCode = "Generic error from host system call (haspStatusSystemError)."
            Case 14 'AKSHASP.Constants.haspStatusDriverNotFound
                StatusCode = "Hardware key driver not found (haspStatusDriverNotFound)."
            Case 15 'AKSHASP.Constants.haspStatusInvalidFormat
                StatusCode = "Unrecognized info format (haspStatusInvalidFormat)."
            Case 16 'AKSHASP.Constants.haspStatusRequestNotSupported
                StatusCode = "Request not supported (haspStatusRequestNotSupported)."
            Case 17 'AKSHASP.Constants.haspStatusInvalidUpdateObject
                StatusCode = "Invalid update object (haspStatusInvalidUpdateObject)."
            Case 18 'AKSHASP.Constants.haspStatusKeyIdNotFound
                StatusCode = "Key with requested id was not found (haspStatusKeyIdNotFound)."
            Case 19 'AKSHASP.Constants.haspStatusInvalidUpdateData
                StatusCode = "Update data consistency check failed (haspStatusInvalidUpdateData)."
            Case 20 'AKSHASP.Constants.haspStatusUpdateNotSupported
                StatusCode = "Update not supported by this key (haspStatusUpdateNotSupported)."
            Case 21 'AKSHASP.Constants.haspStatusInvalidUpdateCounter
                StatusCode = "Update counter mismatch (haspStatusInvalidUpdateCounter)."
            Case 22 'AKSHASP.Constants.haspStatusInvalidVendorCode
                StatusCode = "Invalid vendor code (haspStatusInvalidVendorCode)."
            Case 23 'AKSHASP.Constants.haspStatusEncryptionNotSupported
                StatusCode = "Requested encryption algorithm not supported (haspStatusEncryptionNotSupported)."
            Case 24 'AKSHASP.Constants.haspStatusInvalidTime
                StatusCode = "Invalid date / time (haspStatusInvalidTime)."
            Case 25 'AKSHASP.Constants.haspStatusNoBatteryPower
                StatusCode = "Clock out of power (haspStatusNoBatteryPower)."
            Case 26 'AKSHASP.Constants.haspStatusUpdateNoACK
                StatusCode = "Update requested ack., but no area to return it (haspStatusUpdateNoACK)."
            Case 27 'AKSHASP.Constants.haspStatusTerminalServiceDetected
                StatusCode = "Terminal services (remote terminal) detected (haspStatusTerminalServiceDetected)."
            Case 28 'AKSHASP.Constants.haspStatusFeatureNotImplemented
                StatusCode = "Feature type not implemented (haspStatusFeatureNotImplemented)."
            Case 29 'AKSHASP.Constants.haspStatusUnknownAlgorithm
                StatusCode = "Unknown algorithm (haspStatusUnknownAlgorithm)."
            Case 30 'AKSHASP.Constants.haspStatusInvalidSignature
                StatusCode = "Signature check failed (haspStatusInvalidSignature)."
            Case 31 'AKSHASP.Constants.haspStatusFeatureNotFound
                StatusCode = "Feature not found (haspStatusFeatureNotFound)."
            Case 32 'AKSHASP.Constants.haspStatusNoLog
                StatusCode = "Trace log is not enabled (haspStatusNoLog)."
            Case 500 'AKSHASP.Constants.haspStatusInvalidObject
                StatusCode = "Calling invalid object (haspStatusInvalidObject)."
            Case 501 'AKSHASP.Constants.haspStatusInvalidParameter
                StatusCode = "A parameter is invalid (haspStatusInvalidParameter)."
            Case 502 'AKSHASP.Constants.haspStatusAlreadyLoggedIn
                StatusCode = "Already logged in (haspStatusAlreadyLoggedIn)."
            Case 503 'AKSHASP.Constants.haspStatusAlreadyLoggedOut
                StatusCode = "Already logged out (haspStatusAlreadyLoggedOut)."
            Case 525 'AKSHASP.Constants.haspStatusOperationFailed
                StatusCode = "Unable to excecute/complete the operation (haspStatusOperationFailed)."
            Case 600 'AKSHASP.Constants.haspStatusNoExtensionBlock
                StatusCode = "No classic memory extension block available (haspStatusNoExtensionBlock)."
            Case 650 'haspStatusInvalidPortType
                StatusCode = "Invalid port type (haspStatusInvalidPortType)."
            Case 651 'haspStatusInvalidPort
                StatusCode = "Invalid port (haspStatusInvalidPort)."
            Case 698 'haspStatusNotImplemented
                StatusCode = "Capability isn't available (haspStatusNotImplemented)."
            Case 699 'haspStatusInternalError
                StatusCode = "Internal API error (haspStatusInternalError)."
        End Select
        ' Codes not in the list leave the result empty and fall through to here. Str adds a
        ' leading sign space, so 42 gives "Unknown Status ( 42)."
        If Len(StatusCode) = 0 Then StatusCode = "Unknown Status (" & Str(Status) & ")."

    End Function

    ''' <summary>
    ''' Passed to every Login call. A wrong code makes each login fail with status 22 (invalid
    ''' vendor code).
    ''' </summary>
    Private ReadOnly Property vendorCode As String
        Get
            Static CodeText As String
            CodeText = "<HASP_VENDOR_CODE>"
            Return CodeText
        End Get
    End Property

    ''' <summary>
    ''' Display name for a feature number, or "N/A" for a number not listed here.
    ''' </summary>
    Friend Function GetNameFromApp(ByRef AppNum As renveviaHASPProdNumEnum) As String
        Select Case AppNum
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom
                Return "Fathom"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthCST
                Return "Fathom CST"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC
                Return "Fathom GSC"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS
                Return "Fathom XTS"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL
                Return "Fathom SSL"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthNSL
                Return "Fathom NSL"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthAPS
                Return "Fathom APS"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthANS
                Return "Fathom ANS"

            Case renveviaHASPProdNumEnum.renveviaHASPProdNumArrow

                Return "Arrow"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroCST

                Return "Arrow CST"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC

                Return "Arrow GSC"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroXTS

                Return "Arrow XTS"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroAPS

                Return "Arrow APS"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumAroANS

                Return "Arrow ANS"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse

                Return "Impulse"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumImpSSL

                Return "Impulse SSL"
            Case renveviaHASPProdNumEnum.renveviaHASPProdNumMercury

                Return "Mercury"

            Case renveviaHASPProdNumEnum.renveviaHASPProdNumTitan

                Return "Titan"

            Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData

                Return "Tornevia Data"

            Case renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer

                Return "Tornevia Viewer"

            Case renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin

                Return "Tornevia Add-in"

            Case renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc

                Return "SteamCalc"

            Case renveviaHASPProdNumEnum.renveviaHASPProdNumEUS

                Return "EUS"
            Case Else
                Return "N/A"

        End Select
    End Function

End Module
