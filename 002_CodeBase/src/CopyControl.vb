' Decides whether the application and its fluid-property database are licensed by trying a USB
' key, a CrypKey licence and an eLicense in that order, and records the winning method in shared
' settings such as ProtectionMode, TorneviaProtectionMode and TorneviaStatus. CheckAppProtection
' runs the application check, copies the result to the per-module modes on an initial check, and
' on failure shows a choice dialog and ends the process. CheckTorneviaAvailability first confirms
' the data folder and version file, then calls CheckTorneviaProtection. If a restricted first pass
' finds nothing, both checks retry once with every method. Other helpers rewrite or verify a
' checksummed bypass string, turn character pairs and feature numbers into values, and build
' message text; Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text
Option Explicit On

Imports System.Security.Cryptography
Imports System.IO
Imports CodeBase.Encryp
Imports System.Windows


Module CopyControl

    Dim TimerMessageDisplayed As Boolean

#Region "Protection"

    ''' <summary>
    ''' Result codes that LogIntoUSBKey returns through DiagRes, and only -1 means a usable token
    ''' was found. Members without a value continue from 0, so cccheckNoToken is 1 and the rest run
    ''' up to cccheckExceededUsers at 6. CheckAppProtection reads cccheckExceededUsers and
    ''' cccheckWrongVersion to add a line to its failure message.
    ''' </summary>
    Friend Enum cccheckEnum
        cccheckTokenFound = -1
        cccheckNoDLLFile = 0
        cccheckNoToken
        cccheckWrongToken
        cccheckWrongDLL
        cccheckTokenExpired
        cccheckWrongVersion
        cccheckExceededUsers
        cccheckUSBKeyChanged = 20
        cccheckUnknownTokenError = 99
    End Enum

    ''' <summary>
    ''' Failing here never stops the program. Every failure path sets TorneviaStatus to 0 and shows a
    ''' message, so Tornevia routines are blocked. The folder and version-file checks run before the
    ''' version and licence checks, so those are never reached without data files.
    ''' </summary>
    Friend Sub CheckTorneviaAvailability()
        ' This routine checks if Tornevia physical property files can be accessed
        ' It will not prevent the program from running, but will prevent Tornevia routines from running.
        ' This is used for the demo version so that more realistic images/screenshots etc can be used wihtout
        ' revealing actual fluid values in the distributable files.

        Dim TorneviaPath As String
        Dim TorneviaVerFile As String
        ' Receives CheckTorneviaProtection's ReturnMessage. It starts as an empty string so its
        ' Length can be read safely when no failure text was produced.
        Dim ErrString As String = ""
        Dim Msg As Object

        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then WriteDebugLineToFile("Checking Tornevia protection", 0, "", 1, 0)

        ' Check if Tornevia files can be loaded

        Try

            If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("In CheckTorneviaAvailability, building data path", 0, "", 1, 0)

            ' PathObj(4) holds the configured data folder. An empty string means no folder was
            ' set, and that case is tested on its own before Directory.Exists is asked about it.
            TorneviaPath = PathObj(4).CurrentPath

            ' Only the presence of this version file is tested in this sub, and its contents are
            ' not read here.
            TorneviaVerFile = BuildFilePath("cp_ver.txt", 99, 4)
            If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Directory path = " & TorneviaPath, 0, "", 1, 0)
            If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("File path = " & TorneviaVerFile, 0, "", 1, 0)

            ' Each of the three early exits shows a message, leaves TorneviaStatus at 0 and
            ' returns without calling the version or licence checks.
            If TorneviaPath.Length = 0 Then
                Msg = "Could not find the folder where the Tornevia data files are located."
                Msg = Msg & vbCrLf & vbCrLf & " Please specify a folder in the 'control.aft' file under the 'TorneviaDataPath' keyword and restart " & AFTAppName & "."
                MsgBox(Msg, MsgBoxStyle.Exclamation, AFTAppName)
                TorneviaStatus = 0
                If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Msg = " & Msg, 0, "", 1, 0)
                Exit Sub
            End If
            If Not Directory.Exists(TorneviaPath) Then
                Msg = "Could not find the folder where the Tornevia data files are located."
                Msg = Msg & vbCrLf & vbCrLf & " Please specify a folder in the 'control.aft' file under the 'TorneviaDataPath' keyword and restart " & AFTAppName & "."
                MsgBox(Msg, MsgBoxStyle.Exclamation, AFTAppName)
                TorneviaStatus = 0
                If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Msg = " & Msg, 0, "", 1, 0)
                Exit Sub
            End If
            ' A folder that exists but lacks the version file is treated as a wrong folder, so the
            ' message again points to the TorneviaDataPath setting.
            If Not File.Exists(TorneviaVerFile) Then
                Msg = "Could not find the Tornevia version file where the Tornevia data files are located."
                Msg = Msg & vbCrLf & vbCrLf & " Please specify a folder in the 'control.aft' file under the 'TorneviaDataPath' keyword and restart " & AFTAppName & "."
                MsgBox(Msg, MsgBoxStyle.Exclamation, AFTAppName)
                TorneviaStatus = 0
                If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Msg = " & Msg, 0, "", 1, 0)
                Exit Sub
            End If

        Catch ex As Exception

            ' Any exception raised while the path or file name is built or tested, for example
            ' when PathObj(4) is not set, ends here with the same result as the explicit checks.
            Msg = "There was an error finding the folder where the Tornevia data files are located."
            Msg = Msg & vbCrLf & vbCrLf & " Please specify a folder in the 'control.aft' file under the 'TorneviaDataPath' keyword and restart " & AFTAppName & "."
            MsgBox(Msg, MsgBoxStyle.Exclamation, AFTAppName)
            TorneviaStatus = 0
            If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Msg = " & Msg, 0, "", 1, 0)
            Exit Sub

        End Try

        ' Called only after the folder and the version file have both been found.
        Fluid.CheckTorneviaVersion()

        ' The outcome is read back through the shared TorneviaStatus rather than a return value.
        ' ErrString gets whatever failure text CheckTorneviaProtection chose.
        CheckTorneviaProtection(ErrString, True)

        ' CheckTorneviaProtection sets TorneviaStatus on every path. For any demo it gives 0 only
        ' when DemoType is 2, so the demo message below appears only for demo 2. Outside EXE mode
        ' or in the viewer the status is 1, so no message is shown there.
        If TorneviaStatus = 0 Then
            If DemoType = 0 Then        ' These checks to later versions fail in case we are running in demo 2 or 3
                Msg = "There was a problem obtaining a license for the Tornevia fluid database."
                ' The failure text is placed between the heading and the closing advice only when
                ' the protection check supplied one.
                If ErrString.Length > 0 Then
                    Msg = Msg & vbCrLf & vbCrLf & ErrString & vbCrLf & vbCrLf
                Else
                    Msg = Msg & vbCrLf & vbCrLf
                End If
                Msg = Msg & "You will not be able to access the Tornevia fluid database or run the model until a valid license is found."
            Else
                Msg = "Tornevia property database is only available in Demo Option #1."
                Msg = Msg & vbCrLf & "Please choose an Contoso Fluid."
            End If
            ' The sub returns after the message and does not stop the program. Only routines that
            ' test TorneviaStatus are held back.
            MsgBox(Msg, vbExclamation, AFTAppName)
            If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then WriteDebugLineToFile("Failed getting protection:" & Msg, 0, "", 1, 0)
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Tries USB key, then CrypKey, then eLicense for the Tornevia data product and stops at the
    ''' first that succeeds. Only the local QuietMode, derived from TorneviaStatus, is passed to the
    ''' USB key check.
    ''' </summary>
    Friend Sub CheckTorneviaProtection(ByRef ReturnMessage As String, ByRef QuiteMode As Boolean)
        ' 0 marks an initial quiet check and 1 a non-quiet recheck. The same value goes to all
        ' three checkers and decides whether the retry and user logging happen.
        Dim CheckType As Integer
        Dim QuietMode As Boolean

        Dim token As String = ""

        Dim protype As protectmodeEnum
        Dim uProType As String = "" ' Used only if only checking for crypkey and not other protection means for Tornevia
        Dim eLProType As String = "" ' Used only if only checking for eLicense and not other protection means for Tornevia

        Dim DiagRes As cccheckEnum
        ' AdditinalUsers and TokenProdNumInit are filled by whichever checker runs and are later
        ' passed to AddCurrentUser. If no checker runs they keep their default of 0.
        Dim TokenID As Integer, KeyType As renveviaHASPKeyType, AdditinalUsers As Integer
        Dim TokenProdNumInit As Integer
        Dim KeyRes As Boolean
        Dim KeyMessage As String = "" ' Used only if only checking for crypkey and not other protection means for Tornevia

        Dim eLMessage As String = "" ' Used only if only checking for elicense and not other protection means for Tornevia
        Dim eLRes As Boolean

        Dim out As Integer

        ' The loop runs at most twice. After a failed restricted initial pass both Tornevia
        ' settings are reset to no protection, so on the second pass the first clause of the exit
        ' test is false and the loop ends.
        Do
            ' Reset at the top of each pass so the retry starts with no method found and every
            ' block below can run.
            ReturnMessage = ""
            protype = protectmodeEnum.protectmodeNoProtection
            ' Outside EXE mode, in any demo, or in the viewer, no licence is checked. Demo 2 gets
            ' no Tornevia and every other case gets it.
            If Not EXE_Mode Or DemoType > 0 Or ViewerVersion Then
                If DemoType = 2 Then
                    TorneviaStatus = 0
                Else
                    TorneviaStatus = 1
                End If
                ReturnMessage = ""
                Exit Sub ' Exit successfully
            End If

            ' Clears the VB error object before the checkers run.
            Err.Clear()

            ' TorneviaStatus 1 means an earlier check already succeeded, so this pass is a
            ' non-quiet recheck (CheckType 1). Otherwise it is a quiet initial check (CheckType
            ' 0), the only kind that can loop.
            If TorneviaStatus = 1 Then       ' Used to be 0, but that meant that the app would exit when run from a tornevia model run if the token wasn't present because there weren't enough users
                CheckType = 1
                QuietMode = False
            Else
                CheckType = 0
                QuietMode = True
            End If

            ' The trace file is opened in append mode and closed again around each write, so it is
            ' never held open while a checker runs.
            If DebugTokens Then
                out = FreeFile()
                ' The file number is recorded only when PathObj(5) exists, and the number is
                ' released by FileClose a few lines later.
                If PathObj(5) IsNot Nothing Then PathObj(5).DebugFileNum = out
                FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                PrintLine(out, "Section Written: " & Now())
                PrintLine(out, "===== Checking Tornevia protection =====")
                PrintLine(out, "  CP Chk Type = " & CStr(TorneviaProtectionCheckType))
                PrintLine(out, "  CP ProtMode = " & CStr(TorneviaProtectionMode))
                PrintLine(out, "  Local ProMd = " & CStr(protype))
                PrintLine(out, "  CheckType   = " & CStr(CheckType))
                FileClose(out)
            End If

            ' A method block runs only when three things hold: the check-type setting is
            ' unrestricted or names that method, the mode setting is unrestricted or names it, and
            ' no earlier block has succeeded. For example, TorneviaProtectionCheckType set to
            ' CrypKey skips the USB key and eLicense blocks on the first pass.
            If TorneviaProtectionCheckType = protectmodeEnum.protectmodeNoProtection OrElse TorneviaProtectionCheckType = protectmodeEnum.protectmodeUSBKey Then
                If TorneviaProtectionMode = protectmodeEnum.protectmodeUSBKey OrElse TorneviaProtectionMode = protectmodeEnum.protectmodeNoProtection Then
                    If protype = protectmodeEnum.protectmodeNoProtection Then
                        ' On an initial check QuietMode is True. token receives the USB key
                        ' message, which becomes ReturnMessage when the application itself runs on
                        ' a USB key.
                        LogIntoUSBKey(CheckType, renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData, token, DiagRes, TokenID, KeyType, AdditinalUsers, TokenProdNumInit, QuietMode)
                        If DiagRes = cccheckEnum.cccheckTokenFound Then           ' If using a USB key and not already marked as licensed
                            protype = protectmodeEnum.protectmodeUSBKey
                        End If
                    End If
                End If
            End If

            '********* Crypkey
            If TorneviaProtectionCheckType = protectmodeEnum.protectmodeNoProtection OrElse TorneviaProtectionCheckType = protectmodeEnum.protectmodeCrypKey Then
                If TorneviaProtectionMode = protectmodeEnum.protectmodeCrypKey OrElse TorneviaProtectionMode = protectmodeEnum.protectmodeNoProtection Then
                    If protype = protectmodeEnum.protectmodeNoProtection Then
                        ' Checks the CrypKey licence against the fluid-data product number, while
                        ' the application check passes GetAppNumber instead.
                        KeyRes = CheckCrypKey(CheckType, renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData, KeyMessage, uProType, AdditinalUsers, TokenProdNumInit, "")
                        If KeyRes = True Then           ' If using a key and not already marked as licensed
                            protype = protectmodeEnum.protectmodeCrypKey
                        Else
                            protype = protectmodeEnum.protectmodeNoProtection
                        End If
                    End If
                End If
            End If

            '********* eLicense
            If TorneviaProtectionCheckType = protectmodeEnum.protectmodeNoProtection OrElse TorneviaProtectionCheckType = protectmodeEnum.protectmodeELicense Then
                If TorneviaProtectionMode = protectmodeEnum.protectmodeELicense OrElse TorneviaProtectionMode = protectmodeEnum.protectmodeNoProtection Then
                    If protype = protectmodeEnum.protectmodeNoProtection Then
                        ' Success here marks the eLicense as the method. On failure eLMessage
                        ' keeps the text that may be returned later.
                        eLRes = elMod.CheckELicense(CheckType, renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData, eLMessage, eLProType)
                        If eLRes = True Then           ' If using a key and not already marked as licensed
                            protype = protectmodeEnum.protectmodeELicense
                        Else
                            protype = protectmodeEnum.protectmodeNoProtection
                        End If
                    End If
                End If
            End If

            ' Needs both a seminar install and a seminar application mode. When the comparison
            ' holds, protype becomes seminar even if a key check above had succeeded.
            If SeminarInstall And ProtectionMode = protectmodeEnum.protectmodeSeminar Then
                If CLong(AppRD, False) <= CLong(SemRD, False) Then protype = protectmodeEnum.protectmodeSeminar
                If DebugTokens Then
                    out = FreeFile()
                    FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                    PrintLine(out, "  CP ProType  = " & CStr(protype))
                    FileClose(out)
                End If
            End If

            ' Loops only on a failed initial check whose Tornevia settings were restricted. For
            ' example, with both settings on USB key, CheckType 0 and no key found, the settings
            ' are cleared and a second pass tries all three methods. With CheckType 1 the loop
            ' always exits after one pass.
            If Not ((TorneviaProtectionMode <> protectmodeEnum.protectmodeNoProtection Or TorneviaProtectionCheckType <> protectmodeEnum.protectmodeNoProtection) And protype = protectmodeEnum.protectmodeNoProtection And CheckType = 0) Then Exit Do

            ' Keep checking until it turns up some sort of protection because everything else is lazy and only checks for protection once.

            TorneviaProtectionCheckType = protectmodeEnum.protectmodeNoProtection
            TorneviaProtectionMode = protectmodeEnum.protectmodeNoProtection
            If DebugTokens Then
                out = FreeFile()
                FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                PrintLine(out, "  ***** Rechecking all protection types for Tornevia Data *****")
                FileClose(out)
            End If

        Loop
        ' Maybe there is a protection mode
        If protype <> protectmodeEnum.protectmodeNoProtection Then
            ' This sets only the Tornevia mode. The application's ProtectionMode is left as it is.
            TorneviaProtectionMode = protype     ' Except for the initial run from the autorun program, this should not set GlobalMod.ProtectionMode
            ' TorneviaProtectionMode now names the method that worked. A later recheck with
            ' CheckType 1 therefore goes straight to that method's block.
            TorneviaStatus = 1
            ReturnMessage = ""
            If DebugTokens Then
                out = FreeFile()
                FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                PrintLine(out, "  CP Chk Type = " & CStr(TorneviaProtectionCheckType))
                PrintLine(out, "  CP Status   = " & CStr(TorneviaStatus))
                FileClose(out)
            End If
        Else
            ' The failure text is chosen by the application's protection mode, not by the Tornevia
            ' method that was tried. For no-protection or seminar mode the message stays empty.
            If ProtectionMode = protectmodeEnum.protectmodeUSBKey Then
                ReturnMessage = token
            ElseIf ProtectionMode = protectmodeEnum.protectmodeCrypKey Then
                ReturnMessage = KeyMessage
            ElseIf ProtectionMode = protectmodeEnum.protectmodeELicense Then
                ReturnMessage = eLMessage
            End If
            ' TorneviaProtectionMode is left as it is on failure. On an initial check the loop has
            ' already cleared it whenever the settings were restricted.
            TorneviaStatus = 0
        End If

        ' Users are logged only on the initial check and only when a Tornevia mode is set.
        If EXE_Mode And LogUsersToFile Then
            If CheckType = 0 Then
                If TorneviaProtectionMode <> protectmodeEnum.protectmodeNoProtection Then
                    ' On an initial check TorneviaProtectionMode is set only after a success,
                    ' because a failed restricted pass is reset by the loop. So users are logged
                    ' only for a granted licence, using the counts from the last checker that
                    ' filled them.
                    AddCurrentUser(logfileTypeEnum.logfileTornevia, AdditinalUsers, TokenProdNumInit)
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' CheckType 0 is the initial check: it starts a new trace file, may retry, and copies the
    ''' result to the module modes. CheckType 1 is a recheck, and with CheckTokenOnlyAtStart it
    ''' skips the USB key and CrypKey blocks. CheckType 2 only changes the trace header here. The
    ''' result is left in the shared ProtectionMode, and ReturnMessage is only ever set to empty.
    ''' </summary>
    Friend Sub CheckAppProtection(CheckType As Integer, ByRef ReturnMessage As String, ByRef TerminateOnError As Boolean, ByRef GetUSBKeyInfo As Boolean)
        ' Checktype: =0 Check everything, 1=check only for key at start, 2=check parallel port

        Dim token As String = "" ' Stores the message formed if there was a problem

        ' Never assigned in this sub, so it keeps its default of False.
        Dim restart As Boolean

        ' Holds the last protection type recorded in the INI file, and it picks which explanation
        ' and default choice the failure dialog shows.
        Dim ProType As Integer
        Dim uProType As String = "" ' Used only if only checking for crypkey and not other protection means
        Dim eLProType As String = "" ' Used only if only checking for eLicense and not other protection means

        Dim DiagRes As cccheckEnum
        Dim TokenProdNum As Integer, KeyType As renveviaHASPKeyType, AdditinalUsers As Integer
        Dim TokenProdNumInit As Integer
        Dim KeyRes As Boolean
        Dim KeyMessage As String = "" ' Used only if only checking for crypkey and not other protection means

        Dim eLMessage As String = "" ' Used only if only checking for elicense and not other protection means
        Dim eLRes As Boolean

        Dim out As Integer
        Dim Msg As Object
        Dim MyProtectionMode As protectmodeEnum
        Dim MyKeyType As renveviaHASPKeyType
        ' Maps the failure choice to an action: 0 USB key diagnostics, 1 CrypKey search, 2
        ' eLicense activation or information, 3 quit. The numbers match the dialog's option order.
        Dim LastType As Integer

        ' In EXE mode any runtime error in this sub moves on to the next statement. Outside EXE
        ' mode errors still propagate to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ReturnMessage = ""

        ' An initial check truncates Token.dbg with OpenMode.Output and starts a new trace.
        ' Rechecks and CheckType 2 append to the existing file.
        If DebugTokens And CheckType = 0 Then
            out = FreeFile()
            FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Output)
            PrintLine(out, "File Created: " & Now())
            PrintLine(out, "===== Initial Information =====")
            PrintLine(out, "  ProChk Type = " & CStr(ProtectionCheckType))
            PrintLine(out, "  Protect Mod = " & CStr(ProtectionMode))
            PrintLine(out, "  App Version = " & AppVersion)
            PrintLine(out, "  App Folder  = " & AppDir)
            PrintLine(out, "  CheckType   = " & CStr(CheckType))
        ElseIf DebugTokens And CheckType = 1 Then
            out = FreeFile()
            FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
            PrintLine(out, "Section Written: " & Now())
        ElseIf DebugTokens And CheckType = 2 Then
            out = FreeFile()
            FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
            PrintLine(out, "Section Written: " & Now())
            PrintLine(out, "===== Initial Information =====")
            PrintLine(out, "  ProChk Type = " & CStr(ProtectionCheckType))
            PrintLine(out, "  Protect Mod = " & CStr(ProtectionMode))
            PrintLine(out, "  CheckType   = " & CStr(CheckType))
        End If

        ' Adds the bitness lines to the file opened above and then closes it. In each Else branch
        ' the printed value is always False.
        If DebugTokens Then
            If Environment.Is64BitOperatingSystem Then
                PrintLine(out, "  OS Bit Version is 64-bit = True")
            Else
                PrintLine(out, "  OS Bit Version is 64-bit = " & CStr(Environment.Is64BitOperatingSystem))
            End If
            If Environment.Is64BitProcess Then
                PrintLine(out, "  Application Bit Version is 64-bit = True")
            Else
                PrintLine(out, "  Application Bit Version is 64-bit = " & CStr(Environment.Is64BitProcess))
            End If
            FileClose(out)
        End If

        ' === do check here
CheckAgain:
        ' Same retry rule as the Tornevia check: at most two passes. CheckAgain lets a successful
        ' eLicense activation restart the whole check with the same CheckType.
        Do
            '********* USB Key stuff
            '===== Open the token module
            If DebugTokens Then
                out = FreeFile()
                FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                PrintLine(out, "  Starting to look for USB Key")
                FileClose(out)
            End If

            If ProtectionCheckType = protectmodeEnum.protectmodeNoProtection OrElse ProtectionCheckType = protectmodeEnum.protectmodeUSBKey Then
                If ProtectionMode = protectmodeEnum.protectmodeUSBKey OrElse ProtectionMode = protectmodeEnum.protectmodeNoProtection Then
                    ' Skipping leaves ProtectionMode as the earlier check set it. A mode of USB
                    ' key or CrypKey then also stops the eLicense block from running, so a recheck
                    ' keeps the start-up result.
                    If CheckTokenOnlyAtStart And CheckType = 1 Then
                        GoTo SkipTokenCheck     ' no action, just skip out of the entire key validation
                    Else
                        ' When the USB interop DLL is missing, LogIntoUSBKey is not called. On the
                        ' first pass DiagRes keeps its default of 0 (cccheckNoDLLFile), so the
                        ' test below clears the mode.
                        If Not FileExists(BuildFilePath("Interop.AKSHASP.dll", 1, 0)) Then
                            If DebugTokens Then
                                out = FreeFile()
                                FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                                PrintLine(out, "  File Not Found: Interop.AKSHASP.dll")
                                FileClose(out)
                            End If
                        Else
                            If DebugTokens Then
                                out = FreeFile()
                                FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                                PrintLine(out, "  File OK: Interop.AKSHASP.dll " & CStr(IO.File.GetCreationTime(BuildFilePath("Interop.AKSHASP.dll", 1, 0))))
                                FileClose(out)
                            End If
                            LogIntoUSBKey(CheckType, renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData, token, DiagRes, TokenProdNum, KeyType, AdditinalUsers, TokenProdNumInit, GetUSBKeyInfo)
                        End If

                        If DiagRes = cccheckEnum.cccheckTokenFound Then           ' If using a USB key and not already marked as licensed
                            ' This writes the shared ProtectionMode. A failure resets it to no
                            ' protection, which lets the CrypKey and eLicense blocks below run
                            ' because their mode test accepts that value.
                            ProtectionMode = protectmodeEnum.protectmodeUSBKey
                        Else
                            ProtectionMode = protectmodeEnum.protectmodeNoProtection
                        End If
                    End If
                End If
            End If
SkipTokenCheck:

            '********* Crypkey
            If DebugTokens Then
                out = FreeFile()
                FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                PrintLine(out, "  Starting to look for Crypkey")
                FileClose(out)
            End If

            If ProtectionCheckType = protectmodeEnum.protectmodeNoProtection OrElse ProtectionCheckType = protectmodeEnum.protectmodeCrypKey Then
                If ProtectionMode = protectmodeEnum.protectmodeCrypKey OrElse ProtectionMode = protectmodeEnum.protectmodeNoProtection Then
                    If CheckTokenOnlyAtStart And CheckType = 1 Then
                        GoTo SkipCrypKeyCheck     ' no action, just skip out of the entire key validation
                    Else
                        ' Missing-DLL text includes the full path so the CrypKey diagnostics shown
                        ' by ShowMoreInfo tell the user where the file was expected.
                        ' ProtectionMode is not changed on this path.
                        Dim dll = BuildFilePath("Interop.CrypKeyCOM7Lib.dll", 1, 0)
                        If Not FileExists(dll) Then
                            If DebugTokens Then
                                out = FreeFile()
                                FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                                PrintLine(out, "  File Not Found: Interop.CrypKeyCOM7Lib.dll")
                                FileClose(out)
                            End If
                            KeyMessage = "File Not Found: Interop.CrypKeyCOM7Lib.dll"
                            KeyMessage = KeyMessage + Environment.NewLine + "(" + dll + ")"
                        Else
                            ' Unlike the fluid-data check, this call uses the application's own
                            ' product number from GetAppNumber.
                            KeyRes = CheckCrypKey(CheckType, GetAppNumber, KeyMessage, uProType, AdditinalUsers, TokenProdNumInit, "")
                            If KeyRes = True Then           ' If using a key and not already marked as licensed
                                ProtectionMode = protectmodeEnum.protectmodeCrypKey
                            Else
                                ProtectionMode = protectmodeEnum.protectmodeNoProtection
                            End If
                        End If
                    End If
                End If
            End If
SkipCrypKeyCheck:

            '********* eLicense
            If DebugTokens Then
                out = FreeFile()
                FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                PrintLine(out, "  Starting to look for eLicense")
                FileClose(out)
            End If

            If ProtectionCheckType = protectmodeEnum.protectmodeNoProtection OrElse ProtectionCheckType = protectmodeEnum.protectmodeELicense Then
                If ProtectionMode = protectmodeEnum.protectmodeELicense OrElse ProtectionMode = protectmodeEnum.protectmodeNoProtection Then
                    eLRes = elMod.CheckELicense(CheckType, renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData, eLMessage, eLProType)
                    If eLRes = True Then           ' If using a key and not already marked as licensed
                        ProtectionMode = protectmodeEnum.protectmodeELicense
                    Else
                        ProtectionMode = protectmodeEnum.protectmodeNoProtection
                    End If
                End If
            End If

            ' Same retry rule as the Tornevia check. After one failed restricted initial pass, the
            ' check type is cleared and every method is tried once more. The next pass always
            ' exits.
            If ProtectionMode = protectmodeEnum.protectmodeNoProtection And (ProtectionCheckType <> protectmodeEnum.protectmodeNoProtection) And CheckType = 0 Then
                ProtectionCheckType = protectmodeEnum.protectmodeNoProtection
                If DebugTokens Then
                    out = FreeFile()
                    FileOpen(out, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)
                    PrintLine(out, "  ***** Rechecking all protection types *****")
                    FileClose(out)
                End If
            Else
                Exit Do
            End If
        Loop

        ' Only the initial check spreads the mode to the module modes. Tornevia takes it only when
        ' its own check type is unrestricted, and the key type is recorded only for a USB key.
        If CheckType = 0 Then
            ' Every module mode copies the application result, so each module is licensed or not
            ' together with the application after an initial check.
            ProtectionModeGSC = ProtectionMode
            ProtectionModeXTS = ProtectionMode
            ProtectionModeSSL = ProtectionMode
            ProtectionModeAPS = ProtectionMode
            ProtectionModeANS = ProtectionMode
            If TorneviaProtectionCheckType = protectmodeEnum.protectmodeNoProtection Then    ' Only if Tornevia has no protection
                TorneviaProtectionMode = ProtectionMode
            End If
            If ProtectionMode = protectmodeEnum.protectmodeUSBKey Then
                ' KeyType comes from the last LogIntoUSBKey call and is kept only when the USB key
                ' is the winning method.
                AppKeyType = KeyType
            End If
        End If

        ' Without TerminateOnError a failure simply returns with ProtectionMode set to no
        ' protection and does not show this dialog.
        If ProtectionMode = protectmodeEnum.protectmodeNoProtection And TerminateOnError Then
            ProType = Get_INI_LastProtection(logfileTypeEnum.logfileApp) ' File might not exist, but that's OK (get_ini_string returns "" in that case)
            Msg = "There was an error obtaining a license for " & AFTAppNameVer & "." & vbCrLf & vbCrLf
            ' DiagRes is the code from the last USB key attempt, so these extra lines appear only
            ' when a key was actually reached.
            If DiagRes = cccheckEnum.cccheckExceededUsers Then
                Msg = Msg & "A key could be found but all licenses may be in use." & vbCrLf & vbCrLf
            ElseIf DiagRes = cccheckEnum.cccheckWrongVersion Then
                Msg = Msg & "A key could be found but it is for a previous version." & vbCrLf & vbCrLf
            End If

            Select Case ProType
                Case protectmodeEnum.protectmodeUSBKey
                    LastType = 0
                    ' -1 means the key type was not recorded, 0 is a stand-alone key, and any
                    ' other value is reported as a network key.
                    MyKeyType = Get_INI_LastKeyType()
                    If MyKeyType <> -1 Then
                        If MyKeyType = 0 Then
                            Msg = Msg & "A Stand-alone USB key was used the last time " & AFTAppName & " was accessed"
                        Else
                            Msg = Msg & "A Network USB key was used the last time " & AFTAppName & " was accessed"
                        End If
                    Else
                        Msg = Msg & "A USB key was used the last time " & AFTAppName & " was accessed"
                    End If
                    ' TokenProdNum is the product value the key check returned. 1 or 2 means no
                    ' key, 3 no free licence, 4 an older version, and anything else is shown raw,
                    ' for example 7 gives " (Error = 7).".
                    If TokenProdNum = 1 Or TokenProdNum = 2 Then
                        Msg = Msg & " but a USB key could not be found this time."
                    ElseIf TokenProdNum = 3 Then
                        Msg = Msg & " but a license is not available on the key at this time."
                    ElseIf TokenProdNum = 4 Then
                        Msg = Msg & " but the license on the key is for a previous version of the application."
                    Else
                        Msg = Msg & " (Error = " & TokenProdNum.ToString & ")."
                    End If

                Case protectmodeEnum.protectmodeCrypKey
                    LastType = 1
                    Msg = Msg & "A Crypkey license was used the last time " & AFTAppName & " was accessed.  "
                    Msg = Msg & "CrypKey Status: " & vbCrLf & uProType & vbCrLf

                Case protectmodeEnum.protectmodeELicense
                    LastType = 2
                    Msg = Msg & "A cloud elicense was used the last time " & AFTAppName & " was accessed.  "
                    Msg = Msg & "eLicense Status: " & vbCrLf & eLProType & vbCrLf

                Case Else
                    LastType = 3
            End Select

            Msg = Msg & "You may be able to get more information about the problem." & vbCrLf & vbCrLf & "What would you like to do?"

            ' Four choices are offered. The choice matching the last method used is preselected,
            ' and "Just quit" is preselected when nothing was recorded.
            Dim NewDiagForm As New GeneralOptionsForm
            With NewDiagForm
                .Text = "License Error"
                .LBL_GeneralOptions.Text = Msg
                .NumOptions = 3 + 1
                .OPT_GeneralOptions_Option0.Text = "View additional USB key information"
                .OPT_GeneralOptions_Option1.Text = "View Crypkey information"
                .OPT_GeneralOptions_Option2.Text = "View eLicense information"
                .OPT_GeneralOptions_Option3.Text = "Just quit"
                Select Case LastType
                    Case 0
                        .OPT_GeneralOptions_Option0.Checked = True
                    Case 1
                        .OPT_GeneralOptions_Option1.Checked = True
                    Case 2
                        .OPT_GeneralOptions_Option2.Checked = True
                    Case 3
                        .OPT_GeneralOptions_Option3.Checked = True
                End Select
                .ShowRemember = False
                .ShowHelp = False
                ' Closed before the modal dialog opens. The USB diagnostics branch shows it again.
                LoadingForm.Close()
                Dim DialogRes = .ShowDialog()
                ' Any result other than OK, such as closing the box, is treated as quit.
                If DialogRes <> System.Windows.Forms.DialogResult.OK Then
                    LastType = 3
                    Msg = AFTAppName & " will now shut down."
                    MsgBox(Msg, MsgBoxStyle.Critical, AFTAppName)
                Else
                    LastType = .OptChosen
                    ' In a 64-bit process only the eLicense choice goes ahead. Choosing USB key or
                    ' CrypKey shows an explanation and is turned into quit.
                    If Environment.Is64BitProcess = True And (LastType = 0 Or LastType = 1) Then
                        Select Case LastType
                            Case 0
                                MsgBox("The 64-bit version of " & AFTAppName & " does not support USB Keys. It only supports eLicense. " & vbCrLf & vbCrLf &
                                   "You can contact Contoso Support for an eLicense, or you can use the 32-bit version of " & AFTAppName & "." & vbCrLf & vbCrLf &
                                   "Note that this will require the 32-bit version of Excel for the addin.", MsgBoxStyle.Information, AFTAppName)
                            Case 1
                                MsgBox("The 64-bit version of " & AFTAppName & " does not support Crypkeys. It only supports eLicense. " & vbCrLf & vbCrLf &
                    "You can contact Contoso Support for an eLicense, or you can use the 32-bit version of " & AFTAppName & "." & vbCrLf & vbCrLf &
                    "Note that this will require the 32-bit version of Excel for the addin.", MsgBoxStyle.Information, AFTAppName)
                        End Select
                        LastType = 3
                    End If
                End If
            End With

            ' Every branch ends at QuitApp, except the one where an eLicense activation is
            ' confirmed with OK, which jumps back to CheckAgain to test the licence again.
            Select Case LastType
                Case 0
                    If LoadingForm IsNot Nothing Then
                        With LoadingForm
                            .Show()
                            .LBL_Info.Text = "Performing USB key diagnostics. Please wait."
                            .LBL_Info.ForeColor = System.Drawing.Color.Blue
                        End With
                    End If
                    Application.DoEvents()
                    ShowUSBKeyDiag(renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData, KeyType)
                Case 1
                    Msg = "Do you want to search for a valid CrypKey License?"
                    If MsgBox(Msg, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Dim ExePath As String = PathObj(6).CurrentPath & "\AFTCrypkeyManagementUtility.exe"
' Retry point: a found utility is started and the application quits. A browsed file name is tested
' again from here. Cancelling the browse also returns here and asks again, because the path is
' still missing.
back2:
                        If FileExists(ExePath) Then
                            ' The utility is started minimised with the application folder after
                            ' /D, and Shell does not wait for it to finish.
                            Shell("""" & ExePath & """ /D " & AppDir, AppWinStyle.MinimizedFocus, False, -1)
                            Quit(True, True)
                            GoTo QuitApp
                        Else
                            Msg = "Can't find the CrypKeyManagementUtility.exe. " & vbCrLf
                            Msg = Msg & "Please run the Copy Protection Setup for CrypKey (install option)." & vbCrLf & vbCrLf
                            Msg = Msg & "If you have already run the copy protection setup for CrypKey, "
                            Msg = Msg & "would you like to browse for the AFTCrypkeyManagementUtility.exe?"
                            ' Only Yes opens the browse dialog. No or Cancel falls through to the
                            ' CrypKey diagnostics list.
                            If MsgBox(Msg, MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                                Dim BrowseDialog As New OpenFileDialog
                                With BrowseDialog
                                    .CheckPathExists = True
                                    .ShowHelp = True
                                    .Title = "Open CrypKeyManagementUtility.exe"
                                    .Filter = "AFTCrypkeyManagementUtility.exe|AFTCrypkeyManagementUtility.exe"
                                    .FilterIndex = 1
                                    .DefaultExt = "exe"
                                    .FileName = "*.exe"
                                    .Multiselect = False
                                End With
                                Dim OpenFileDialogResult = BrowseDialog.ShowDialog()
                                If OpenFileDialogResult = System.Windows.Forms.DialogResult.OK Then
                                    ' With Option Compare Text this is a plain empty-name test. An
                                    ' empty name shows the diagnostics and quits.
                                    If BrowseDialog.FileName = "" Then
                                        ShowMoreInfo(2, KeyMessage)
                                        GoTo QuitApp
                                    Else
                                        ExePath = BrowseDialog.FileName
                                        GoTo back2
                                    End If
                                ElseIf OpenFileDialogResult = System.Windows.Forms.DialogResult.Cancel Then
                                    GoTo back2
                                Else
                                    Msg = "An error occurred while opening the file."
                                    MsgBox(Msg, MsgBoxStyle.Exclamation, AFTAppName)
                                    GoTo QuitApp
                                End If
                            End If
                        End If
                    End If
                    ' Reached when the user declines the search or declines to browse, and it
                    ' shows the CrypKey messages gathered above.
                    ShowMoreInfo(2, KeyMessage)

                Case 2
                    ' A valid registration file skips the activation offer and goes straight to
                    ' the eLicense diagnostics.
                    If elValidRegistrationFile = False Then
                        Msg = "Registration file not found or invalid.  Do you want to try to activate the eLicense?"
                        If MsgBox(Msg, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Dim ActivateForm As New eLManager
                            ActivateForm.FormUsage = eLManager.FormUsageEnum.Activate
                            Dim ActivateFormDialogResult = ActivateForm.ShowDialog()
                            If ActivateFormDialogResult = System.Windows.Forms.DialogResult.OK Then
                                GoTo CheckAgain
                            Else
                                GoTo QuitApp
                            End If
                        End If
                    End If
                    ShowMoreInfo(5, eLMessage)
                Case Else

            End Select

' Both the diagnostics branches and the explicit GoTo jumps end here. Quit runs first and the
' process then exits.
QuitApp:
            Quit(True, False)

            ' restart is never changed, so Environment.Exit always runs after Quit.
            If Not restart Then
                Environment.Exit(0)
            End If
        End If

        ' TokenProdNumInit comes from whichever checker filled it last. An eLicense replaces it
        ' with elLicenseCode.
        AppProtectionID = TokenProdNumInit ' TokenProdNum; this is a problem.  Should be same whether using Token or key No or key Demo
        If ProtectionMode = protectmodeEnum.protectmodeELicense Then
            AppProtectionID = elLicenseCode    ' Use that string in place of the ID
        End If

        ' Same rule as the fluid-data check: users are logged only on an initial check that found
        ' a protection mode.
        If EXE_Mode And LogUsersToFile Then
            If CheckType = 0 Then
                If ProtectionMode <> protectmodeEnum.protectmodeNoProtection Then
                    AddCurrentUser(logfileTypeEnum.logfileApp, AdditinalUsers, TokenProdNumInit)
                End If
            End If
        End If

        Exit Sub

    End Sub


    ''' <summary>
    ''' InfoType picks the window title. This module uses 2 for CrypKey and 5 for eLicense. The
    ''' shutdown notice is always shown after the window closes, but the process is ended by the
    ''' caller, not here.
    ''' </summary>
    Private Sub ShowMoreInfo(InfoType As Integer, ByRef TokenMessage As String)
        Dim InfoDisplay As New InfoForm

        InfoDisplay.HelpTopic = 0
        InfoDisplay.LBL_Header.Text = ""
        Select Case InfoType
            Case 1
                InfoDisplay.Text = "Token Diagnostics"
                AddStringArrayToListBox(InfoDisplay.LST_Info, TokenMessage, True)
            Case 2
                InfoDisplay.Text = "CrypKey Diagnostics"
                AddStringArrayToListBox(InfoDisplay.LST_Info, TokenMessage, True)
            Case 3
                InfoDisplay.Text = "Parallel Port Hardware Key Diagnostics"
                AddStringArrayToListBox(InfoDisplay.LST_Info, TokenMessage, True)
            Case 4
                InfoDisplay.Text = "Network Hardware Key Diagnostics"
                AddStringArrayToListBox(InfoDisplay.LST_Info, TokenMessage, True)
            Case 5
                InfoDisplay.Text = "eLicense Diagnostics"
                AddStringArrayToListBox(InfoDisplay.LST_Info, TokenMessage, True)
            ' An unknown type shows an empty list under a placeholder title, because no message
            ' lines are added for it.
            Case Else
                InfoDisplay.Text = "Undefined Info Type"
        End Select
        InfoDisplay.HideHelp()
        InfoDisplay.ShowData()
        InfoDisplay.ShowDialog()
        InfoDisplay = Nothing
        MsgBox(AFTAppName & " will now shut down.", MsgBoxStyle.Critical, AFTAppName)

    End Sub


#Region "Bypass File"


    ''' <summary>
    ''' Rewrites the file's first line in place. The line is decrypted, everything up to and
    ''' including the third "|" is kept, "00000000|" is appended, and the six-digit sum of the
    ''' character codes follows. The result is then encrypted again. For example "A|B|C|rest"
    ''' becomes "A|B|C|00000000|001078", because 570 + 384 + 124 = 1078.
    ''' </summary>
    Private Sub InvalidateBypassFile(ByRef FileName As String)

        Dim infile As Integer
        Dim UnCryptString As String
        Dim CryptString As String
        Dim i As Integer, j As Integer

        infile = FreeFile()
        FileOpen(infile, FileName, OpenMode.Input, , OpenShare.Shared)      ' Share read access
        ' If Err reports a failure after the open, the sub returns and the file is left unchanged.
        If Err.Number <> 0 Then
            Err.Clear()
            FileClose(infile)
            Exit Sub        ' Cannot open the bypass file
        End If
        UnCryptString = LineInput(infile)
        FileClose(infile)

        CryptString = Crypt("D", GetKey(2), UnCryptString)

        i = GetPosOfNthCharacter(CryptString, "|", 3)
        ' With fewer than three separators GetPosOfNthCharacter gives 0, so the whole decrypted
        ' string is kept.
        If i = 0 Or i > Len(CryptString) Then i = Len(CryptString)

        UnCryptString = Left(CryptString, i) ' There should always be at least one separator ("|")
        UnCryptString &= "00000000" & "|"
        j = 0
        For i = 1 To Len(UnCryptString)
            j += Asc(Mid(UnCryptString, i, 1))
        Next i
        ' The "000000" format pads to six digits, which is the width CheckBypassString reads from
        ' the end.
        UnCryptString = UnCryptString & j.ToString("000000")

        CryptString = Crypt("E", GetKey(2), UnCryptString)

        infile = FreeFile()
        ' Output mode replaces the whole file with the single re-encrypted line.
        FileOpen(infile, FileName, OpenMode.Output)
        PrintLine(infile, CryptString)
        FileClose(infile)

    End Sub

    ''' <summary>
    ''' The last six characters must equal the sum of the character codes before them. Example:
    ''' "A|B|C|00000000|001078" reads 1078 and sums to 1078, so it passes. Boolean True is stored in
    ''' the Integer result as -1 and False as 0.
    ''' </summary>
    Public Function CheckBypassString(ReadString As String) As Integer
        ' Verify that the solution write in the file is the correct sum of the characters
        Dim ReadClockSum As Integer
        Dim TestClockSum As Integer
        Dim i As Integer

        ' Val reads only the leading digits of the six-character tail, so a tail that does not
        ' start with a digit reads as 0 and fails.
        ReadClockSum = Val(Right$(ReadString, 6))
        TestClockSum = 0
        For i = 1 To Len(ReadString) - 6
            TestClockSum = TestClockSum + Asc(Mid$(ReadString, i, 1))
        Next
        ' A zero checksum is rejected. A string of six characters or fewer sums to 0 and so never
        ' passes.
        If ReadClockSum = TestClockSum And ReadClockSum > 0 Then        ' The solution read in the file is correct
            CheckBypassString = True
        Else
            CheckBypassString = False
        End If

    End Function


#End Region


    ''' <summary>
    ''' Combines two characters as a signed 16-bit value. When the high code's top bit is set, the
    ''' value is taken below zero: Hi 255 and Lo 255 give 127 * 256 + 255 - 32768 = -1, while Hi 1
    ''' and Lo 2 give 258.
    ''' </summary>
    Public Function AddBytes(ByRef Hi As String, ByRef Lo As String) As Integer
        Dim Result As Integer
        Dim LoInt As Integer
        Dim HiInt As Integer

        LoInt = Asc(Lo)
        HiInt = Asc(Hi)
        If HiInt > 127 Then
            HiInt = HiInt And 127
            Result = HiInt * 256 + LoInt
            Result -= 32768
        Else
            Result = 256 * HiInt + LoInt
        End If
        AddBytes = Result

    End Function

    ''' <summary>
    ''' Takes the last two decimal digits as the feature number. For example 1203 gives 3 and 7
    ''' gives 7. A value such as -5 keeps its sign because its text is only two characters long.
    ''' </summary>
    Public Function GetProdFeature(ByRef Feature As Integer) As Integer
        'This code checks for the product feature always being in the final two digits.
        Dim Temp As String
        Dim Version As Integer

        Temp = Feature.ToString
        If Len(Temp) >= 2 Then
            Temp = Right$(Temp, 2)
        End If

        Version = Val(Temp)

        GetProdFeature = Version


    End Function

    ''' <summary>
    ''' Takes the digits above the last two as tenths. For example 1203 gives 12 and so 1.200001.
    ''' Values from 10 to 99 give about 0.000001, and anything below 10 returns 2.
    ''' </summary>
    Public Function GetProdVer(ByRef Feature As Integer) As Single

        Dim Version As Integer
        Dim Temp As Single

        If Feature < 10 Then Return 2       ' Just defaults to 02 (assuming this is blank.

        Version = Feature \ 100
        ' The tiny offset stops binary rounding of the tenth in a Single from leaving the value
        ' just below the intended version.
        Temp = 0.1 * Version + 0.000001
        GetProdVer = Temp

    End Function


    ''' <summary>
    ''' The Tornevia flag takes priority over ModuleName. An empty ModuleName gives the plain
    ''' application text.
    ''' </summary>
    Public Function WrongTokenText(Optional ByRef IsTorneviaToken As Boolean = False, Optional ByRef ModuleName As String = "") As String
        ' This Function just returns a string with the correct text
        Dim Txt As Object
        If IsTorneviaToken Then
            Txt = "Found token, but it is not valid for Tornevia."
        ElseIf Len(ModuleName) > 0 Then
            Txt = "Found token, but it is not valid for " & AFTAppName & " " & ModuleName & "."
        Else
            Txt = "Found token, but it is not valid for " & AFTAppName & "."
        End If
        WrongTokenText = Txt

    End Function


    Friend Function AFTContactInfo() As String

        AFTContactInfo = "Contoso Hydraulics: 555-0100 TEL / 555-0101 FAX / support@contoso.example"

    End Function

#End Region

End Module
