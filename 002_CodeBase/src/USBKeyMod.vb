' Checks a USB license key through the AKSHASP interop library. It logs into a feature with the
' vendor code, reads the key's memory file one byte at a time, and compares the stored version
' bytes and an encrypted profile with what the running application expects. FindKeyFeature runs
' the per-feature check: GetMemoryOffsetFromApp finds where the product's record sits,
' GetAppEncryptString builds the expected profile text, and DecryptUSBKeyMemory encrypts that text
' on the key and compares it with memory. ShowUSBKeyDiag logs into the default feature, reads the
' key's first status bytes and nethasp.ini, and shows each finding in a report dialog. The key
' objects that FindKeyFeature stores in module fields stay logged in until LogOutFromUSBKey
' releases them, and StatusCode turns library status numbers into readable text.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Module USBKeyMod

    ''' <summary>
    ''' Feature numbers passed to haspApp.FromProgNumFeature, and the keys for the offset,
    ''' profile-code and display-name lookups below. Not every member appears in each lookup. A
    ''' member missing from GetMemoryOffsetFromApp gets offset 0, which FindKeyFeature treats as a
    ''' read failure.
    ''' </summary>
    Public Enum renveviaHASPProdNumEnum
        renveviaHASPProdNumFathom = 1
        renveviaHASPProdNumFathomStudent = 2
        renveviaHASPProdNumArrow = 6
        renveviaHASPProdNumImpulse = 9
        renveviaHASPProdNumMercury = 11
        renveviaHASPProdNumTitan = 16
        renveviaHASPProdNumXStream = 20

        ''' <summary>
        ''' Module features use their own numeric bands. GetMemoryOffsetFromApp places the CST, GSC
        ''' and XTS modules of each family 16 elements apart, at 800/816/832 and 960/976/992.
        ''' </summary>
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

        ''' <summary>
        ''' These members are declared out of numeric order, which does not matter because each one
        ''' has an explicit value.
        ''' </summary>
        renveviaHASPProdNumTorneviaData = 10
        renveviaHASPProdNumCPViewer = 12
        renveviaHASPProdNumCPAddin = 13
        renveviaHASPProdNumSteamCalc = 8
        renveviaHASPProdNumEUS = 7
    End Enum
    ''' <summary>
    ''' FindKeyFeature treats the Max and Time types as stand-alone with one user and reads
    ''' maxlogins from the session info for the Net types. ShowUSBKeyDiag treats only Max with a
    ''' zero user count as stand-alone.
    ''' </summary>
    Friend Enum renveviaHASPKeyType
        renveviaHASPKeyTypeMax = 0
        renveviaHASPKeyTypeNet10 = 1
        renveviaHASPKeyTypeNet50 = 2
        renveviaHASPKeyTypeNet250 = 3
        renveviaHASPKeyTypeTime = 4
    End Enum
    ''' <summary>
    ''' Result codes set by FindKeyFeature and ShowUSBKeyDiag. ShowUSBKeyDiag gives specific user
    ''' text only to InUse, WrongVersion, CannotFindKey, LoginFailed, InactiveKey, NoUsers and
    ''' CannotParseXMLData. Every other value, None included, gets the generic message.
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


    'Temp variables to store the AKS HASP Objects 
    Private haspKeyCST As AKSHASP.Hasp

    ''' <summary>
    ''' The body is empty and every parameter is ByVal, so a call changes nothing and returns
    ''' nothing to the caller.
    ''' </summary>
    Friend Sub CheckUSBKey_DEAD(CheckType As Integer, FeatureNum As renveviaHASPProdNumEnum, ReturnMessage As String _
                               , CheckStatus As CopyControl.cccheckEnum, USBKeyErrorCode As Integer _
                               , NumNetUsers As Integer, ProdSerialNum As Long)
    End Sub


    ''' <summary>
    ''' Returns True when CheckKeyID matches an entry of the encrypted table. An entry counts only
    ''' when its decrypted ID is numeric and its mirror, decrypted with the second key, equals the
    ''' CRC of the decrypted ID text. The search stops at the first match, or at an entry that
    ''' decrypts to the "LASTKEY" sentinel, and returns False when nothing matches.
    ''' </summary>
    Private Function InvalidKeyList(ByVal CheckKeyID As Long) As Boolean

        Dim CheckMirrorID As Long
        Dim bolOnList As Boolean
        ' NumKeys sets both the array bounds and the loop limit. Index 0 is never filled or read
        ' because the loop starts at 1, so a new entry needs NumKeys raised as well.
        Dim NumKeys As Long = 10
        Dim KeyID() As String
        Dim KeyMirror() As String
        Dim tempKID As Long
        Dim tempKIDMirror As Long
        Dim tmpKeyIDKey As String
        Dim I As Long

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

        ' Each KeyMirror entry pairs with the KeyID at the same index. Both are decrypted in the
        ' same pass, with keys 1 and 2 from Encryp.GetKey.
        For I = 1 To NumKeys
            tmpKeyIDKey = Crypt("D", Encryp.GetKey(1), KeyID(I))
            ' The sentinel lets a table end early. Entries after it are never examined, even if
            ' NumKeys is larger.
            If tmpKeyIDKey = "LASTKEY" Then Exit For
            ' CLong raises an error when the decrypted text is not numeric. This function has no
            ' error handler, so that error reaches the caller.
            tempKID = CLong(tmpKeyIDKey)
            ' The CRC is taken from the decrypted text, not from the Long, so any change in the
            ' text's formatting changes the value the mirror must match.
            CheckMirrorID = GetCRCValue(tmpKeyIDKey)

            tmpKeyIDKey = Crypt("D", Encryp.GetKey(2), KeyMirror(I))
            tempKIDMirror = CLong(tmpKeyIDKey)
            ' Both tests must pass: the mirror check guards the table entry itself, and only then
            ' is the ID compared with the requested one.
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
    ''' Runs the key checks in a fixed order, each gated by OkToProceed. The first failure records a
    ''' KeyError and skips the remaining key steps. The nethasp.ini inspection runs in every case,
    ''' and its RetFlag adds a hint only to the cannot-find/login-failed message. The finished
    ''' report is shown in a modal InfoForm, followed by a shutdown notice; the sub itself does not
    ''' end the application.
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
        ' The builder's capacity of 128 is passed to GetPrivateProfileString as the buffer size,
        ' so profile values longer than that are cut short.
        Dim PrivateProfile As New System.Text.StringBuilder(128)
        ' While this is active, a runtime error in any statement moves on to the next one instead
        ' of leaving the sub. The Nothing and status tests that follow are what steer the flow
        ' after a failed call.
        On Error Resume Next
        Dim OkToProceed As Boolean, NoteString As String = ""


        ErrFlag = 0

        'Open and print to the debug file
        OkToProceed = True : ErrFlag = 0 : FileNum = 0 : KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNone : System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' FileNum stays 0 when debugging is off. Every PrintLine in this sub is guarded by
        ' DebugTokens, so the unopened number is never written to.
        If DebugTokens = True Then
            FileNum = FreeFile()
            FileOpen(FileNum, Common.BuildFilePath("Token.dbg", Common.FileType.Log), OpenMode.Append)
            PrintLine(FileNum, "===== USB Key Diagnostic Checks =====")
        End If

        ' Replaces the module-level haspApp, which FindKeyFeature also uses to look up features.
        haspApp = New AKSHASP.HaspApplication   'Initialize the AKS Objects
        NoteString = GetAppVersionString(0) 'Set the notestring to include the version number of the application

        'First make sure the Interop.AKSHASP.dll file is in the root directory, and give user an error message if not there
        If OkToProceed = True Then
            ' A missing interop DLL sets NoInteropDLL. That code has no message of its own, so the
            ' user sees the generic "problem getting information" text.
            If Not FileExists(BuildFilePath("Interop.AKSHASP.dll")) Then
                NoteString = NoteString + vbCrLf & "Could not find the file: Interop.AKSHASP.dll"
                KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNoInteropDLL
                OkToProceed = False
            End If
        End If

        ' Get the main protection object by its Feature Number 
        If OkToProceed = True Then

            ' Logs into the library's default feature rather than FeatureNum. FeatureNum is used
            ' only later, in CheckForKeyInUse.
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
            ' A nonzero status means the driver or key was not reached. StatusCode turns the
            ' number into text for the report, e.g. 7 gives "Container not found".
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
            ' The KeyInfo query returns XML text in DataObj.String, which the next step parses to
            ' read the key ID.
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
            ' LoadXml raises an error on malformed text. Under Resume Next execution continues, so
            ' the Nothing test below is the only parse check here.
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
            ' A missing haspid node stops the sequence without setting KeyError. With KeyError
            ' still None, the final message is the generic one.
            If xmlNodes Is Nothing Or xmlNodes.Count = 0 Then
                NoteString = NoteString & vbCrLf & "Retry getting the key ID."
                OkToProceed = False
            Else
                NoteString = NoteString & vbCrLf & "Key ID = " & xmlNodes.Item(0).InnerText
            End If

        End If

        ' Opens the key memory file with id 65520, the same id FindKeyFeature uses for its reads.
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
            ' Every read in this module positions the file at element index times
            ' HaspFile.TypeSize(17) and then reads one byte. Here index 0 holds the data version,
            ' which is only reported.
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

        ' The byte at index 2 must be exactly 1. Any other value, e.g. 0, is logged as "INACTIVE
        ' (0)" and sets InactiveKey.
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
        ' The logout and release run whether or not the earlier steps succeeded. The in-use check
        ' below does not use Obj.
        Obj = Nothing

        'Check to see if key in use
        If OkToProceed = True Then
            NoteString = NoteString & vbCrLf & "Checking if the key is being used."

            ' CheckForKeyInUse fills the version text, user text, user count and ErrFlag. A
            ' nonzero ErrFlag is only written to the report and leaves KeyError unchanged.
            CheckForKeyInUse(FeatureNum, TempAppString, TempAppUsers, TempAppID, ErrFlag)
            If ErrFlag <> 0 Then
                NoteString = NoteString & vbCrLf & "Returned error = " & ErrFlag
            Else
                'Process the number of users
                NoteString = NoteString & vbCrLf & "Found version number " + TempAppString
                ' The 0.001 margin absorbs Single rounding when versions are compared. A key
                ' reading 4.9 against a running 5.0 gives 4.9 < 4.999, so WrongVersion; equal
                ' versions pass even if one is stored slightly low.
                TempAppVer = CSingle(CDecimalRead(TempAppString))
                AppVerVal = GetAppVersion() 'Get the current readable version of the program.
                'The number retrieved is only coming back to the first significant digit, so convert to a single.
                'This is a re-calculation of GetAppVersion for the single digit minor version.
                NoteString = NoteString & vbCrLf & "Converted version number " + CStr(TempAppVer)
                NoteString = NoteString & vbCrLf & "Running version number " + CStr(AppVerVal)
                If TempAppVer < AppVerVal - 0.001 Then
                    NoteString = NoteString & vbCrLf & "The key is for a previous version of the application."
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorWrongVersion
                ElseIf CInt(TempAppID) = 0 And USBKeyType = renveviaHASPKeyType.renveviaHASPKeyTypeMax Then
                    NoteString = NoteString & vbCrLf & "This is a stand-alone key with one user."
                ElseIf CInt(TempAppID) = 0 Or CInt(TempAppID) = 255 Then
                    NoteString = NoteString & vbCrLf & "The key does not have any users licensed."
                    KeyError = renveviaHASPErrorEnum.renveviaHASPErrorNoUsers
                Else
                    ' When a key of the right version has a real user count and no earlier error
                    ' is set, reaching this point is reported as every license being in use.
                    If TempAppVer >= AppVerVal - 0.001 Then
                        NoteString = NoteString & vbCrLf & "There are " & CInt(TempAppID) & " users licensed."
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
        ' RetValue keeps its initial value unless an IP address is parsed. The server-name check
        ' tests it with EmptyString to see whether both entries are set.
        Dim RetValue As String = EMPTY_VALUE
        Dim RetError1 As String = EMPTY_VALUE

        'Set the Key File path and variables
        Dim FileName As String = BuildFilePath("nethasp.ini")
        ' RetFlag codes: 1 means no file, 2 means the default address was returned, 3 means the
        ' placeholder text is still there, 4 means both name and address are set, 5 means the name
        ' is longer than 7 characters.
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
                ' The raw profile value is passed through ReadMod.GetStringData twice, each pass
                ' working on the previous result, and the final piece is trimmed before it is
                ' reported.
                ReadMod.GetStringData(PrivateProfile.ToString, 1, 1, RetValue, ErrFlag)
                PrivateProfile.Clear()
                PrivateProfile.Append(RetValue)
                ReadMod.GetStringData(PrivateProfile.ToString, 1, 2, RetValue, ErrFlag)
                RetValue = Trim(RetValue)
                NoteString = NoteString & vbCrLf & "The server IP address is set to " & RetValue & " in the NetHasp.ini file."
            End If

            'Get the Network Name
            GetPrivateProfileString("NH_TCPIP", "NH_SERVER_NAME", "EMPTY", PrivateProfile, PrivateProfile.Capacity, FileName)
            ' The name check runs whether or not an address was found. The default "EMPTY" and the
            ' "<Addr1>" placeholder both mean no name is set.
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
                    NoteString = NoteString & vbCrLf & "Both the server name and IP address should NOT be set in the NetHasp.ini file."
                    NoteString = NoteString & vbCrLf & "It is recommended to only use the IP address."
                    RetFlag = 4
                ElseIf Len(RetError1) > 7 Then
                    NoteString = NoteString & vbCrLf & "The server name is more than 7 characters."
                    RetFlag = 5
                End If

            End If
        End If

        ' The step-by-step report goes to the debug file before the user message is built.
        If DebugTokens = True Then PrintLine(FileNum, NoteString)

        'Setup the message
        If KeyError = renveviaHASPErrorEnum.renveviaHASPErrorInUse Then
            ' CannotFindKey and LoginFailed get the long help text plus the nethasp.ini hint
            ' selected by RetFlag. NoInteropDLL, CannotGetKeyInfo, GeneralKeyReading and None all
            ' fall through to the final generic text.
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
            ' This is the only place RetFlag is used. For other errors the ini findings appear
            ' only in the diagnostic details.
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

        ' The user message is placed above a divider, and the step-by-step notes follow it as the
        ' details section.
        NoteString = errMessage & vbCrLf & vbCrLf & "========================================" & vbCrLf & "Diagnostic Details" & vbCrLf & vbCrLf & NoteString
        System.Windows.Forms.Cursor.Current = Cursors.Default    'Reset cursor to waiting or default
        ' LoadingForm is closed before the modal dialog so it does not stay on screen behind the
        ' report.
        LoadingForm.Close()

        If DebugTokens = True Then
            PrintLine(FileNum, " " & errMessage)
            PrintLine(FileNum, "Message given: " & errMessage)
            PrintLine(FileNum, "===== Done With USB Key Diagnostic Checks =====")
            FileClose(FileNum)
        End If

        ' InfoForm is filled from NoteString, whose line breaks become separate list entries.
        Dim DiagForm As New InfoForm
        With DiagForm
            .HelpTopic = 0
            .Text = "USB Key Diagnostics"
            .LBL_Header.Text = ""
            AddStringArrayToListBox(.LST_Info, NoteString, True)  'Show as a tree structure due to carriage returns and tabs.
            .ShowFormCenterScreen()
            .HideHelp()
            .ShowData()
            ' ShowDialog blocks until the user closes the report. Only then does the shutdown
            ' notice appear.
            .ShowDialog()
        End With

        ' The sub ends after this message box; closing the application is left to the caller.
        MsgBox(AFTAppName & " will now shut down.", MsgBoxStyle.Critical, AFTAppName)


    End Sub

    ''' <summary>
    ''' Runs one feature's checks in sequence: login, open memory, file size, offset, version bytes,
    ''' version compare, then the encrypted profile. IsError stays True while every step succeeds,
    ''' and the first failure sets it to False together with a FeatureError code, so each later
    ''' block is skipped. The user-count block at the end depends only on CheckType and runs
    ''' whatever the earlier result.
    ''' </summary>
    Private Sub FindKeyFeature(ByVal CheckType As Integer, ByVal FeatureNum As renveviaHASPProdNumEnum, ByVal FileNum As Integer, ByVal LocalKeyType As renveviaHASPKeyType, ByVal LocalNumUsers As Integer, ByVal FeatureError As renveviaHASPErrorEnum)
        'CheckType specifies the type of check that is occuring:
        '   0=General full check, 1=Periodic Check, 2=Initial check that key exists

        Dim KeyObj As AKSHASP.Hasp = Nothing, Tempstr As String, AppNumStr As String, DataObj As AKSHASP.HaspData, tempLoc As Long
        Dim Feature As AKSHASP.HaspFeature, xmlDoc As System.Xml.XmlDocument, xmlNodes As System.Xml.XmlNodeList
        Dim Status As Long, HaspFile As AKSHASP.HaspFile = Nothing

        Dim IsError As Boolean, AppVerVal As Single, AppVerFile As Single

        Dim ReturnString As String = "", ReturnError As String = "", EncryptString As String = ""
        ' Outside EXE_Mode there is no error handler, so a library or XML error propagates to the
        ' caller instead of being skipped.
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        IsError = True : AppNumStr = ""

        'Get the Fathom feature 
        'Get the main protection object by its Feature Number 
        If DebugTokens = True Then PrintLine(FileNum, "  Looking for feature #" & FeatureNum & ".")

        ' SetOptions is called with 8192 and 0, and its status is only logged; a nonzero result
        ' does not stop the check.
        Feature = haspApp.FromProgNumFeature(FeatureNum)        'This is the Fathom Feature or ModuleFeature
        Status = Feature.SetOptions(8192, 0)
        If DebugTokens = True Then PrintLine(FileNum, "  SetOptions = " & Status)

        KeyObj = haspApp.Hasp(Feature)

        'Set the global variable
        If CheckType = 0 Then

            Select Case FeatureNum 'Store HaspKey for the Product Key or the module
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    haspKeyTorneviaData = KeyObj
                Case Else
                    haspKeyProduct = KeyObj
            End Select

        End If

        ' Login failure means this feature is not on the key or not reachable, and sets
        ' FeatureNotAvailable.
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

            ' Memory file id 65520 is the same one ShowUSBKeyDiag reads its status bytes from.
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
            ' Only the status of the size query is checked. The size value itself is not used.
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
                ' AppNumStr starts with a two-digit product number: "10" for the data feature,
                ' otherwise GetAppNumber padded with "00", e.g. 1 becomes "01". The three version
                ' bytes read below are appended to it as characters.
                Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
                    AppNumStr = "10"
                    AppVerVal = 1
                Case Else
                    AppNumStr = Format(GetAppNumber(), "00")
                    AppVerVal = GetAppVersion()
            End Select
            For I = 1 To 3
                ' Reads elements tempLoc to tempLoc+2. For renveviaHASPProdNumFathom (offset 16)
                ' that is 16, 17 and 18. Each byte value becomes a character through Chr, so bytes
                ' 53, 50 and 48 would append "520".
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

            ' The encrypted profile is stored 10 elements after the version record, e.g. starting
            ' at 26 for offset 16. Together with the 16-element spacing of most offsets, this
            ' leaves room for a six-character profile.
            tempLoc = tempLoc + 10
            EncryptString = GetAppEncryptString(FeatureNum)

            DecryptUSBKeyMemory(tempLoc, EncryptString, KeyObj, HaspFile, ReturnString:=ReturnString, ReturnError:=ReturnError)

            ' When the key holds a newer version, the expected profile is rebuilt from the first
            ' three characters (the product code) plus the last three characters of AppNumStr,
            ' which are the version bytes read from the key, and compared again.
            If Len(ReturnError) > 0 Then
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

        ' For the Max and Time key types the user count is fixed at 1. Other types read maxlogins
        ' from the session-info XML; a missing node gives 1 and a failed query gives -1.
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
                        ' CInt raises an error when the node text is not numeric. Outside EXE_Mode
                        ' that error leaves the sub.
                        LocalNumUsers = CInt(xmlNodes.Item(0).InnerText)
                        If DebugTokens = True Then PrintLine(FileNum, "  Max Users   = " & LocalNumUsers & "  (network)")
                    End If
                End If

            End If

        End If

        ' Only the local references are released, and no logout happens here. An object stored in
        ' haspKeyProduct or haspKeyTorneviaData stays logged in until LogOutFromUSBKey.
        KeyObj = Nothing : HaspFile = Nothing : DataObj = Nothing : xmlDoc = Nothing

    End Sub
    ''' <summary>
    ''' Builds the profile text expected on the key: a three-letter code for the feature followed by
    ''' three version characters. A feature missing from the Select, e.g. renveviaHASPProdNumFthSSL,
    ''' keeps an empty code, so the result is just the three version characters.
    ''' </summary>
    Private Function GetAppEncryptString(ByVal AppNum As renveviaHASPProdNumEnum) As String

        Dim AppName As String = ""
        Dim AppVersionStr As String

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

        ' The data feature uses the fixed version text "010". Every other feature takes characters
        ' 3 to 5 of GlobalMod.AppVersion, so "01234" gives "234" and renveviaHASPProdNumMercury
        ' gives "Mrc234".
        If AppNum = renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData Then
            AppVersionStr = "010"
        Else
            AppVersionStr = Mid(GlobalMod.AppVersion, 3, 3)
        End If

        GetAppEncryptString = AppName & AppVersionStr

    End Function

    ''' <summary>
    ''' Checks the key's stored profile: the expected text is encrypted on the key, the first
    ''' Len(EncryptString) bytes are compared with memory from StartLoc on, and the collection is
    ''' then decrypted to return the plain text. An empty ReturnError is the only success signal. It
    ''' starts as a non-empty message, so every early exit leaves an explanation for the caller to
    ''' log.
    ''' </summary>
    Private Sub DecryptUSBKeyMemory(ByVal StartLoc As Long, ByVal EncryptString As String _
                                    , ByVal Key As AKSHASP.Hasp, ByVal file As AKSHASP.HaspFile _
                                    , ByRef ReturnString As String, ByRef ReturnError As String)
        'This encrypts the USB key and then compares the encrypted string with the key memory

        Dim I As Long, tempKeyProfile As AKSHASP.HaspCollection, Status As Long
        Dim tempLen As Long, tempLoc As Long, DataObj As AKSHASP.HaspData

        ReturnError = "Key profile check did not complete" : ReturnString = ""
        tempLen = Len(EncryptString)

        ' A new HaspApplication is created only to obtain an empty byte collection. If that fails,
        ' the sub exits with its own error text.
        tempKeyProfile = (New AKSHASP.HaspApplication).Collection
        If tempKeyProfile Is Nothing Then
            ReturnError = "Failed to get HaspCollection object"
            Exit Sub
        End If
        With tempKeyProfile
            .Clear()
            For I = 1 To tempLen
                ' Each character becomes one byte through AscB, so the collection holds exactly
                ' one entry per character of the profile text.
                .Add(AscB(CChar(VB.Mid(EncryptString, CInt(I), 1))))
            Next I
        End With

        'Fill memory with spaces
        If tempKeyProfile.Count < 16 Then
            For I = tempKeyProfile.Count + 1 To 16
                tempKeyProfile.Add(AscB(CChar(" ")))
            Next I
        End If
        ' Encrypt works in place on the key, so from here on the collection holds cipher bytes and
        ' the loop compares them with what is stored in memory.
        Status = Key.Encrypt(tempKeyProfile)
        If Status <> 0 Then
            ReturnError = "Error encrypting key information: " & StatusCode(Status)
            Exit Sub
        End If

        'Loop through each character
        For I = 0 To tempLen - 1
            tempLoc = StartLoc + I
            file.FilePos = (tempLoc) * file.TypeSize(17)
            DataObj = file.ReadByte  'READ BYTE ONLY WORKS!!! WOW!
            If DataObj.Status <> 0 Then
                ReturnError = "Error getting byte #" & CStr(I)
                Exit Sub
            End If

            'Test for validity
            If tempKeyProfile.Item(I) <> DataObj.Byte Then
                ' The first mismatching position ends the check, so the text reports that index
                ' and skips the decrypt step.
                ReturnError = "Key string fails to match @ pos " & I
                Exit Sub
            End If
        Next I

        ' Decrypting in place restores the original bytes, which are then converted back to
        ' characters for ReturnString.
        Status = Key.Decrypt(tempKeyProfile)
        If Status <> 0 Then
            ReturnError = "Error decrypting key information: " & StatusCode(Status)
            Exit Sub
        End If

        ReturnString = ""
        For I = 0 To tempLen - 1
            ReturnString = ReturnString & VB.Chr(tempKeyProfile.Item(I))
        Next I
        ' Clearing ReturnError is what marks success. FindKeyFeature tests only its length.
        ReturnError = ""

        tempKeyProfile = Nothing : DataObj = Nothing

    End Sub
    ''' <summary>
    ''' Gives the element index of each product's record in key memory: three version bytes at the
    ''' offset and the encrypted profile from offset+10. Any feature not listed returns 0, which
    ''' callers treat as having no record. Index 0 itself belongs to the status bytes that
    ''' ShowUSBKeyDiag reads at 0 and 2.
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

            Case Else
                Return 0

        End Select

    End Function
    ''' <summary>
    ''' Logs out each stored key object that is set. Statuses are only written to the debug file,
    ''' and the fields are not set to Nothing, so a later call will call Logout on the same objects
    ''' again.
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
    ''' Converts a library status number into readable text. A value with no Case leaves the
    ''' function result empty, and the final line turns it into "Unknown Status (n).". Str puts a
    ''' leading space before a non-negative number, so 42 gives "Unknown Status ( 42).".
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
        If Len(StatusCode) = 0 Then StatusCode = "Unknown Status (" & Str(Status) & ")."

    End Function

    ''' <summary>
    ''' Returns the fixed vendor code string passed to every Login call in this module. The Static
    ''' local is reassigned on each read, so the value never changes.
    ''' </summary>
    Private ReadOnly Property vendorCode As String
        Get
            Static CodeText As String
            CodeText = "<HASP_VENDOR_CODE>"
            Return CodeText
        End Get
    End Property

    ''' <summary>
    ''' Gives the display name for a feature number. Members without a Case, e.g.
    ''' renveviaHASPProdNumXStream, renveviaHASPProdNumFathomStudent and renveviaHASPProdNumImpPFA,
    ''' return "N/A". AppNum is ByRef but is only read.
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
