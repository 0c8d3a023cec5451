' Licenses this program's modules through the CrypKey COM SDK. SetModule finds the RENVEVIA_CK
' license and CLF files, initializes CrypKey and gets authorization, starting a trial or
' auto-activating with a saved site key when the first attempt fails, then passes control to
' CheckModule. CheckModule reads the module's license fields, applies the single-instance,
' expiry-warning and version rules, and takes a seat through CheckOutModule. CheckOutModule
' records the seat handle in a per-module table that CheckInModule later releases. Each step
' appends a timestamped line to the Message log, and EndCrypKey closes the CrypKey session.
Imports System.Text
Imports CrypKeyCOM7Lib

Friend Class CCrypkey
	Private Const MK As String = "YOUR_CRYPKEY_MASTER_KEY"
	Private Const UK As String = "YOUR_CRYPKEY_USER_KEY"
	''' <summary>
	''' Friend so other code can call the SDK directly; every CrypKey call in this class goes
	''' through this one instance, so initialization done in SetModule or CheckTrial is shared by
	''' all later calls.
	''' </summary>
	Friend CKObj As New CrypKeyCOM7Lib.CrypKeySDK7
	''' <summary>
	''' Running log read through Message; LogMessage appends one line per step, and SetModule starts
	''' a new log on each call.
	''' </summary>
	Private mMessage As String

	Private mModuleNumber As Integer
	Private mPath As String
	Private mAuthOpt As Long
	Private mStartDate As String
	Private mNumberAllowed As Long
	Private mNumberUsed As Long
	Private mNumCopies As Long
	Private mNumMultiUsers As Long
	Private mSeats As Long
	Private mInUse As Long
	Private mUsers As String
	Private mValid As Boolean
	Private isTrial As Boolean
	Friend LicenseID As Long
	''' <summary>
	''' Per-module seat table indexed by module number 0 to 99; a module number outside that range
	''' makes the indexing throw. A value greater than -1 is treated as a held checkout handle, and
	''' CheckInModule passes it back to CrypKey.
	''' </summary>
	Private modules(99) As CKCheckOUTINModuleErrorEnum

	''' <summary>
	''' Set after the expiry warning box is first shown, so each instance shows the warning at most
	''' once however often CheckModule runs.
	''' </summary>
	Private TimeRunningOutMessage As Boolean = False

	Public Sub New()
		Dim i As Integer
		' Every slot starts at the same constant that CheckInModule writes back after a successful
		' release, so a new instance and a released module look the same to CheckOutModule.
		For i = 0 To 99
			modules(i) = CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_INITCRYPKEY_NOT_CALLED
		Next
	End Sub

	Friend ReadOnly Property Valid() As Boolean
		Get
			Return mValid
		End Get
	End Property
	Friend ReadOnly Property Users() As String
		Get
			Return mUsers
		End Get
	End Property
	Friend ReadOnly Property Message() As String
		Get
			Return mMessage
		End Get
	End Property
	Friend ReadOnly Property ModuleNumber() As Integer
		Get
			Return mModuleNumber
		End Get
	End Property
	Friend ReadOnly Property RIAuthOpt() As String
		Get
			' SetModule resets mAuthOpt to -1, which falls to the Case Else text; only 0 to 3 have
			' labels.
			Select Case mAuthOpt
				Case 0
					Return "No Restrict (0)"
				Case 1
					Return "Days (1)"
				Case 2
					Return "Runs (2)"
				Case 3
					Return "Date (3)"
				Case Else
					Return "-"
			End Select
		End Get
	End Property
	Friend ReadOnly Property RIStartDate() As String
		Get
			Select Case mAuthOpt
				Case 0
					Return "None"
				Case 1, 2, 3
					' Rebuilds the stored start string by taking characters 1–2, 4–5 and 7–8 and
					' prefixing "20", so it expects a two-digit field followed by one separator
					' character at each of positions 3 and 6.
					Return "20" & Mid(mStartDate, 1, 2) & "/" & Mid(mStartDate, 4, 2) & "/" & Mid(mStartDate, 7, 2)
				Case Else
					Return "Undefined"
			End Select
		End Get
	End Property
	Friend ReadOnly Property RINumberAllowed() As String
		Get
			' -1 is the "not read" marker that SetModule sets; any other value is returned through
			' an implicit Long-to-String conversion. The properties below follow the same rule.
			If mNumberAllowed = -1 Then Return "-" Else Return mNumberAllowed
		End Get
	End Property
	Friend ReadOnly Property RINumberUsed() As String
		Get
			If mNumberUsed = -1 Then Return "-" Else Return mNumberUsed
		End Get
	End Property
	Friend ReadOnly Property NumCopies() As String
		Get
			If mNumCopies = -1 Then Return "-" Else Return mNumCopies
		End Get
	End Property
	Friend ReadOnly Property Seats() As String
		Get
			If mSeats = -1 Then Return "-" Else Return mSeats
		End Get
	End Property
	Friend ReadOnly Property InUse() As String
		Get
			If mInUse = -1 Then Return "-" Else Return mInUse
		End Get
	End Property
	''' <summary>
	''' ClearMessage starts a new log; otherwise lines are appended. Times are on a 24-hour clock.
	''' </summary>
	Private Sub LogMessage(ByVal s As String, Optional ByVal ClearMessage As Boolean = False)
		' Each line is two spaces, the 24-hour time, "  = " and the text; appended lines are
		' preceded by a CRLF.
		If ClearMessage = True Then
			mMessage = ""
			mMessage = "  " & Format(Now, "HH:mm:ss") & "  = " & s
		Else
			mMessage &= vbCrLf & "  " & Format(Now, "HH:mm:ss") & "  = " & s
		End If
	End Sub
Friend Function SetModule(ByVal CheckType As Integer, ByVal iModuleNumber As Integer, ByVal iVersionNumber As Single, ByVal sPath As String, ByRef ErrorCode As String, Optional ByVal newSiteKey As String = "") As Boolean	'This function checks to see if a valid license exists in a file (or by invoking CrypKey Activation methods) and checks the module out.
	'the "sPath" is the path to the license files:
	'      RENVEVIA_CK.lic  is the license file
	'      RENVEVIA_CK.clf  contains the license type, level, sitecode and sitekey
	'this function will read the lic and clf files, initialize the driver to get authorization and then check the module out
	Dim SiteCode As String = ""
	Dim LicenseTypeAndLevel As New System.Text.StringBuilder(10)
	Dim SKGLevel As New System.Text.StringBuilder(10)
	Dim LicenseType As String
	Dim LicenseLevel As Double
	Dim LicenseSiteCode As New System.Text.StringBuilder(30)
	Dim SiteKeyFromLicense As New System.Text.StringBuilder(30)
	Dim SiteKey As String = ""	'this is if newSiteKey is not entered and the CrypKey function works with the SiteKey in the license
	Dim i As Integer
	' Clears all restriction fields to their -1 and empty markers before any check, so the display
	' properties never show figures left over from an earlier call.
	mAuthOpt = -1
	mStartDate = -1
	mNumberAllowed = -1
	mNumberUsed = -1
	mNumCopies = -1
	mInUse = -1
	mSeats = -1
	mUsers = ""
	LogMessage("Initializing CrypKey (" & sPath & "\RENVEVIA_CK.Lic)", True)
	mModuleNumber = iModuleNumber
	mPath = sPath
	' Requires the LIC file first, then the CLF file; if either is missing, the function logs the
	' problem and returns False before CrypKey is initialized.
	If FileExists(mPath & "\RENVEVIA_CK.Lic") = -1 Then
		'Can we see the CLF file
		If FileExists(mPath & "\RENVEVIA_CK.CLF") Then
			' GetPrivateProfileString reads the CLF as an INI file into fixed-capacity buffers of
			' 10 or 30 characters, so longer values come back cut; an absent key leaves the ""
			' default.
			i = GetPrivateProfileString("LICENSEFILE", "LICENSE_TYPE", "", LicenseTypeAndLevel, 10, sPath & "\RENVEVIA_CK.CLF")
			i = GetPrivateProfileString("LICENSE", "SKGLEVEL", "", SKGLevel, 10, sPath & "\RENVEVIA_CK.CLF")
			i = GetPrivateProfileString("LICENSEFILE", "SITECODE", "", LicenseSiteCode, 30, sPath & "\RENVEVIA_CK.CLF")
			i = GetPrivateProfileString("LICENSEFILE", "SITEKEY", "", SiteKeyFromLicense, 30, sPath & "\RENVEVIA_CK.CLF")
			' Only the first five characters are kept, which is exactly enough for the later
			' comparisons with "Trial".
			LicenseType = Left(LicenseTypeAndLevel.ToString, 5)
			LicenseLevel = Val(SKGLevel.ToString)
			LogMessage("License File Present: Level=" & LicenseLevel & " Type=" & LicenseType)
			' LicenseID comes from the SKGLEVEL value, the same value that Val turns into
			' LicenseLevel above.
			LicenseID = CodeBase.Common.CLong(SKGLevel.ToString, False)
		Else
			ErrorCode = "CLF file does not exist in directory"
			LogMessage("CLF file does not exist in directory")
			SetModule = False
			Exit Function
		End If
		' Every later CrypKey call depends on this call returning CK_SUCCESS; any other result
		' ends the function with a "Not Initialized" error explained by ExplainErr.
		i = CKObj.InitCrypKey((mPath & "\RENVEVIA_CK.Lic"), MK, UK, 0, 300)
		If i = CKRetCodeEnum.CK_SUCCESS Then
			LogMessage("CrypKey Initialized")
			LogMessage("Authorizing Crypkey...")
			' First authorization attempt. When it succeeds, both the trial and the full license
			' go straight to CheckModule, and the two branches differ only in the log text.
			i = CKObj.GetAuthorization2(1)
			If i = CKRetCodeEnum.CK_SUCCESS And LicenseType = "Trial" Then
				LogMessage("CrypKey TRIAL Authorized")
				SetModule = CheckModule(CheckType, iModuleNumber, iVersionNumber, sPath, ErrorCode, False)
			ElseIf i = CKRetCodeEnum.CK_SUCCESS Then
				LogMessage("CrypKey Authorized")
				SetModule = CheckModule(CheckType, iModuleNumber, iVersionNumber, sPath, ErrorCode, False)
			Else
				ErrorCode = "Not Authorized - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKAuthError, i)
				LogMessage("Not Authorized - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKAuthError, i))
				'Check if the CK.ckn file contains "CORRUPT"
				If FindInCKNFile("CORRUPT") Then
					SetModule = False
					ErrorCode = "License File Is Corrupt"
					LogMessage(ErrorCode)
				ElseIf LicenseType = "Trial" Then
					'FOR A TRIAL LICENSE, IF THE APP PASSES ALL THE TESTS BUT FAILS THE GETAUTHORIZATION, THEN
					' CHECK IF A TRIAL PERIOD HAS BEEN STARTED AND IF NOT, START ONE.
					i = CKObj.ReadyToTryDays(LicenseLevel, 90, LicenseLevel, 1)
					If i = CKRetCodeEnum.CK_SUCCESS Then
						' Trial License activated
						LogMessage("Trial License Activated")
						SetModule = CheckModule(CheckType, iModuleNumber, iVersionNumber, sPath, ErrorCode, False)
					Else
						ErrorCode = "Cannot Activate Trial License - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKReadyToTryError, i)
						LogMessage(ErrorCode)
						SetModule = False
					End If
				Else
					' For a non-trial license, auto-activation saves a site key and authorizes
					' again without user input.
					LogMessage("Auto-Activating (" & sPath & ")")
					CKObj.GetSiteCode(SiteCode)
					LogMessage("Location Site Code.. " & SiteCode)
					LogMessage("License Site Code... " & Left(LicenseSiteCode.ToString, 24))
					LogMessage("SiteKey............. " & Left(SiteKeyFromLicense.ToString, 26))
					If newSiteKey = "" Then
						' When the caller gives no new key, the function uses the first 26
						' characters of the SITEKEY stored in the CLF file.
						SiteKey = Left(SiteKeyFromLicense.ToString, 26)
					Else
						SiteKey = newSiteKey
					End If
					i = CKObj.SaveSiteKey(SiteKey)
					If i = CKRetCodeEnum.CK_SUCCESS Then
						'the site key was saved - activate the license
						i = CKObj.GetAuthorization2(1)
						If i = CKRetCodeEnum.CK_SUCCESS Then
							LogMessage("Successful Auto-Activate - CrypKey Authorized")
							SetModule = CheckModule(CheckType, iModuleNumber, iVersionNumber, sPath, ErrorCode, False)
						Else
							ErrorCode = "Not Authorized - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKAuthError, i)
							LogMessage("Not Authorized - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKAuthError, i))
							SetModule = False
							' Whether activation fails at SaveSiteKey or at the second
							' authorization, ErrorCode finally holds the machine's site code
							' instead of the message; the message stays in the log.
							ErrorCode = SiteCode
						End If
					Else
						ErrorCode = "Not Authorized - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKSaveSiteKeyError, i)
						LogMessage("Not Authorized - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKSaveSiteKeyError, i))
						SetModule = False
						ErrorCode = SiteCode
					End If
				End If
			End If
		Else
			ErrorCode = "Not Initialized - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKInitializeError, i)
			LogMessage("Not Initialized - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKInitializeError, i))
			SetModule = False
		End If
	Else
		ErrorCode = "LIC file does not exist in directory"
		LogMessage("LIC file does not exist in directory")
		SetModule = False
	End If
End Function
	''' <summary>
	''' Returns True as soon as any line of the CKN file contains str; a missing file, or no match,
	''' gives False. The folder comes from PathObj(6).CurrentPath, not from the path passed to
	''' SetModule.
	''' </summary>
	Public Function FindInCKNFile(ByVal str As String) As Boolean
		'this function checks the RENVEVIA_ck.ckn file for a particular string (passed into the function)
		Dim CKNReadNum As Integer
		FindInCKNFile = False
		If FileExists(PathObj(6).CurrentPath & "\RENVEVIA_CK.ckn") Then
			' FreeFile supplies an unused file number, and FileClose releases it after the first
			' hit or at end of file.
			CKNReadNum = FreeFile()
			FileOpen(CKNReadNum, PathObj(6).CurrentPath & "\RENVEVIA_CK.ckn", OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
			Do Until EOF(CKNReadNum)
				' The search string is matched against each line after ToUpperAFT. The first
				' hit ends the search.
				If InStr(ToUpperAFT(LineInput(CKNReadNum)), str) Then
					FindInCKNFile = True
					Exit Do
				End If
			Loop
			FileClose(CKNReadNum)
		End If
	End Function
	''' <summary>
	''' Can be called after SetModule has authorized; ClearMessage chooses whether its log starts
	''' fresh. CheckType 0 applies the single-instance rule, and CheckType 2 checks the module back
	''' in right after checkout, so it tests availability without keeping a seat. It returns True
	''' only when a seat was taken (and, for type 2, released).
	''' </summary>
	Friend Function CheckModule(ByVal CheckType As Integer, ByVal iModuleNumber As Integer, ByVal iVersionNumber As Single, ByVal sPath As String, ByRef ErrorCode As String, ByVal ClearMessage As Boolean) As Boolean
		Dim RIAuthOpt1 As String = ""
		Dim RINumberAllowed1 As String = ""
		Dim RINumberUsed1 As String = ""
		Dim RIStartDate1 As String = ""
		Dim RIVersion As String = ""
		Dim LicenseType As String = ""
		Dim DateExpiration As Date
		Dim DaysToExpiration As Long
		Dim checkoutReturn As String
		Dim Check2 As Boolean
		Dim TimeRunningOutWarning As String = ""
		CheckModule = False
		LogMessage("Checking CrypKey license (" & sPath & "\RENVEVIA_CK.Lic)", ClearMessage)
		With CKObj
			' Each value is read from the license file with a maximum length (10, 5, 3, 3, 11 and
			' 4 characters), which bounds what the tests below can see.
			.GetLicenseFileString("LICENSEFILE", "LICENSE_TYPE", LicenseType, 10)
			.GetLicenseFileString("MODULE" & ToSTR(iModuleNumber), "LICENSE_RESTRICTION_NONE", RIAuthOpt1, 5)
			.GetLicenseFileString("MODULE" & ToSTR(iModuleNumber), "MAXNETSEATS", RINumberAllowed1, 3)
			.GetLicenseFileString("MODULE" & ToSTR(iModuleNumber), "LICENSE_RESTRICTION_DAYS", RINumberUsed1, 3)
			.GetLicenseFileString("MODULE" & ToSTR(iModuleNumber), "LICENSE_RESTRICTION_DATE", RIStartDate1, 11)
			.GetLicenseFileString("MODULE" & ToSTR(iModuleNumber), "VERSION", RIVersion, 4)
		End With
		' The Tornevia data module is always checked against version 1, whatever version the caller
		' passes (as CheckELicense exempts it from the version test).
		If iModuleNumber = renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData Then
			iVersionNumber = CSng(1)
		End If
		LogMessage("LICENSE_TYPE..." & LicenseType)
		' Restriction values that begin with "X" are left out of the log; MAXNETSEATS is logged
		' only when it is numeric.
		If Left(RIAuthOpt1, 1) <> "X" Then LogMessage("LICENSE_RESTRICTION_NONE..." & RIAuthOpt1)
		If IsNumeric(RINumberAllowed1) Then LogMessage("MAXNETSEATS..." & RINumberAllowed1)
		If Left(RINumberUsed1, 1) <> "X" Then LogMessage("LICENSE_RESTRICTION_DAYS..." & RINumberUsed1)
		If Left(RIStartDate1, 1) <> "X" Then LogMessage("LICENSE_RESTRICTION_DATE..." & RIStartDate1)
		LogMessage("VERSION..." & RIVersion)

		'TEST1 - THE APP IS CHECKING INTO SEE IF ANY OTHER COPIES ARE RUNNING - APPLIES ONLY TO PROD. NUMBERS 1, 6, 9, 11 OR 16
		If CheckType = 0 And ToUpperAFT(Left(LicenseType, 3)) = "STA" Then
			Select Case iModuleNumber
				Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow, renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury, renveviaHASPProdNumEnum.renveviaHASPProdNumTitan
					If CodeBase.Common.IsPrevAppRunning Then
						MsgBox("Another instance of " & AFTAppName & " is running. Only one can be run with a Standalone Crypkey License.", MsgBoxStyle.Exclamation, AFTAppName)
						LogMessage("Another instance of " & AFTAppName & " is running. Only one can be run with a Standalone Crypkey License.")
						ErrorCode = "Another instance of " & AFTAppName & " is running. Only one can be run with a Standalone Crypkey License."
						Exit Function
					End If
			End Select
		End If

		'TEST2 - IS THERE AN EXPIRATION DATE INCLUDED WITH THIS MODULE
		Dim ExpirePresent As Boolean = False
		' The first 10 characters of LICENSE_RESTRICTION_DATE must parse as a date. DateDiff
		' counts day boundaries from now, and a result from 0 to 30 builds the warning text. A
		' date further off, or already past, adds no warning here.
		If IsDate(Left(RIStartDate1, 10)) Then
			'the Expiration Date is given in terms of a date - calculate the # of days to expiration
			DateExpiration = CDate(Left(RIStartDate1, 10))
			DaysToExpiration = DateDiff(DateInterval.Day, Now, DateExpiration)
			If DaysToExpiration >= 0 And DaysToExpiration <= 30 Then
				If DaysToExpiration > 1 Then
					TimeRunningOutWarning = "You have " & ToSTR(DaysToExpiration) & " days"
				ElseIf DaysToExpiration = 1 Then
					TimeRunningOutWarning = "You have 1 day"
				ElseIf DaysToExpiration = 0 Then
					TimeRunningOutWarning = "You have no days"
				End If
				ExpirePresent = True
				LogMessage("Module " & ToSTR(iModuleNumber) & " days remaining..." & ToSTR(DaysToExpiration))
				TimeRunningOutWarning &= " days remaining"
				TimeRunningOutWarning &= " before the Crypkey License used by " & GetNameFromApp(iModuleNumber) & " expires. " & vbCrLf & vbCrLf
				TimeRunningOutWarning &= "Contact BrimeRia or your local representative to obtain a permanent license."
				TimeRunningOutWarning &= vbCrLf & vbCrLf & "Expiration date: " & Format(DateExpiration, "MM-dd-yyyy") & vbCrLf
				TimeRunningOutWarning &= "Today's date: " & Format(Now, "MM-dd-yyyy") & vbCrLf
				TimeRunningOutWarning &= "Days left: " & ToSTR(DaysToExpiration) & vbCrLf & vbCrLf
			End If
		End If

		'TEST3 - VERIFY THAT THE LICENSE VERSION IS AT LEAST THE VERSION THE PROGRAM REQUIRES
		If IsNumeric(RINumberAllowed1) Then
			' The 0.001 margin absorbs Single rounding: license 2.0 against required 2.0 gives
			' 2.001 > 2 and passes, while license 1.9 gives 1.901 and fails.
			If CodeBase.Common.CSingle(RIVersion, True, False) + 0.001 > iVersionNumber Then
				'The Crypkey version is equal to or higher than the version that the program requires
				LogMessage("Versions match (" & iVersionNumber & ")")
				'CHECK THE MODULE OUT
				checkoutReturn = CheckOutModule(iModuleNumber)
				' CheckOutModule signals success with text beginning "OK", either the plain "OK"
				' for a held seat or the detailed handle message; any other text is passed back as
				' ErrorCode.
				If Left(checkoutReturn, 2) = "OK" Then
					'Crypkey License was checked out succesfully - check back in if this is an online check
					If CheckType = 2 Then
						checkoutReturn = CheckInModule(iModuleNumber)
						If Left(checkoutReturn, 2) = "OK" Then
							'Crypkey License was checked in succesfully
							CheckModule = True
							' The expiry warning appears only after a check passes, and only if no
							' warning has been shown yet by this instance.
							If ExpirePresent = True And TimeRunningOutMessage = False Then
								MsgBox(TimeRunningOutWarning)
								TimeRunningOutMessage = True	'this will stop this Warning from being given more than once
							End If
							ErrorCode = checkoutReturn
						End If
					Else
						'Crypkey License was checked out succesfully
						CheckModule = True
						If ExpirePresent = True And TimeRunningOutMessage = False Then
							MsgBox(TimeRunningOutWarning)
							TimeRunningOutMessage = True	'this will stop this Warning from being given more than once
						End If
					End If
				Else
					'Crypkey License checkout was unsuccessful
					CheckModule = False
					ErrorCode = checkoutReturn
				End If
			Else
				'Version Error
				CheckModule = False
				ErrorCode = "Error Version mismatch - running version: " & iVersionNumber & ", license File version: " & RIVersion
				LogMessage("Error Version mismatch - running version: " & iVersionNumber & ", license File version: " & RIVersion)
			End If
		Else
			'MAXNETSEATS is not set in the license
			CheckModule = False
			ErrorCode = "Error MAXNETSEATS not set"
			LogMessage("Error MAXNETSEATS not set")
		End If
	End Function
	''' <summary>
	''' Returns "OK" if this instance already holds the module. Otherwise it calls CrypKey and maps
	''' the result to text: an "OK - ..." line with the handle for a non-negative handle, a named
	''' code for the four known errors, or explained authorization text for codes below -1000.
	''' </summary>
	Friend Function CheckOutModule(ByVal iModuleNumber As Integer) As String
		Dim test As Integer
		If modules(iModuleNumber) > -1 Then
			LogMessage("Module " & ToSTR(iModuleNumber) & " already checked out")
			CheckOutModule = "OK"	'we already have this module checked-out - OK is longer than "" and that's all the function checks
		Else
			'Module was not checked-out yet
			CheckOutModule = CStr(False)
			test = CKObj.CheckOutModule(iModuleNumber)
			' The slot is set to 0 before the result is examined and is replaced with the real
			' handle only on success.
			modules(iModuleNumber) = 0
			Select Case test
				Case CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_INITCRYPKEY_NOT_CALLED
					LogMessage("Module Check-out failed. INITCRYPKEY_NOT_CALLED")
					CheckOutModule = "INITCRYPKEY_NOT_CALLED"
				Case CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_MAX_SEATSPERTHREAD_EXCEEDED
					LogMessage("Module Check-out failed. MAX_SEATSPERTHREAD_EXCEEDED")
					CheckOutModule = "MAX_SEATSPERTHREAD_EXCEEDED"
				Case CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_NO_FREE_LICENSES
					LogMessage("Module Check-out failed. CHECKOUTINMODULE_NO_FREE_LICENSES")
					CheckOutModule = "CHECKOUTINMODULE_NO_FREE_LICENSES"
				Case CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_INVALID_HANDLE
					LogMessage("Module Check-in failed. Invalid handle. ")
					CheckOutModule = "INVALID_HANDLE"
				Case Else
					' Authorization failures arrive below -1000, and the last two digits are
					' re-signed for ExplainErr. For example, -1012 becomes "-12".
					If test < -1000 Then
						LogMessage("GetAuthorization error during checkout: -" & Right(ToSTR(test), 2) & "... " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKAuthError, "-" & Right(ToSTR(test), 2)))
						CheckOutModule = CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKAuthError, "-" & Right(ToSTR(test), 2))
					ElseIf test > -1 Then
						LogMessage("Module Checked Out: " & ToSTR(iModuleNumber) & " handle: " & ToSTR(test))
						CheckOutModule = "OK - Module Checked Out: " & ToSTR(iModuleNumber) & " Handle: " & ToSTR(test)
						modules(iModuleNumber) = test
					Else
						LogMessage("some other error occurred")
						CheckOutModule = "Other Error: " & ToSTR(test)
					End If
			End Select
		End If
	End Function
	''' <summary>
	''' Releases the handle stored by CheckOutModule. On success it resets the slot to its starting
	''' constant, so the next CheckOutModule asks CrypKey for a new seat. If no handle is held, it
	''' returns an explanatory message and makes no CrypKey call.
	''' </summary>
	Friend Function CheckInModule(ByVal iModuleNumber As Integer) As String
		Dim test As Integer
		If modules(iModuleNumber) > -1 Then
			CheckInModule = CStr(False)
			test = CKObj.CheckInModule(modules(iModuleNumber))
			Select Case test
				Case CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_INITCRYPKEY_NOT_CALLED
					LogMessage("Module Check-out failed. INITCRYPKEY_NOT_CALLED")
					CheckInModule = "INITCRYPKEY_NOT_CALLED"
				Case CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_MAX_SEATSPERTHREAD_EXCEEDED
					LogMessage("Module Check-out failed. MAX_SEATSPERTHREAD_EXCEEDED")
					CheckInModule = "MAX_SEATSPERTHREAD_EXCEEDED"
				Case CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_NO_FREE_LICENSES
					LogMessage("Module Check-out failed. CHECKOUTINMODULE_NO_FREE_LICENSES")
					CheckInModule = "CHECKOUTINMODULE_NO_FREE_LICENSES"
				Case CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_INVALID_HANDLE
					LogMessage("Module Check-in failed. Invalid handle. ")
					CheckInModule = "INVALID_HANDLE"
				Case Else
					' Same decoding as in CheckOutModule: a code such as -1012 is explained as
					' authorization error "-12".
					If test < -1000 Then
						LogMessage("GetAuthorization error during checkin: -" & Right(ToSTR(test), 2) & "... " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKAuthError, "-" & Right(ToSTR(test), 2)))
						CheckInModule = CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKAuthError, "-" & Right(ToSTR(test), 2))
					ElseIf test > -1 Then
						LogMessage("Module Checked in: " & ToSTR(iModuleNumber) & " handle: " & ToSTR(modules(iModuleNumber)))
						CheckInModule = "OK - Module Checked In: " & ToSTR(iModuleNumber)
						modules(iModuleNumber) = CKCheckOUTINModuleErrorEnum.CHECKOUTINMODULE_INITCRYPKEY_NOT_CALLED
					Else
						LogMessage("some other error occurred")
						CheckInModule = "Other Error: " & ToSTR(test)
					End If
			End Select
		Else
			LogMessage("Module " & ToSTR(iModuleNumber) & " cannot be checked in because it is not checked out")
			CheckInModule = "Module " & ToSTR(iModuleNumber) & " cannot be checked in because it is not checked out"	'module not checked out - cannot check in
		End If
	End Function
	''' <summary>
	''' Initializes CrypKey on its own and asks for a 30-day trial with fixed arguments. It returns
	''' True only when ReadyToTryDays succeeds, and otherwise puts the explained error in ErrorCode.
	''' The path argument is not used.
	''' </summary>
	Friend Function CheckTrial(ByVal sPath As String, ByRef ErrorCode As String) As Boolean
		Dim test As Long
		test = CKObj.InitCrypKey(CStr(6), MK, UK, 0, 300)
		test = CKObj.ReadyToTryDays(0, 30, 1, 1)
		If test = CKRetCodeEnum.CK_SUCCESS Then
			LogMessage("Trial License Activated")
			CheckTrial = True
		Else
			LogMessage("Cannot Activate Trial License - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKReadyToTryError, test))
			ErrorCode = "Cannot Activate Trial License - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKReadyToTryError, test)
			CheckTrial = False
			Exit Function
		End If
	End Function
	''' <summary>
	''' Re-checks authorization without touching module seats, using argument 0 where SetModule uses
	''' 1. A failure is logged and returned as False.
	''' </summary>
	Friend Function TimerCheck() As Boolean
		Dim TestAuth As Long
		TestAuth = CKObj.GetAuthorization2(0)
		If TestAuth = CKRetCodeEnum.CK_SUCCESS Then
			TimerCheck = True
		Else
			LogMessage("Not Authorized - " & CKObj.ExplainErr(CrypKeyCOM7Lib.CKExplainEnum.CKAuthError, TestAuth))
			TimerCheck = False
		End If
	End Function
	Friend Function EndCrypKey() As Boolean
		' Any error raised by the COM call jumps to L0, which logs Err.Description and returns
		' False instead of letting the error reach the caller.
		On Error GoTo L0
		CKObj.EndCrypKey()
		LogMessage("Crypkey ended successfully")
		EndCrypKey = True
		Exit Function
L0:
		LogMessage(Err.Description)
		EndCrypKey = False
	End Function
End Class
