Imports System.Xml

Partial Module USBKeyMod

    Friend Sub LogIntoUSBKey(ByRef CheckType As Integer, ByRef FeatureNum As renveviaHASPProdNumEnum, ByRef ReturnMessage As String, ByRef CheckStatus As CopyControl.cccheckEnum, ByRef USBKeyErrorCode As Integer, ByRef KeyType As USBKeyMod.renveviaHASPKeyType, ByRef NumNetUsers As Integer, ByRef ProdSerialNum As Integer, ByRef GetKeyInfo As Boolean)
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
        Dim FeatureError As USBKeyMod.renveviaHASPErrorEnum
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
            FileOpen(FileNum, Common.BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
            PrintLine(FileNum, "  In LogIntoUSBKey")
            FileClose(FileNum)
        End If

        If CheckType = 0 Then
            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow, renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury, renveviaHASPProdNumEnum.renveviaHASPProdNumTitan, renveviaHASPProdNumEnum.renveviaHASPProdNumXStream
                    USBKeyID = 0
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC, renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC
                    USBKeyIDGST = 0
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroXTS
                    USBKeyIDXTS = 0
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL, renveviaHASPProdNumEnum.renveviaHASPProdNumImpSSL
                    USBKeyIDSSL = 0
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumImpPFA
                    USBKeyIDPFA = 0
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthAPS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroAPS
                    USBKeyIDAPS = 0
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthANS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroANS
                    USBKeyIDANS = 0
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    USBKeyIDCPData = 0
            End Select
        Else
            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow, renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury, renveviaHASPProdNumEnum.renveviaHASPProdNumTitan, renveviaHASPProdNumEnum.renveviaHASPProdNumXStream
                    SavedKeyID = USBKeyID
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC, renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC
                    SavedKeyID = USBKeyIDGST
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroXTS
                    SavedKeyID = USBKeyIDXTS
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL, renveviaHASPProdNumEnum.renveviaHASPProdNumImpSSL
                    SavedKeyID = USBKeyIDSSL
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumImpPFA
                    SavedKeyID = USBKeyIDPFA
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthAPS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroAPS
                    SavedKeyID = USBKeyIDAPS
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthANS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroANS
                    SavedKeyID = USBKeyIDANS
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    SavedKeyID = USBKeyIDCPData
            End Select
        End If

        FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorNone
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
            FileOpen(FileNum, Common.BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow, renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury, renveviaHASPProdNumEnum.renveviaHASPProdNumTitan, renveviaHASPProdNumEnum.renveviaHASPProdNumXStream
                    PrintLine(FileNum, "===== Looking for the application on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthCST, renveviaHASPProdNumEnum.renveviaHASPProdNumAroCST
                    PrintLine(FileNum, "===== Looking for the CST Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC, renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC
                    PrintLine(FileNum, "===== Looking for the GSC Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroXTS
                    PrintLine(FileNum, "===== Looking for the XTS Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL, renveviaHASPProdNumEnum.renveviaHASPProdNumImpSSL
                    PrintLine(FileNum, "===== Looking for the SSL Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumImpPFA
                    PrintLine(FileNum, "===== Looking for the PFA Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthAPS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroAPS
                    PrintLine(FileNum, "===== Looking for the APS Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthANS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroANS
                    PrintLine(FileNum, "===== Looking for the ANS Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthNSL
                    PrintLine(FileNum, "===== Looking for the NSL Module on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    PrintLine(FileNum, "===== Looking for the Tornevia data on a USB Key =====")
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumEUS, renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc, renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer, renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin
                    PrintLine(FileNum, "===== Looking for the application on a USB Key =====")
            End Select
            PrintLine(FileNum, "  CheckType   = " & CStr(CheckType))
            PrintLine(FileNum, "  FeatureNum  = " & CStr(FeatureNum))
        End If

        haspApp = New AKSHASP.HaspApplication
        OKToProceed = True

        If GlobalMod.DebugTokens Then
            PrintLine(FileNum, "  Looking for feature #" & GlobalMod.ToSTR(FeatureNum) & ".")
        End If

        If CheckType = 0 Or CheckType = 2 Then
            keyFeature = haspApp.FromProgNumFeature(FeatureNum)
            Status = CInt(keyFeature.SetOptions(8192, 0))
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  SetOptions   = " & GlobalMod.ToSTR(Status))
            End If
            haspKey = haspApp.Hasp(keyFeature)
            If haspKey Is Nothing Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Error setting key to Feature.")
                End If
                FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorCannotFindKey
                OKToProceed = False
            End If
        Else
            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom
                    haspKey = haspKeyProduct
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC
                    haspKey = haspKeyGSC
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS
                    haspKey = haspKeyXTS
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL
                    haspKey = haspKeySSL
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthAPS
                    haspKey = haspKeyAPS
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthANS
                    haspKey = haspKeyANS
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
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
                    PrintLine(FileNum, "  Feature #" & GlobalMod.ToSTR(FeatureNum) & " not available: " & StatusCode(Status))
                End If
                FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorFeatureNotAvailable
                OKToProceed = False
            ElseIf GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Feature #" & GlobalMod.ToSTR(FeatureNum) & " OK")
            End If
        ElseIf Not haspKey.IsLoggedIn() Then
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Feature #" & GlobalMod.ToSTR(FeatureNum) & " not logged in: " & StatusCode(Status))
            End If
            FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorFeatureNotAvailable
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
                    FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorCannotGetKeyInfo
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
                    FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorCannotParseXMLData
                    OKToProceed = False
                Else
                    KeyID = CInt(xmlNodes.Item(0).InnerText)
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Read Key ID  = " & GlobalMod.ToSTR(KeyID))
                        PrintLine(FileNum, "  Saved Key ID = " & GlobalMod.ToSTR(SavedKeyID))
                    End If
                    If CheckType = 0 Then
                        Select Case FeatureNum
                            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow, renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury, renveviaHASPProdNumEnum.renveviaHASPProdNumTitan, renveviaHASPProdNumEnum.renveviaHASPProdNumXStream
                                USBKeyID = KeyID
                            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC, renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC
                                USBKeyIDGST = KeyID
                            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroXTS
                                USBKeyIDXTS = KeyID
                            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL, renveviaHASPProdNumEnum.renveviaHASPProdNumImpSSL
                                USBKeyIDSSL = KeyID
                            Case renveviaHASPProdNumEnum.renveviaHASPProdNumImpPFA
                                USBKeyIDPFA = KeyID
                            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthAPS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroAPS
                                USBKeyIDAPS = KeyID
                            Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthANS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroANS
                                USBKeyIDANS = KeyID
                            Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                                USBKeyIDCPData = KeyID
                        End Select
                    ElseIf CheckType <> 2 Then
                        If Not (KeyID = SavedKeyID) And SavedKeyID > 0 Then
                            FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorKeyIDMismatch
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
                    If GlobalMod.ToUpperAFT(KeyTypeStr).Trim() = "UNLIMITED" Then
                        MaxUsers = 250
                    Else
                        MaxUsers = CInt(KeyTypeStr)
                    End If
                    If MaxUsers = 0 Then
                        xmlNodes = xmlDoc.SelectNodes("hasp_info/keyspec/keycaps/rtc")
                        If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                            KeyType = USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeMax
                        Else
                            KeyType = USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeTime
                        End If
                    ElseIf MaxUsers = 10 Then
                        KeyType = USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeNet10
                    ElseIf MaxUsers = 50 Then
                        KeyType = USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeNet50
                    Else
                        KeyType = USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeNet250
                    End If
                    If GlobalMod.DebugTokens Then
                        Select Case KeyType
                            Case USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeMax
                                PrintLine(FileNum, "  Key Type     = single user stand-alone key")
                            Case USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeTime
                                PrintLine(FileNum, "  Key Type     = time-limited, stand-alone key")
                            Case Else
                                PrintLine(FileNum, "  Key Type     = " & GlobalMod.ToSTR(MaxUsers) & " user network key")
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
                    FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    OKToProceed = False
                End If
            End If

            If OKToProceed Then
                MemPos = 0
                keyFile.FilePos = MemPos * keyFile.TypeSize(17)
                keyData = keyFile.ReadByte()
                If 0 <> keyData.Status Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Error getting byte #" & GlobalMod.ToSTR(MemPos) & " from key data version: " & StatusCode(keyData.Status))
                    End If
                    FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    OKToProceed = False
                Else
                    KeyDataVersion = keyData.Integer
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Key Data     = " & GlobalMod.ToSTR(KeyDataVersion))
                    End If
                End If
            End If

            If OKToProceed Then
                MemPos = 2
                keyFile.FilePos = MemPos * keyFile.TypeSize(17)
                keyData = keyFile.ReadByte()
                If 0 <> keyData.Status Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Error getting byte #" & GlobalMod.ToSTR(MemPos) & " from active status: " & StatusCode(keyData.Status))
                    End If
                    FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    OKToProceed = False
                Else
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Key Status   = " & GlobalMod.ToSTR(keyData.Integer))
                    End If
                    If keyData.Integer <> 1 Then
                        FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorInactiveKey
                        OKToProceed = False
                    End If
                End If
            End If

            If OKToProceed And CheckType = 0 And KeyDataVersion >= 2 Then
                KeyIDStr = GlobalMod.ToSTR(KeyID)
                CRCValue = Math.Abs(Common.GetCRCValue(KeyIDStr))
                CRCString = GlobalMod.ToSTR(CRCValue)
                PairIndex = 0
                Do While Not String.IsNullOrEmpty(CRCString)
                    If CRCString.Length = 1 Then
                        IDPairValue = Common.CInteger(CRCString, False)
                        CRCString = ""
                    Else
                        IDPairValue = Common.CInteger(CRCString.Substring(CRCString.Length - 2), False)
                        CRCString = CRCString.Substring(0, CRCString.Length - 2)
                    End If
                    PairIndex += 1
                    If PairIndex <= 6 Then
                        MemPos = 3
                        keyFile.FilePos = (MemPos + PairIndex - 1) * keyFile.TypeSize(17)
                        keyData = keyFile.ReadByte()
                        If 0 <> keyData.Status Then
                            If GlobalMod.DebugTokens Then
                                PrintLine(FileNum, "  Error getting byte #" & GlobalMod.ToSTR(PairIndex) & " from KeyID: " & StatusCode(keyData.Status))
                            End If
                            FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                            OKToProceed = False
                        Else
                            If GlobalMod.DebugTokens Then
                                PrintLine(FileNum, "  ID Pair(" & GlobalMod.ToSTR(PairIndex) & ")   = " & GlobalMod.ToSTR(keyData.Integer) & ", " & GlobalMod.ToSTR(IDPairValue))
                            End If
                            If keyData.Integer <> IDPairValue Then
                                FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorKeyIDInvalid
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
                    Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow, renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury, renveviaHASPProdNumEnum.renveviaHASPProdNumTitan, renveviaHASPProdNumEnum.renveviaHASPProdNumXStream
                        CheckForInvalidKey(haspKey, KeyID, FileNum, OKToProceed)
                    Case renveviaHASPProdNumEnum.renveviaHASPProdNumEUS, renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc, renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer, renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin
                        CheckForInvalidKey(haspKey, KeyID, FileNum, OKToProceed)
                End Select
                If Not OKToProceed Then
                    FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorKeyWiped
                End If
            End If

            xmlDoc = Nothing
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  OKToProceed  = " & GlobalMod.ToSTR(OKToProceed))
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
                FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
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
                    FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    OKToProceed = False
                End If
            End If
        End If

        If OKToProceed Then
            MemPos = GetMemoryOffsetFromApp(FeatureNum)
            If GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Key ML       = " & GlobalMod.ToSTR(MemPos) & ", " & Convert.ToString(MemPos, 16).ToUpper() & "h")
            End If
            If MemPos = 0 Then
                FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                OKToProceed = False
            End If
        End If

        If OKToProceed Then
            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    AppVerStr = "10"
                    AppVerRun = 1
                Case Else
                    AppVerStr = Format(COMMON.GetAppNumber(), "00")
                    AppVerRun = COMMON.GetAppVersion("")
            End Select
            For VerByte = 1 To 3
                keyFile.FilePos = (MemPos + VerByte - 1) * keyFile.TypeSize(17)
                keyData = keyFile.ReadByte()
                If 0 <> keyData.Status Then
                    If GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Error getting byte #" & GlobalMod.ToSTR(VerByte) & " from version: " & StatusCode(keyData.Status))
                    End If
                    FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
                    OKToProceed = False
                    Exit For
                End If
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Ver byte #" & GlobalMod.ToSTR(VerByte) & "  = " & Convert.ToChar(keyData.Long) & ", " & GlobalMod.ToSTR(keyData.Long))
                End If
                AppVerStr &= Convert.ToChar(keyData.Long)
            Next
        End If

        If OKToProceed Then
            AppVerVal = COMMON.GetAppVersion(AppVerStr) + 0.001
            If AppVerVal < AppVerRun Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  *** Version Error ***")
                    PrintLine(FileNum, "  AppVerVal    = " & GlobalMod.ToSTR(AppVerVal))
                    PrintLine(FileNum, "  AppVerStr    = " & AppVerStr)
                    PrintLine(FileNum, "  AppVerRun    = " & GlobalMod.ToSTR(AppVerRun))
                End If
                OrigAppVerVal = AppVerVal
                AutoUpgradeKey(keyFile, FeatureNum, AppVerVal, KeyID, FileNum)
                If AppVerVal < AppVerRun Then
                    FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorWrongVersion
                    OKToProceed = False
                Else
                    If FeatureNum = renveviaHASPProdNumEnum.renveviaHASPProdNumFathom Then
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Trying to Upgrade Modules")
                        End If
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, renveviaHASPProdNumEnum.renveviaHASPProdNumFthAPS, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, renveviaHASPProdNumEnum.renveviaHASPProdNumFthANS, UpgradeVer, KeyID, FileNum)
                    ElseIf FeatureNum = renveviaHASPProdNumEnum.renveviaHASPProdNumArrow Then
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Trying to Upgrade Modules")
                        End If
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, renveviaHASPProdNumEnum.renveviaHASPProdNumAroAPS, UpgradeVer, KeyID, FileNum)
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, renveviaHASPProdNumEnum.renveviaHASPProdNumAroANS, UpgradeVer, KeyID, FileNum)
                    ElseIf FeatureNum = renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse Then
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Trying to Upgrade Modules")
                        End If
                        UpgradeVer = OrigAppVerVal
                        AutoUpgradeKey(keyFile, renveviaHASPProdNumEnum.renveviaHASPProdNumImpSSL, UpgradeVer, KeyID, FileNum)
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
                FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorInvalidEncrypt
                OKToProceed = False
            ElseIf GlobalMod.DebugTokens Then
                PrintLine(FileNum, "  Encryption profile matches.")
            End If
        End If

        If OKToProceed And CheckType = 0 And GetKeyInfo Then
            If KeyType = USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeMax Or KeyType = USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeTime Then
                MaxUsers = 1
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Max Users    = " & GlobalMod.ToSTR(MaxUsers) & "  (stand-alone)")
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
                            PrintLine(FileNum, "  Max Users    = " & GlobalMod.ToSTR(MaxUsers) & "  (error)")
                        End If
                    Else
                        MaxUsers = CInt(xmlNodes.Item(0).InnerText)
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Max Users    = " & GlobalMod.ToSTR(MaxUsers) & "  (network)")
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
                                PrintLine(FileNum, "  Idletime Set = " & GlobalMod.ToSTR(GlobalMod.USBNetworkIdleTimeMin))
                            End If
                        End If
                    ElseIf GlobalMod.DebugTokens Then
                        PrintLine(FileNum, "  Legacy Obj   = False")
                    End If
                End If
            End If
        End If

        If OKToProceed And GetKeyInfo Then
            If KeyType = USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeMax And CheckType = 0 And FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorNone Then
                Select Case FeatureNum
                    Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow, renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury, renveviaHASPProdNumEnum.renveviaHASPProdNumTitan, renveviaHASPProdNumEnum.renveviaHASPProdNumXStream
                        If COMMON.IsPrevAppRunning() Then
                            COMMON.ShowMessage("Another instance of " & GlobalMod.AFTAppName & " is running. Only one can be run with a USB key.", MsgBoxStyle.Exclamation, -1)
                            FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorAlreadyRunning
                        End If
                End Select
            End If

            If Not (KeyType = USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeMax) And Not (KeyType = USBKeyMod.renveviaHASPKeyType.renveviaHASPKeyTypeTime) And (CheckType = 0 Or CheckType = 2) And FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorFeatureNotAvailable Then
                If GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  Checkin In Use Status")
                End If
                CheckForKeyInUse(FeatureNum, AppVerStr, InUseInfo, NumUsersStr, InUseError)
                If InUseError = 0 Then
                    If Common.CInteger(NumUsersStr, False) = 0 Then
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  No users found on the key")
                        End If
                    ElseIf Common.CInteger(NumUsersStr, False) = 255 Then
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  No license found on the key")
                        End If
                    Else
                        InUseVerVal = Common.CSingle(Common.CDecimalRead(AppVerStr), False, False)
                        If FeatureNum = renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData Then
                            If InUseVerVal >= 1 Then
                                FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorInUse
                            End If
                        Else
                            If InUseVerVal >= COMMON.GetAppVersion("") - 0.001 Then
                                FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorInUse
                            End If
                        End If
                        If GlobalMod.DebugTokens Then
                            PrintLine(FileNum, "  Num Users    = " & NumUsersStr)
                            PrintLine(FileNum, "  Ver String   = " & AppVerStr)
                            PrintLine(FileNum, "  Ver Value    = " & GlobalMod.ToSTR(InUseVerVal))
                            PrintLine(FileNum, "  FeatureError = " & GlobalMod.ToSTR(FeatureError))
                        End If
                    End If
                ElseIf GlobalMod.DebugTokens Then
                    PrintLine(FileNum, "  In Use Error = " & GlobalMod.ToSTR(InUseError))
                End If
            End If
        ElseIf Not OKToProceed And FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorNone Then
            FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorGeneralKeyReading
        End If

        If FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorNone And CheckType = 0 Then
            Select Case FeatureNum
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom
                    haspKeyProduct = haspKey
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC
                    haspKeyGSC = haspKey
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS
                    haspKeyXTS = haspKey
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL
                    haspKeySSL = haspKey
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthAPS
                    haspKeyAPS = haspKey
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthANS
                    haspKeyANS = haspKey
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    haspKeyTorneviaData = haspKey
            End Select
        ElseIf CheckType = 2 Then
            Status = haspKey.Logout()
            If GlobalMod.DebugTokens Then
                If Status = 0 Then
                    PrintLine(FileNum, "Logout of feature OK")
                Else
                    PrintLine(FileNum, "Logout of feature ERROR = " & GlobalMod.ToSTR(Status))
                End If
            End If
        ElseIf CheckType = 0 Then
            Status = haspKey.Logout()
        End If

        If FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorNone Then
            CheckStatus = CopyControl.cccheckEnum.cccheckTokenFound
        ElseIf FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorWrongVersion Then
            CheckStatus = CopyControl.cccheckEnum.cccheckWrongVersion
        ElseIf FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorKeyIDMismatch Then
            CheckStatus = CopyControl.cccheckEnum.cccheckUSBKeyChanged
        ElseIf FeatureError = USBKeyMod.renveviaHASPErrorEnum.renveviaHASPErrorInUse Then
            CheckStatus = CopyControl.cccheckEnum.cccheckExceededUsers
            ReturnMessage = "A USB key could be found but all licenses may be in use. Please try again later."
        Else
            CheckStatus = CopyControl.cccheckEnum.cccheckNoToken
        End If
        USBKeyErrorCode = FeatureError

        If GlobalMod.DebugTokens Then
            PrintLine(FileNum, "  OKToProceed  = " & GlobalMod.ToSTR(OKToProceed))
            PrintLine(FileNum, "  FeatureError = " & GlobalMod.ToSTR(FeatureError))
            PrintLine(FileNum, "  Returning CheckStatus = " & GlobalMod.ToSTR(CheckStatus))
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
