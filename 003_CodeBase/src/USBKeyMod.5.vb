Imports System.Xml

Partial Module USBKeyMod

    Friend Sub LogIntoUSBKey(ByRef CheckType As Integer, ByRef FeatureNum As aftHASPProdNumEnum, ByRef ReturnMessage As String, ByRef CheckStatus As CopyControl.cccheckEnum, ByRef USBKeyErrorCode As Integer, ByRef KeyType As GlobalMod.aftHASPKeyType, ByRef NumNetUsers As Integer, ByRef ProdSerialNum As Integer, ByRef GetKeyInfo As Boolean)
        Dim EncryptStr As String
        Dim InUseInfo As String
        Dim NumUsersStr As String
        Dim AppVerRun As Single
        Dim AppVerStr As String
        Dim AppVerVal As Single
        Dim IDPairValue As Integer
        Dim KeyID As Integer
        Dim PairIndex As Integer
        Dim CRCValue As Integer
        Dim CRCString As String
        Dim InUseError As Integer
        Dim FeatureError As GlobalMod.aftHASPErrorEnum
        Dim keyFeature As AKSHASP.HaspFeature
        Dim keyFile As AKSHASP.HaspFile
        Dim FileNum As Integer
        Dim KeyDataVersion As Integer
        Dim KeyIDStr As String
        Dim keyLegacy As AKSHASP.HaspLegacy
        Dim haspKey As AKSHASP.Hasp
        Dim SavedKeyID As Integer
        Dim MemPos As Integer
        Dim UpgradeVer As Single
        Dim VerByte As Integer
        Dim NumTries As Integer
        Dim MaxUsers As Integer
        Dim OKToProceed As Boolean
        Dim InUseVerVal As Single
        Dim keyData As AKSHASP.HaspData
        Dim ReturnError As String
        Dim DecryptedStr As String
        Dim OrigAppVerVal As Single
        Dim EncryptPos As Integer
        Dim Status As Integer
        Dim KeyTypeStr As String
        Dim xmlDoc As XmlDocument
        Dim xmlNodes As XmlNodeList

        If GlobalMod.EXE_Mode Then
            On Error Resume Next
        End If

        If GlobalMod.DebugTokens Then
            FileNum = FreeFile()
            FileOpen(FileNum, CommonFiles.BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
            PrintLine(FileNum, "  In LogIntoUSBKey")
            FileClose(FileNum)
        End If

        If CheckType = 0 Then
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumFathom, aftHASPProdNumEnum.aftHASPProdNumArrow, aftHASPProdNumEnum.aftHASPProdNumImpulse, aftHASPProdNumEnum.aftHASPProdNumMercury, aftHASPProdNumEnum.aftHASPProdNumTitan, aftHASPProdNumEnum.aftHASPProdNumXStream
                    USBKeyID = 0
                Case aftHASPProdNumEnum.aftHASPProdNumFthGSC, aftHASPProdNumEnum.aftHASPProdNumAroGSC
                    USBKeyIDGST = 0
                Case aftHASPProdNumEnum.aftHASPProdNumFthXTS, aftHASPProdNumEnum.aftHASPProdNumAroXTS
                    USBKeyIDXTS = 0
                Case aftHASPProdNumEnum.aftHASPProdNumFthSSL, aftHASPProdNumEnum.aftHASPProdNumImpSSL
                    USBKeyIDSSL = 0
                Case aftHASPProdNumEnum.aftHASPProdNumImpPFA
                    USBKeyIDPFA = 0
                Case aftHASPProdNumEnum.aftHASPProdNumFthAPS, aftHASPProdNumEnum.aftHASPProdNumAroAPS
                    USBKeyIDAPS = 0
                Case aftHASPProdNumEnum.aftHASPProdNumFthANS, aftHASPProdNumEnum.aftHASPProdNumAroANS
                    USBKeyIDANS = 0
                Case aftHASPProdNumEnum.aftHASPProdNumTorneviaData
                    USBKeyIDCPData = 0
            End Select
        Else
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumFathom, aftHASPProdNumEnum.aftHASPProdNumArrow, aftHASPProdNumEnum.aftHASPProdNumImpulse, aftHASPProdNumEnum.aftHASPProdNumMercury, aftHASPProdNumEnum.aftHASPProdNumTitan, aftHASPProdNumEnum.aftHASPProdNumXStream
                    SavedKeyID = USBKeyID
                Case aftHASPProdNumEnum.aftHASPProdNumFthGSC, aftHASPProdNumEnum.aftHASPProdNumAroGSC
                    SavedKeyID = USBKeyIDGST
                Case aftHASPProdNumEnum.aftHASPProdNumFthXTS, aftHASPProdNumEnum.aftHASPProdNumAroXTS
                    SavedKeyID = USBKeyIDXTS
                Case aftHASPProdNumEnum.aftHASPProdNumFthSSL, aftHASPProdNumEnum.aftHASPProdNumImpSSL
                    SavedKeyID = USBKeyIDSSL
                Case aftHASPProdNumEnum.aftHASPProdNumImpPFA
                    SavedKeyID = USBKeyIDPFA
                Case aftHASPProdNumEnum.aftHASPProdNumFthAPS, aftHASPProdNumEnum.aftHASPProdNumAroAPS
                    SavedKeyID = USBKeyIDAPS
                Case aftHASPProdNumEnum.aftHASPProdNumFthANS, aftHASPProdNumEnum.aftHASPProdNumAroANS
                    SavedKeyID = USBKeyIDANS
                Case aftHASPProdNumEnum.aftHASPProdNumTorneviaData
                    SavedKeyID = USBKeyIDCPData
            End Select
        End If

        FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorNone
        NumTries = 30
        ReturnMessage = ""

        If Not GlobalMod.EXE_Mode Or GlobalMod.DemoType > 0 Or GlobalMod.ViewerVersion Then
            CheckStatus = CopyControl.cccheckEnum.cccheckTokenFound
            Exit Sub
        End If

        On Error Resume Next

        CheckStatus = CopyControl.cccheckEnum.cccheckNoToken
        Err.Clear()
        OKToProceed = True

        If GlobalMod.DebugTokens Then
            FileNum = FreeFile()
            FileOpen(FileNum, CommonFiles.BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumFathom, aftHASPProdNumEnum.aftHASPProdNumArrow, aftHASPProdNumEnum.aftHASPProdNumImpulse, aftHASPProdNumEnum.aftHASPProdNumMercury, aftHASPProdNumEnum.aftHASPProdNumTitan, aftHASPProdNumEnum.aftHASPProdNumXStream
                    PrintLine(FileNum, "===== Looking for the application on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthCST, aftHASPProdNumEnum.aftHASPProdNumAroCST
                    PrintLine(FileNum, "===== Looking for the CST Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthGSC, aftHASPProdNumEnum.aftHASPProdNumAroGSC
                    PrintLine(FileNum, "===== Looking for the GSC Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthXTS, aftHASPProdNumEnum.aftHASPProdNumAroXTS
                    PrintLine(FileNum, "===== Looking for the XTS Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthSSL, aftHASPProdNumEnum.aftHASPProdNumImpSSL
                    PrintLine(FileNum, "===== Looking for the SSL Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumImpPFA
                    PrintLine(FileNum, "===== Looking for the PFA Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthAPS, aftHASPProdNumEnum.aftHASPProdNumAroAPS
                    PrintLine(FileNum, "===== Looking for the APS Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthANS, aftHASPProdNumEnum.aftHASPProdNumAroANS
                    PrintLine(FileNum, "===== Looking for the ANS Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumFthNSL
                    PrintLine(FileNum, "===== Looking for the NSL Module on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumTorneviaData
                    PrintLine(FileNum, "===== Looking for the Tornevia data on a USB Key =====")
                Case aftHASPProdNumEnum.aftHASPProdNumEUS, aftHASPProdNumEnum.aftHASPProdNumSteamCalc, aftHASPProdNumEnum.aftHASPProdNumCPViewer, aftHASPProdNumEnum.aftHASPProdNumCPAddin
                    PrintLine(FileNum, "===== Looking for the application on a USB Key =====")
            End Select
            PrintLine(FileNum, "  CheckType   = " & CStr(CheckType))
            PrintLine(FileNum, "  FeatureNum  = " & CStr(FeatureNum))
        End If

        haspApp = New AKSHASP.HaspApplication
        OKToProceed = True

        If GlobalMod.DebugTokens Then
            PrintLine(FileNum, "  Looking for feature #" & CommonStrings.ToSTR(FeatureNum) & ".")
        End If

        If CheckType = 0 Or CheckType = 2 Then
            keyFeature = haspApp.FromProgNumFeature(FeatureNum)
            Status = CInt(keyFeature.SetOptions(8192, 0))
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  SetOptions   = " & CommonStrings.ToSTR(Status))
            End If
            haspKey = haspApp.Hasp(keyFeature)
            If haspKey Is Nothing Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Error setting key to Feature.")
                End If
                FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorCannotFindKey
                OKToProceed = False
            End If
        Else
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumFathom
                    haspKey = haspKeyProduct
                Case aftHASPProdNumEnum.aftHASPProdNumFthGSC
                    haspKey = haspKeyGSC
                Case aftHASPProdNumEnum.aftHASPProdNumFthXTS
                    haspKey = haspKeyXTS
                Case aftHASPProdNumEnum.aftHASPProdNumFthSSL
                    haspKey = haspKeySSL
                Case aftHASPProdNumEnum.aftHASPProdNumFthAPS
                    haspKey = haspKeyAPS
                Case aftHASPProdNumEnum.aftHASPProdNumFthANS
                    haspKey = haspKeyANS
                Case aftHASPProdNumEnum.aftHASPProdNumTorneviaData
                    haspKey = haspKeyTorneviaData
            End Select
        End If

        If CheckType = 0 Or CheckType = 2 Then
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Logging into the key.")
            End If
            Status = haspKey.Login(vendorCode)
            If Status <> 0 Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Feature #" & CommonStrings.ToSTR(FeatureNum) & " not available: " & StatusCode(Status))
                End If
                FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorFeatureNotAvailable
                OKToProceed = False
            ElseIf GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Feature #" & CommonStrings.ToSTR(FeatureNum) & " OK")
            End If
        ElseIf Not haspKey.IsLoggedIn() Then
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Feature #" & CommonStrings.ToSTR(FeatureNum) & " not logged in: " & StatusCode(Status))
            End If
            FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorFeatureNotAvailable
            OKToProceed = False
        End If

        If GetKeyInfo Then
            If OKToProceed Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Getting the key information.")
                End If
                keyData = haspKey.GetSessionInfo(haspKey.KeyInfo)
                If Not (keyData.Status = 0) Or keyData Is Nothing Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Error getting the key information: " & StatusCode(keyData.Status))
                    End If
                    FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorCannotGetKeyInfo
                    OKToProceed = False
                End If
            End If

            If OKToProceed Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Reading the key information.")
                End If
                xmlDoc = New XmlDocument()
                xmlDoc.LoadXml(keyData.String)
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Reading the key ID.")
                End If
                xmlNodes = xmlDoc.SelectNodes("hasp_info/keyspec/hasp/haspid")
                If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Error getting the key ID ")
                    End If
                    FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorCannotParseXMLData
                    OKToProceed = False
                Else
                    KeyID = CInt(xmlNodes.Item(0).InnerText)
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Read Key ID  = " & CommonStrings.ToSTR(KeyID))
                        PrintLine(FileNum, "  Saved Key ID = " & CommonStrings.ToSTR(SavedKeyID))
                    End If
                    If CheckType = 0 Then
                        Select Case FeatureNum
                            Case aftHASPProdNumEnum.aftHASPProdNumFathom, aftHASPProdNumEnum.aftHASPProdNumArrow, aftHASPProdNumEnum.aftHASPProdNumImpulse, aftHASPProdNumEnum.aftHASPProdNumMercury, aftHASPProdNumEnum.aftHASPProdNumTitan, aftHASPProdNumEnum.aftHASPProdNumXStream
                                USBKeyID = KeyID
                            Case aftHASPProdNumEnum.aftHASPProdNumFthGSC, aftHASPProdNumEnum.aftHASPProdNumAroGSC
                                USBKeyIDGST = KeyID
                            Case aftHASPProdNumEnum.aftHASPProdNumFthXTS, aftHASPProdNumEnum.aftHASPProdNumAroXTS
                                USBKeyIDXTS = KeyID
                            Case aftHASPProdNumEnum.aftHASPProdNumFthSSL, aftHASPProdNumEnum.aftHASPProdNumImpSSL
                                USBKeyIDSSL = KeyID
                            Case aftHASPProdNumEnum.aftHASPProdNumImpPFA
                                USBKeyIDPFA = KeyID
                            Case aftHASPProdNumEnum.aftHASPProdNumFthAPS, aftHASPProdNumEnum.aftHASPProdNumAroAPS
                                USBKeyIDAPS = KeyID
                            Case aftHASPProdNumEnum.aftHASPProdNumFthANS, aftHASPProdNumEnum.aftHASPProdNumAroANS
                                USBKeyIDANS = KeyID
                            Case aftHASPProdNumEnum.aftHASPProdNumTorneviaData
                                USBKeyIDCPData = KeyID
                        End Select
                    ElseIf CheckType <> 2 Then
                        If Not (KeyID = SavedKeyID) And SavedKeyID > 0 Then
                            FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorKeyIDMismatch
                            OKToProceed = False
                        End If
                    End If
                End If
            End If

            If OKToProceed Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Getting the key type.")
                End If
                xmlNodes = xmlDoc.SelectNodes("hasp_info/keyspec/hasp/nethasptype")
                If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Error getting the key type ")
                    End If
                    OKToProceed = False
                Else
                    KeyTypeStr = xmlNodes.Item(0).InnerText
                    If CommonStrings.ToUpperAFT(KeyTypeStr).Trim() = "UNLIMITED" Then
                        MaxUsers = 250
                    Else
                        MaxUsers = CInt(KeyTypeStr)
                    End If
                    If MaxUsers = 0 Then
                        xmlNodes = xmlDoc.SelectNodes("hasp_info/keyspec/keycaps/rtc")
                        If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                            KeyType = GlobalMod.aftHASPKeyType.aftHASPKeyTypeMax
                        Else
                            KeyType = GlobalMod.aftHASPKeyType.aftHASPKeyTypeTime
                        End If
                    ElseIf MaxUsers = 10 Then
                        KeyType = GlobalMod.aftHASPKeyType.aftHASPKeyTypeNet10
                    ElseIf MaxUsers = 50 Then
                        KeyType = GlobalMod.aftHASPKeyType.aftHASPKeyTypeNet50
                    Else
                        KeyType = GlobalMod.aftHASPKeyType.aftHASPKeyTypeNet250
                    End If
                    If GlobalMod.DebugTokens Then
                        Select Case KeyType
                            Case GlobalMod.aftHASPKeyType.aftHASPKeyTypeMax
                                PrintLine(FileNum, "  Key Type     = single user stand-alone key")
                            Case GlobalMod.aftHASPKeyType.aftHASPKeyTypeTime
                                PrintLine(FileNum, "  Key Type     = time-limited, stand-alone key")
                            Case Else
                                PrintLine(FileNum, "  Key Type     = " & CommonStrings.ToSTR(MaxUsers) & " user network key")
                        End Select
                    End If
                End If
            End If

            If OKToProceed Then
                keyFile = CType(haspKey, AKSHASP.IHasp3).GetFile(65520)
                If Not keyFile.IsLoggedIn() Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Failed to get HaspFile object.")
                    End If
                    FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                    OKToProceed = False
                End If
            End If

            If OKToProceed Then
                MemPos = 0
                keyFile.FilePos = MemPos * keyFile.TypeSize(17)
                keyData = keyFile.ReadByte()
                If 0 <> keyData.Status Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Error getting byte #" & CommonStrings.ToSTR(MemPos) & " from key data version: " & StatusCode(keyData.Status))
                    End If
                    FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                    OKToProceed = False
                Else
                    KeyDataVersion = keyData.Integer
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Key Data     = " & CommonStrings.ToSTR(KeyDataVersion))
                    End If
                End If
            End If

            If OKToProceed Then
                MemPos = 2
                keyFile.FilePos = MemPos * keyFile.TypeSize(17)
                keyData = keyFile.ReadByte()
                If 0 <> keyData.Status Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Error getting byte #" & CommonStrings.ToSTR(MemPos) & " from active status: " & StatusCode(keyData.Status))
                    End If
                    FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                    OKToProceed = False
                Else
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Key Status   = " & CommonStrings.ToSTR(keyData.Integer))
                    End If
                    If keyData.Integer <> 1 Then
                        FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorInactiveKey
                        OKToProceed = False
                    End If
                End If
            End If

            If OKToProceed And CheckType = 0 And KeyDataVersion >= 2 Then
                KeyIDStr = CommonStrings.ToSTR(KeyID)
                CRCValue = Math.Abs(CommonNumbers.GetCRCValue(KeyIDStr))
                CRCString = CommonStrings.ToSTR(CRCValue)
                PairIndex = 0
                Do While Not String.IsNullOrEmpty(CRCString)
                    If CRCString.Length = 1 Then
                        IDPairValue = CommonNumbers.CInteger(CRCString, False)
                        CRCString = ""
                    Else
                        IDPairValue = CommonNumbers.CInteger(CRCString.Substring(CRCString.Length - 2), False)
                        CRCString = CRCString.Substring(0, CRCString.Length - 2)
                    End If
                    PairIndex += 1
                    If PairIndex <= 6 Then
                        MemPos = 3
                        keyFile.FilePos = (MemPos + PairIndex - 1) * keyFile.TypeSize(17)
                        keyData = keyFile.ReadByte()
                        If 0 <> keyData.Status Then
                            If GlobalMod.DebugTokens Then
                                PrintLine(FileNum, "  Error getting byte #" & CommonStrings.ToSTR(PairIndex) & " from KeyID: " & StatusCode(keyData.Status))
                            End If
                            FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                            OKToProceed = False
                        Else
                            If GlobalMod.DebugTokens Then
                                PrintLine(FileNum, "  ID Pair(" & CommonStrings.ToSTR(PairIndex) & ")   = " & CommonStrings.ToSTR(keyData.Integer) & ", " & CommonStrings.ToSTR(IDPairValue))
                            End If
                            If keyData.Integer <> IDPairValue Then
                                FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorKeyIDInvalid
                                OKToProceed = False
                            End If
                        End If
                    End If
                    If Not OKToProceed Then
                        Exit Do
                    End If
                Loop
            End If

            If OKToProceed And CheckType = 0 Then
                Select Case FeatureNum
                    Case aftHASPProdNumEnum.aftHASPProdNumFathom, aftHASPProdNumEnum.aftHASPProdNumArrow, aftHASPProdNumEnum.aftHASPProdNumImpulse, aftHASPProdNumEnum.aftHASPProdNumMercury, aftHASPProdNumEnum.aftHASPProdNumTitan, aftHASPProdNumEnum.aftHASPProdNumXStream
                        CheckForInvalidKey(haspKey, KeyID, FileNum, OKToProceed)
                    Case aftHASPProdNumEnum.aftHASPProdNumEUS, aftHASPProdNumEnum.aftHASPProdNumSteamCalc, aftHASPProdNumEnum.aftHASPProdNumCPViewer, aftHASPProdNumEnum.aftHASPProdNumCPAddin
                        CheckForInvalidKey(haspKey, KeyID, FileNum, OKToProceed)
                End Select
                If Not OKToProceed Then
                    FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorKeyWiped
                End If
            End If

            xmlDoc = Nothing
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  OKToProceed  = " & CommonStrings.ToSTR(OKToProceed))
            End If
        End If

        If OKToProceed Then
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Getting version information.")
            End If
            keyFile = CType(haspKey, AKSHASP.IHasp3).GetFile(65520)
            If Not keyFile.IsLoggedIn() Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Failed to get HaspFile object main memory.")
                End If
                FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                OKToProceed = False
            End If
        End If

        If OKToProceed Then
            keyData = keyFile.FileSize
            If 0 <> keyData.Status Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Failed to determine file size the first time.")
                End If
                keyData = Nothing
                COMMON.Delay(5)
                keyData = keyFile.FileSize
                If 0 <> keyData.Status Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Failed to determine file size.")
                    End If
                    FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                    OKToProceed = False
                End If
            End If
        End If

        If OKToProceed Then
            MemPos = GetMemoryOffsetFromApp(FeatureNum)
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Key ML       = " & CommonStrings.ToSTR(MemPos) & ", " & Convert.ToString(MemPos, 16).ToUpper() & "h")
            End If
            If MemPos = 0 Then
                FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                OKToProceed = False
            End If
        End If

        If OKToProceed Then
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumTorneviaData
                    AppVerStr = "10"
                    AppVerRun = 1
                Case Else
                    AppVerStr = Format(COMMON.GetAppNumber(""), "00")
                    AppVerRun = COMMON.GetAppVersion("")
            End Select
            For VerByte = 1 To 3
                keyFile.FilePos = (MemPos + VerByte - 1) * keyFile.TypeSize(17)
                keyData = keyFile.ReadByte()
                If 0 <> keyData.Status Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Error getting byte #" & CommonStrings.ToSTR(VerByte) & " from version: " & StatusCode(keyData.Status))
                    End If
                    FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
                    OKToProceed = False
                    Exit For
                End If
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Ver byte #" & CommonStrings.ToSTR(VerByte) & "  = " & Convert.ToChar(keyData.Long) & ", " & CommonStrings.ToSTR(keyData.Long))
                End If
                AppVerStr &= Convert.ToChar(keyData.Long)
            Next
        End If

        If OKToProceed Then
            AppVerVal = COMMON.GetAppVersion(AppVerStr) + 0.001
            If AppVerVal < AppVerRun Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  *** Version Error ***")
                    PrintLine(FileNum, "  AppVerVal    = " & CommonStrings.ToSTR(AppVerVal))
                    PrintLine(FileNum, "  AppVerStr    = " & AppVerStr)
                    PrintLine(FileNum, "  AppVerRun    = " & CommonStrings.ToSTR(AppVerRun))
                End If
                OrigAppVerVal = AppVerVal
                AutoUpgradeKey(keyFile, FeatureNum, AppVerVal, KeyID, FileNum)
                If AppVerVal < AppVerRun Then
                    FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorWrongVersion
                    OKToProceed = False
                Else
                    If FeatureNum = aftHASPProdNumEnum.aftHASPProdNumFathom Then
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Trying to Upgrade Modules")
                        End If
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, aftHASPProdNumEnum.aftHASPProdNumFthGSC, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, aftHASPProdNumEnum.aftHASPProdNumFthXTS, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, aftHASPProdNumEnum.aftHASPProdNumFthSSL, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, aftHASPProdNumEnum.aftHASPProdNumFthAPS, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, aftHASPProdNumEnum.aftHASPProdNumFthANS, UpgradeVer, KeyID, FileNum)
                    ElseIf FeatureNum = aftHASPProdNumEnum.aftHASPProdNumArrow Then
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Trying to Upgrade Modules")
                        End If
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, aftHASPProdNumEnum.aftHASPProdNumAroGSC, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, aftHASPProdNumEnum.aftHASPProdNumAroAPS, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, aftHASPProdNumEnum.aftHASPProdNumAroANS, UpgradeVer, KeyID, FileNum)
                    ElseIf FeatureNum = aftHASPProdNumEnum.aftHASPProdNumImpulse Then
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Trying to Upgrade Modules")
                        End If
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, aftHASPProdNumEnum.aftHASPProdNumImpSSL, UpgradeVer, KeyID, FileNum)
                    End If
                End If
            End If
        End If

        If OKToProceed Then
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Getting encrypted information.")
            End If
            EncryptPos = MemPos + 10
            EncryptStr = GetAppEncryptString(FeatureNum)
            DecryptUSBKeyMemory(EncryptPos, EncryptStr, haspKey, keyFile, DecryptedStr, ReturnError)
            If Not String.IsNullOrEmpty(ReturnError) Then
                If AppVerVal > AppVerRun Then
                    EncryptStr = EncryptStr.Substring(0, 3) & AppVerStr.Substring(AppVerStr.Length - 3)
                    DecryptUSBKeyMemory(EncryptPos, EncryptStr, haspKey, keyFile, DecryptedStr, ReturnError)
                    If GlobalMod.DebugTokens And String.IsNullOrEmpty(ReturnError) Then
                        PrintLine(FileNum, "  Profile for higher version.")
                    End If
                End If
            End If
            If Not String.IsNullOrEmpty(ReturnError) Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Error - Encryption profile invalid.")
                    PrintLine(FileNum, "  ReturnError = " & ReturnError)
                End If
                FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorInvalidEncrypt
                OKToProceed = False
            ElseIf GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Encryption profile matches.")
            End If
        End If

        If OKToProceed And CheckType = 0 And GetKeyInfo Then
            If KeyType = GlobalMod.aftHASPKeyType.aftHASPKeyTypeMax Or KeyType = GlobalMod.aftHASPKeyType.aftHASPKeyTypeTime Then
                MaxUsers = 1
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Max Users    = " & CommonStrings.ToSTR(MaxUsers) & "  (stand-alone)")
                End If
            Else
                keyData = haspKey.GetSessionInfo(haspKey.SessionInfo)
                If Not (keyData.Status = 0) Or keyData Is Nothing Then
                    MaxUsers = -1
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Error getting Max Users")
                    End If
                Else
                    xmlDoc = New XmlDocument()
                    xmlDoc.LoadXml(keyData.String)
                    xmlNodes = xmlDoc.SelectNodes("hasp_info/feature/maxlogins")
                    If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                        MaxUsers = 1
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Max Users    = " & CommonStrings.ToSTR(MaxUsers) & "  (error)")
                        End If
                    Else
                        MaxUsers = CInt(xmlNodes.Item(0).InnerText)
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Max Users    = " & CommonStrings.ToSTR(MaxUsers) & "  (network)")
                        End If
                    End If
                    If haspKey.HasLegacy() Then
                        keyLegacy = haspKey.GetLegacy()
                        If keyLegacy Is Nothing Then
                            If GlobalMod.DebugTokens Then
                                PrintLine(FileNum, "  Legacy Obj   = Failed")
                            End If
                        ElseIf Not keyLegacy.IsLoggedIn() Then
                            If GlobalMod.DebugTokens Then
                                PrintLine(FileNum, "  Legacy Obj   = Not Logged in")
                            End If
                        Else
                            Status = keyLegacy.SetIdleTime(CShort(GlobalMod.USBNetworkIdleTimeMin))
                            If Status <> 0 Then
                                If GlobalMod.DebugTokens Then
                                    PrintLine(FileNum, "  Legacy Obj   = OK")
                                    PrintLine(FileNum, "  Idletime Set = Failed")
                                End If
                            ElseIf GlobalMod.DebugTokens Then
                                PrintLine(FileNum, "  Legacy Obj   = OK")
                                PrintLine(FileNum, "  Idletime Set = " & CommonStrings.ToSTR(GlobalMod.USBNetworkIdleTimeMin))
                            End If
                        End If
                    ElseIf GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Legacy Obj   = False")
                    End If
                End If
            End If
        End If

        If OKToProceed And GetKeyInfo Then
            If KeyType = GlobalMod.aftHASPKeyType.aftHASPKeyTypeMax And CheckType = 0 And FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorNone Then
                Select Case FeatureNum
                    Case aftHASPProdNumEnum.aftHASPProdNumFathom, aftHASPProdNumEnum.aftHASPProdNumArrow, aftHASPProdNumEnum.aftHASPProdNumImpulse, aftHASPProdNumEnum.aftHASPProdNumMercury, aftHASPProdNumEnum.aftHASPProdNumTitan, aftHASPProdNumEnum.aftHASPProdNumXStream
                        If COMMON.IsPrevAppRunning() Then
                            COMMON.ShowMessage("Another instance of " & GlobalMod.AFTAppName & " is running. Only one can be run with a USB key.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing)
                            FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorAlreadyRunning
                        End If
                End Select
            End If

            If Not (KeyType = GlobalMod.aftHASPKeyType.aftHASPKeyTypeMax) And Not (KeyType = GlobalMod.aftHASPKeyType.aftHASPKeyTypeTime) And (CheckType = 0 Or CheckType = 2) And FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorFeatureNotAvailable Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Checkin In Use Status")
                End If
                CheckForKeyInUse(FeatureNum, AppVerStr, InUseInfo, NumUsersStr, InUseError)
                If InUseError = 0 Then
                    If CommonNumbers.CInteger(NumUsersStr, False) = 0 Then
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  No users found on the key")
                        End If
                    ElseIf CommonNumbers.CInteger(NumUsersStr, False) = 255 Then
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  No license found on the key")
                        End If
                    Else
                        InUseVerVal = CommonNumbers.CSingle(CommonNumbers.CDecimalRead(AppVerStr), False, False)
                        If FeatureNum = aftHASPProdNumEnum.aftHASPProdNumTorneviaData Then
                            If InUseVerVal >= 1 Then
                                FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorInUse
                            End If
                        Else
                            If InUseVerVal >= COMMON.GetAppVersion("") - 0.001 Then
                                FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorInUse
                            End If
                        End If
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Num Users    = " & NumUsersStr)
                            PrintLine(FileNum, "  Ver String   = " & AppVerStr)
                            PrintLine(FileNum, "  Ver Value    = " & CommonStrings.ToSTR(InUseVerVal))
                            PrintLine(FileNum, "  FeatureError = " & CommonStrings.ToSTR(FeatureError))
                        End If
                    End If
                ElseIf GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  In Use Error = " & CommonStrings.ToSTR(InUseError))
                End If
            End If
        ElseIf Not OKToProceed And FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorNone Then
            FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorGeneralKeyReading
        End If

        If FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorNone And CheckType = 0 Then
            Select Case FeatureNum
                Case aftHASPProdNumEnum.aftHASPProdNumFathom
                    haspKeyProduct = haspKey
                Case aftHASPProdNumEnum.aftHASPProdNumFthGSC
                    haspKeyGSC = haspKey
                Case aftHASPProdNumEnum.aftHASPProdNumFthXTS
                    haspKeyXTS = haspKey
                Case aftHASPProdNumEnum.aftHASPProdNumFthSSL
                    haspKeySSL = haspKey
                Case aftHASPProdNumEnum.aftHASPProdNumFthAPS
                    haspKeyAPS = haspKey
                Case aftHASPProdNumEnum.aftHASPProdNumFthANS
                    haspKeyANS = haspKey
                Case aftHASPProdNumEnum.aftHASPProdNumTorneviaData
                    haspKeyTorneviaData = haspKey
            End Select
        ElseIf CheckType = 2 Then
            Status = haspKey.Logout()
            If GlobalMod.DebugTokens Then
                If Status = 0 Then
                    PrintLine(FileNum, "Logout of feature OK")
                Else
                    PrintLine(FileNum, "Logout of feature ERROR = " & CommonStrings.ToSTR(Status))
                End If
            End If
        ElseIf CheckType = 0 Then
            Status = haspKey.Logout()
        End If

        If FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorNone Then
            CheckStatus = CopyControl.cccheckEnum.cccheckTokenFound
        ElseIf FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorWrongVersion Then
            CheckStatus = CopyControl.cccheckEnum.cccheckWrongVersion
        ElseIf FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorKeyIDMismatch Then
            CheckStatus = CopyControl.cccheckEnum.cccheckUSBKeyChanged
        ElseIf FeatureError = GlobalMod.aftHASPErrorEnum.aftHASPErrorInUse Then
            CheckStatus = CopyControl.cccheckEnum.cccheckExceededUsers
            ReturnMessage = "A USB key could be found but all licenses may be in use. Please try again later."
        Else
            CheckStatus = CopyControl.cccheckEnum.cccheckNoToken
        End If
        USBKeyErrorCode = FeatureError

        If GlobalMod.DebugTokens Then
            PrintLine(FileNum, "  OKToProceed  = " & CommonStrings.ToSTR(OKToProceed))
            PrintLine(FileNum, "  FeatureError = " & CommonStrings.ToSTR(FeatureError))
            PrintLine(FileNum, "  Returning CheckStatus = " & CommonStrings.ToSTR(CheckStatus))
            FileClose(FileNum)
        End If

        If CheckType = 0 And CheckStatus = CopyControl.cccheckEnum.cccheckTokenFound Then
            NumNetUsers = MaxUsers
            ProdSerialNum = KeyID
        Else
            ProdSerialNum = SavedKeyID
        End If

        haspKey = Nothing
        keyFile = Nothing
        keyData = Nothing
        xmlDoc = Nothing
        haspApp = Nothing
    End Sub

End Module
