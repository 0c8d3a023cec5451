Option Strict Off
Option Explicit On

Partial Module USBKeyMod

	Private Sub AutoUpgradeKey(ByRef file As AKSHASP.HaspFile, ByRef FeatureNum As renveviaHASPProdNumEnum, ByRef AppVerValue As Single, ByRef LocalKeyID As Integer, ByRef FileNum As Integer)
		
		'The AutoUpgradeKey function workds as follows.
		' First you decide which file has the update code and memory locations
		' Then read the key and find what the latest code is
		' Then calculate the next code version
		' Then write the code and file information
		' write the "+1" to the UpdateKey location code
		' write a new version number
		
		Dim i As Integer
		Dim CodeVer As String
		Dim MemoryOffset As Integer
		Dim bytData As Byte
		Dim Status As Integer
		Dim WriteStatus As Integer
		Dim ReadData As AKSHASP.HaspData
		Dim UpdateNum As Integer
		Dim AutoUpgrade As Boolean
		Dim NewCode(5) As Byte
		
		Status = 0
		AutoUpgrade = False
		
		Select Case FeatureNum
			Case renveviaHASPProdNumEnum.renveviaHASPProdNumFathom, renveviaHASPProdNumEnum.renveviaHASPProdNumArrow, renveviaHASPProdNumEnum.renveviaHASPProdNumImpulse, renveviaHASPProdNumEnum.renveviaHASPProdNumMercury, renveviaHASPProdNumEnum.renveviaHASPProdNumTitan
				Call AutoUpdateCodesForApp(LocalKeyID, AutoUpgrade, NewCode)
				
			Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthGSC, renveviaHASPProdNumEnum.renveviaHASPProdNumAroGSC
				Call AutoUpdateCodesForGSC(LocalKeyID, AutoUpgrade, NewCode)
				
			Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthXTS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroXTS
				Call AutoUpdateCodesForXTS(LocalKeyID, AutoUpgrade, NewCode)
				
			Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthAPS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroAPS
				Call AutoUpdateCodesForAPS(LocalKeyID, AutoUpgrade, NewCode)
				
			Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthANS, renveviaHASPProdNumEnum.renveviaHASPProdNumAroANS
				Call AutoUpdateCodesForANS(LocalKeyID, AutoUpgrade, NewCode)
				
			Case renveviaHASPProdNumEnum.renveviaHASPProdNumFthSSL, renveviaHASPProdNumEnum.renveviaHASPProdNumImpSSL
				Call AutoUpdateCodesForSSL(LocalKeyID, AutoUpgrade, NewCode)
				
			Case renveviaHASPProdNumEnum.renveviaHASPProdNumTorneviaData
				'Tornevia data files are not in the AutoUpdate system now.
				' They are normal modules in the AutoUpgrade system
				
			Case renveviaHASPProdNumEnum.renveviaHASPProdNumEUS, renveviaHASPProdNumEnum.renveviaHASPProdNumSteamCalc, renveviaHASPProdNumEnum.renveviaHASPProdNumCPViewer, renveviaHASPProdNumEnum.renveviaHASPProdNumCPAddin
				Call AutoUpdateCodesForApp(LocalKeyID, AutoUpgrade, NewCode)
				
		End Select
		
		If DebugTokens Then
			PrintLine(FileNum, "  App/Module   = " & GetNameFromApp(FeatureNum) & " " & Format(AppVerValue, "#0.0"))
			PrintLine(FileNum, "  AutoUpdate   = " & ToSTR(AutoUpgrade))
		End If
		
		' Features not matched above, such as Tornevia data, leave AutoUpgrade False and nothing is
		' written.
		If AutoUpgrade = False Then Exit Sub
		
		
		' Example: version 5.2 gives "05.2", then "052". Taking the locale decimal symbol out
		' keeps the three digits whatever the culture.
		CodeVer = Format(COMMON.GetAppVersion(), "00.0")
		CodeVer = ReplaceStringWithString(CodeVer, GetDecimalSymbol(), "")
		
		MemoryOffset = GetMemoryOffsetFromApp(FeatureNum)
		
		' The three version digits go to offsets 0 to 2. Positions are scaled by TypeSize(17), so
		' offsets count elements, not bytes.
		For i = 0 To 2
			file.FilePos = (MemoryOffset + i) * file.TypeSize(17)
			bytData = CByte(AscB(CodeVer.Substring(i, 1)))
			WriteStatus = file.WriteByte(bytData)
			If (WriteStatus) Then
				If DebugTokens Then PrintLine(FileNum, "Failed to write to memory location " & ToSTR(MemoryOffset + i) & ".")
				Status = 1
			End If
		Next i
		
		'Start at the 11th byte of this file to write the codes + "1" which makes it the code 1 version... the next version...
		MemoryOffset = MemoryOffset + 10
		
		For i = 1 To 6
			
			' The six codes fill offsets 10 to 15 after the base offset.
			file.FilePos = ((MemoryOffset + i) - 1) * file.TypeSize(17)
			WriteStatus = file.WriteByte(NewCode(i - 1))
			If WriteStatus Then
				If DebugTokens Then PrintLine(FileNum, "Failed to write to memory location " & ToSTR((MemoryOffset + i) - 1) & ".")
				Status = 2
			End If
		Next i
		
		'Next write the global garbage byte
		MemoryOffset = 1
		file.FilePos = MemoryOffset * file.TypeSize(17)
		ReadData = file.ReadByte
		UpdateNum = ReadData.Integer + 1
		' Wraps 255 back to 1, never 0, so the counter always changes and always fits the byte
		' written by CByte.
		If UpdateNum > 255 Then UpdateNum = 1

		WriteStatus = file.WriteByte(CByte(UpdateNum))
		If WriteStatus Then
			If DebugTokens Then PrintLine(FileNum, "Failed to write to update number (" & ToSTR(UpdateNum) & ").")
			Status = 2
		End If
		
		' The version is raised only if every write succeeded; Status 1 or 2 leaves AppVerValue as
		' the caller passed it.
		If Status = 0 Then 
			' The 0.001 is taken off again in the debug line below, so the log shows the plain
			' version.
			AppVerValue = COMMON.GetAppVersion() + 0.001
			
			If DebugTokens Then PrintLine(FileNum, "  Upgraded Ver = " & Format(AppVerValue - 0.001, "#0.0"))
		End If

	End Sub


	Private Sub CheckForInvalidKey(ByRef LocalKey As AKSHASP.Hasp, ByRef CheckID As Integer, ByRef FileNum As Integer, ByRef OKToProceed As Boolean)
		
		'We have had problems with some (very few) keys getting overwritten.
		' This sub will go to the key and try to invalidate it so that further
		' overwritting is not possible...
		
		Dim i As Integer
		Dim StatusPos As Integer
		Dim x As Boolean
		Dim file As AKSHASP.HaspFile
		Dim Status As Integer
		Dim bytData As Byte
		Dim from As Integer
		Dim To_Renamed As Integer
		
		
		x = InvalidKeyList(CheckID)
		
		If x = False Then Exit Sub
		' OKToProceed is cleared before any write, so the caller is blocked even if a later login
		' check exits early or a write fails.
		OKToProceed = False
		
		If DebugTokens Then PrintLine(FileNum, "  KeyID On List= " & ToSTR(CheckID))
		
		file = LocalKey.GetFile(65520)
		
		StatusPos = 2
		file.FilePos = StatusPos * file.TypeSize(17)
		
		If file.IsLoggedIn = False Then
			If DebugTokens Then PrintLine(FileNum, "  Is Logged In = False")
			Exit Sub 'We cannot write to the key if it is not logged in... but then we checked that it was logged in above...
		End If
		
		'Now try to destroy it by overwriting
		bytData = 2
		Status = file.WriteByte(bytData)
		' Write failures are only logged. Wiping carries on regardless.
		If Status Then If DebugTokens Then PrintLine(FileNum, "  Error writing status.")
		
		'Write from 16 to 1279-16
		from = 16
		' The loop covers 16 to 1263 inclusive, so the first 16 elements are left alone apart from
		' the status byte at 2.
		To_Renamed = 1279 - from

		For i = from To CInt(To_Renamed)
			file.FilePos = i * file.TypeSize(17)
			bytData = CByte(0)
			Status = file.WriteByte(bytData)
			If Status Then If DebugTokens Then PrintLine(FileNum, "  Error main at byte #" & ToSTR(i))
		Next i
		
		
		file = Nothing
		
		'Now write a new garbage file in a different location...
		file = LocalKey.GetFile(65522)
		
		'Write from 0 to 447
		from = 0
		To_Renamed = 447
		
		If file.IsLoggedIn = False Then
			If DebugTokens Then PrintLine(FileNum, "  License Is Logged In = False")
			Exit Sub 'We cannot write to the key if it is not logged in... but we have already checked that it is...
		End If
		
		' The loop fills all 448 elements, 0 to 447, with &HFF.
		For i = from To To_Renamed
			file.FilePos = i * file.TypeSize(17)
			bytData = &HFFs
			Status = file.WriteByte(bytData)
			If Status Then If DebugTokens Then PrintLine(FileNum, "  Error main at byte #" & ToSTR(i))
		Next i
		
		file = Nothing
		
	End Sub
	
	
End Module
