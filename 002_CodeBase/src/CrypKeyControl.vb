''' <summary>
''' Wraps one shared CCrypkey object in module state: CheckCrypKey creates and sets it up on the
''' first call, then reuses it through CheckModule once CrypKeyInitialized is True. Each call builds
''' a text report of the settings and the object's Message log into ReturnMessage, and also appends
''' it to Token.dbg when DebugTokens is on. EndCrypKey and CrypKeyTimerCheck act on the same object,
''' so they rely on an earlier CheckCrypKey having created it; Split breaks the log into lines.
''' </summary>
Module CrypKeyControl

#Region " Object Declarations "

    Friend CKObj As CCrypkey
    Friend CrypKeyInitialized As Boolean

#End Region

#Region " CheckCrypkey "

    ''' <summary>
    ''' Returns True when the check for FeatureNum passes. Success on the setup path sets
    ''' CrypKeyInitialized; a failed or throwing SetModule calls EndCrypKey on the object and leaves
    ''' the flag False, so the next call creates a new object and tries again.
    ''' </summary>
    Friend Function CheckCrypKey(ByVal CheckType As Integer, ByVal FeatureNum As renveviaHASPProdNumEnum, _
        ByRef ReturnMessage As String, ByRef ErrorCode As String, ByVal NumNetUsers As Integer, _
        ByVal ProdSerialNum As Long, Optional ByVal newKey As String = "") As Boolean
        
        Dim RetVal As Boolean
        Dim i As Object
        Dim DFile As Integer
        Dim Result(0) As String

        ' The debug file is opened only under DebugTokens, every later write is guarded by the
        ' same flag, and each exit path closes it.
        If DebugTokens Then
            DFile = FreeFile()
            FileOpen(DFile, BuildFilePath("Token.dbg", 1, 0), OpenMode.Append)

            PrintLine(DFile, " ")
            PrintLine(DFile, "Section Written: " & Now)
            PrintLine(DFile, "===== CrypKey SetModule =====")
            PrintLine(DFile, "  App Version = " & AppVersion)
            PrintLine(DFile, "  App Folder  = " & AppDir)
            PrintLine(DFile, "  FeatureNum  = " & FeatureNum)
            PrintLine(DFile, "  Path        = " & PathObj(PathObjEnum.Licenses).CurrentPath)
        End If

        ' ReturnMessage is rebuilt on every call and repeats the debug header, so callers get the
        ' same report without the file.
        ReturnMessage = ""
        ReturnMessage = ReturnMessage & "Section Written: " & Now & ControlChars.CrLf
        ReturnMessage = ReturnMessage & "===== CrypKey SetModule =====" & ControlChars.CrLf
        ReturnMessage = ReturnMessage & "  App Version = " & AppVersion & ControlChars.CrLf
        ReturnMessage = ReturnMessage & "  App Folder  = " & AppDir & ControlChars.CrLf
        ReturnMessage = ReturnMessage & "  FeatureNum  = " & FeatureNum & ControlChars.CrLf
        ReturnMessage = ReturnMessage & "  Path        = " & PathObj(PathObjEnum.Licenses).CurrentPath & ControlChars.CrLf

        If DebugTokens Then PrintLine(DFile, "  CrypKeyInitialized = " & CrypKeyInitialized.ToString())

        If CrypKeyInitialized Then
            ' Already set up: only CheckModule runs, with the app version and the licenses folder.
            If CKObj.CheckModule(CheckType, FeatureNum, ToSTR(GetAppVersion("")), PathObj(PathObjEnum.Licenses).CurrentPath, ErrorCode, True) Then
                RetVal = True
            Else
                RetVal = False
            End If
            If DebugTokens Then PrintLine(DFile, "  ===== log =====")
            ReturnMessage = ReturnMessage & "  ===== log =====" & ControlChars.CrLf
            ' The log is split on CR LF so each line can be appended separately.
            Split(CKObj.Message, ControlChars.CrLf, Result)

            For Each i In Result
                If DebugTokens Then PrintLine(DFile, "  " & i.ToString)
                ReturnMessage = ReturnMessage & i.ToString & ControlChars.CrLf
            Next
            If DebugTokens Then PrintLine(DFile, "===== CrypKey SetModule End =====")
            ReturnMessage = ReturnMessage & "===== CrypKey SetModule End ====="
            If DebugTokens Then FileClose(DFile)

        Else 'NOT Crypkey Initialized

            If DebugTokens Then PrintLine(DFile, "  Setting CKObj = New CCrypkey")

            Try

                ' If creating the object throws, the function returns False at once without
                ' reading the log file below.
                CKObj = New CCrypkey()

                If DebugTokens Then PrintLine(DFile, "  CKObj OK")
            Catch ex As Exception
                If DebugTokens Then PrintLine(DFile, "  CKObj Failed: " & ex.Message)
                ReturnMessage = ReturnMessage & "  CKObj Failed: " & ex.Message & ControlChars.CrLf
                RetVal = False
                If DebugTokens Then FileClose(DFile)
                Return False
            End Try

            If DebugTokens Then PrintLine(DFile, " Calling CKObj.SetModule")

            Try
                ' newKey is passed only here; calls made after setup succeeds never use it.
                If CKObj.SetModule(CheckType, FeatureNum, ToSTR(GetAppVersion("")), PathObj(PathObjEnum.Licenses).CurrentPath, ErrorCode, newKey) = True Then
                    RetVal = True
                    CrypKeyInitialized = True
                Else

                    RetVal = False
                    CKObj.EndCrypKey()
                End If
            Catch ex As Exception

                If DebugTokens Then PrintLine(DFile, " CKObj.SetModule failed")
                RetVal = False
                CKObj.EndCrypKey()
            End Try

            If DebugTokens Then PrintLine(DFile, "  ===== log =====")
            ReturnMessage = ReturnMessage & "  ===== log =====" & ControlChars.CrLf
            Split(CKObj.Message, ControlChars.CrLf, Result)
            For Each i In Result
                If DebugTokens Then PrintLine(DFile, "  " & i.ToString)
                ReturnMessage = ReturnMessage & i.ToString & ControlChars.CrLf
            Next

            Dim FileNum As Integer = FreeFile()
            ' Copies AFT_CK.ckn from the licenses folder into the report, starting at the first
            ' line that begins with four equals signs; lines before that marker are skipped.
            If FileExists(PathObj(PathObjEnum.Licenses).CurrentPath & "\" & "AFT_CK.ckn") Then
                FileOpen(FileNum, PathObj(PathObjEnum.Licenses).CurrentPath & "\" & "AFT_CK.ckn", OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                Dim ConvertString As Boolean = False
                While Not EOF(FileNum)
                    Dim tmpLine As String
                    tmpLine = LineInput(FileNum)
                    If Left(tmpLine, 4) = "====" Then ConvertString = True
                    If ConvertString Then
                        If DebugTokens Then PrintLine(DFile, "    " & tmpLine)
                        ReturnMessage = ReturnMessage & "    " & tmpLine & ControlChars.CrLf 
                    End If
                End While
                FileClose(FileNum)
            End If

            If DebugTokens Then PrintLine(DFile, "===== CrypKey SetModule End =====")
            ReturnMessage = ReturnMessage & "===== CrypKey SetModule End =====" 
            If DebugTokens Then FileClose(DFile)
        End If

        ' Seats and LicenseID are read whenever the object exists, even after a failed check.
        If Not CKObj Is Nothing Then
            NumNetUsers = CInteger(CKObj.Seats)
            ProdSerialNum = CKObj.LicenseID
        End If

        Return RetVal

    End Function

#End Region


    Friend Sub EndCrypKey()
        If CrypKeyInitialized Then
            CKObj.EndCrypKey()
        End If
    End Sub

    ''' <summary>
    ''' Always leaves at least one element; e.g. "a|b|" split on "|" gives "a", "b" and a trailing
    ''' empty string, and a string with no delimiter gives a one-element array holding it.
    ''' </summary>
    Friend Sub Split(ByVal sString As String, ByVal sDelimiter As String, _
    ByRef sResult() As String)
        Dim lCount As Integer = 0
        Dim sData As String = sString

        If InStr(sData, sDelimiter) > 0 Then

            Do While InStr(sData, sDelimiter) > 0
                ReDim Preserve sResult(lCount)
                Dim sTemp As String = Left(sData, InStr(sData, sDelimiter) -  1)
                ' Mid skips past the whole delimiter, so multi-character delimiters such as CR LF
                ' work.
                sData = Mid(sData, InStr(sData, sDelimiter) + Len(sDelimiter))
                sResult(lCount) = sTemp
                lCount = lCount + 1
            Loop

            ReDim Preserve sResult(lCount)
            sResult(lCount) = sData
        Else
            ReDim sResult(0)
            sResult(0) = sData
        End If

    End Sub

    Public Function CrypKeyTimerCheck() As String
        ' An empty string means the timer check passed; otherwise the object's message is
        ' returned.
        If CKObj.TimerCheck() Then Return ""
        Return CKObj.Message
    End Function

End Module
