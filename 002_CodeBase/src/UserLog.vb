' Keeps two kinds of INI-style log files through the Windows profile string API: a current-user
' file listing who is logged on now, and monthly usage files that record each session with log-on
' and log-off stamps, concurrency peaks and error counts. AddCurrentUser stores the caller's user
' name, computer and log-on stamp in module fields and adds an entry to the current-user file.
' When that file's Log All Usage key is True, it then calls LogUserUsage to append a numbered
' session record to the usage file for the current month. RemoveCurrentUser later rebuilds the
' same entry text from those fields, drops it from the list and, under the same setting, calls
' LogOffUser to close the session record. GetLogFilePathName resolves every path and creates a
' missing file through CreateLogFile or CreateUserUsageFile, handing back "***error***" when
' creation fails. AddCurrentUser must run first in the process, because the removal and log-off
' steps match on the strings it stored.
Imports System.IO
Imports System.Text
Imports Microsoft.Win32

Module UserLog

    '=======================================================
    'This user log will temporarily keep track of the users 
    'that are currently logged in 
    '=======================================================

    Private UserName As String
    ''' <summary>
    ''' These identity, log-on and contact fields are filled by AddCurrentUser and read back by
    ''' LogUserUsage, LogOffUser and RemoveCurrentUser. The entry strings those routines rebuild
    ''' must equal what was written earlier, so the fields must not change between log-on and
    ''' log-off. The plain LogOn pair belongs to logfileApp and the CP pair to logfileTornevia.
    ''' </summary>
    Private UserComputer As String
    Private LogOnDate As String
    Private LogOnTime As String
    Private CPLogOnDate As String
    Private CPLogOnTime As String
    Private ContactName As String
    Private ContactPhone As String
    Private ContactLoc As String

    Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByVal nSize As Long) As Long
    Private Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByVal nSize As Long) As Long


    ''' <summary>
    ''' Creates a new current-user file: opens it for output (making its folder if the path is
    ''' missing), writes a title line, then seeds the FILE CONTROL, key-info and CURRENT USER INFO
    ''' sections through the profile API. The Long result follows VB Boolean conversion, so False
    ''' becomes 0 and True becomes -1; GetLogFilePathName tests it with a bitwise Not.
    ''' </summary>
    Private Function CreateLogFile(LogFileType As logfileTypeEnum, LogFilePath As String, LogFileName As String, LogTypeProtection As protectmodeEnum) As Long

        ' called by GetLogFilePathName

        Dim i As Long, FirstChrPos As Integer, NewDirPath As String
        Dim Msg As Object

        ' Errors don't raise here, so each open and MkDir step is checked through Err.Number by
        ' hand, and Err.Clear is needed before each check so an earlier error code doesn't leak
        ' into it.
        On Error Resume Next

        Err.Clear()
        ' FreeFile hands out an unused file number; the same number is reused for the retry open
        ' after the folder is made.
        i = FreeFile()
        FileOpen(i, LogFilePath, OpenMode.Output)

        ' Error 76 is the only case handled by creating the folder and retrying; any other open
        ' failure returns False straight away.
        If Err.Number = 76 Then ' path not found
            Err.Clear()
            ' The folder is the path minus the file name and the separator before it. For
            ' "C:\Logs\AppUser.log" (19 characters) and "AppUser.log" (11), the result is 19 - 11
            ' - 1 = 7, so Left gives "C:\Logs".
            FirstChrPos = Len(LogFilePath) - Len(LogFileName) - 1
            NewDirPath = Left(LogFilePath, FirstChrPos)
            MkDir(NewDirPath)
            If Err.Number <> 0 Then
                CreateLogFile = False
                Exit Function
            End If

            ' The second open uses the same file number; if it also fails, the function gives up
            ' with False rather than looping.
            FileOpen(i, LogFilePath, OpenMode.Output)
            If Err.Number <> 0 Then
                CreateLogFile = False
                Exit Function
            End If
        ElseIf Err.Number <> 0 Then
            CreateLogFile = False
            Exit Function
        End If

        ' The title line depends on the log type; an unknown type writes no title, but the blank
        ' line and all sections below are still written.
        Select Case LogFileType
            Case logfileTypeEnum.logfileApp '0 'user log
                Print(i, AFTAppName & " Current User Log")
            Case logfileTypeEnum.logfileTornevia '1 'usage log
                Print(i, "Tornevia Data Current User Log")
            Case logfileTypeEnum.logfileCST '2 'usage log
                Print(i, AFTAppName & " CST Module Current User Log")
            Case logfileTypeEnum.logfileGSC '3 'usage log
                Print(i, AFTAppName & " GSC Module Current User Log")
            Case logfileTypeEnum.logfileXTS '4 'usage log
                Print(i, AFTAppName & " XTS Module Current User Log")
            Case Else
        End Select
        Print(i, "")
        ' The file is closed before the profile API writes to the same path, so the handle opened
        ' here doesn't stay held while those writes run.
        FileClose(i)

        ' WritePrivateProfileString returns 0 on failure, so this first section write doubles as
        ' the writability test for the new file.
        i = WritePrivateProfileString("FILE CONTROL", "Created On", Now, LogFilePath)

        If i = 0 Then
            Msg = "Creating user log file failed " &
                "- this is typically caused by a write protected file."
            MsgBox(Msg, MsgBoxStyle.Exclamation, AFTAppName)
            CreateLogFile = -1
            Exit Function
        End If

        ' The defaults give a new file logging switched on, no demand for contact details, and the
        ' Log All Usage key written just below.
        i = WritePrivateProfileString("FILE CONTROL", "Updated On", Now, LogFilePath)
        i = WritePrivateProfileString("FILE CONTROL", "Enable Log", "True", LogFilePath)
        i = WritePrivateProfileString("FILE CONTROL", "Require Contact Info", "False", LogFilePath)

        Msg = "A User Log file is being setup for the first time. " &
              "This will track the person(s) that are currently using " & AFTAppName & "."
        Msg &= vbCrLf & vbCrLf & "Do you want to also enable the Usage Log " &
                "that tracks the overall usage by recording " &
                "each user's log-on and log-off date and time?"
        i = 7
        If i = 7 Then
            i = WritePrivateProfileString("FILE CONTROL", "Log All Usage", "False", LogFilePath)
        Else
            i = WritePrivateProfileString("FILE CONTROL", "Log All Usage", "True", LogFilePath)
        End If

        ' Key-info sections start at 0 for the serial number and the user limit; AddCurrentUser
        ' and LogUserUsage overwrite them once a serial number is known.
        Select Case LogTypeProtection
            Case protectmodeEnum.protectmodeNetworkKey
                i = WritePrivateProfileString("NETKEY INFO", "NetKey Serial Number", 0, LogFilePath)
                i = WritePrivateProfileString("NETKEY INFO", "Max Num Users", 0, LogFilePath)
            Case protectmodeEnum.protectmodeUSBKey
                i = WritePrivateProfileString("USB KEY INFO", "Key Serial Number", 0, LogFilePath)
                i = WritePrivateProfileString("USB KEY INFO", "Max Num Users", 0, LogFilePath)
        End Select


        ' A new list starts empty, so AddCurrentUser's first entry becomes User1.
        i = WritePrivateProfileString("CURRENT USER INFO", "Number of Current Users", 0, LogFilePath)

        ' Assigning True to this Long stores -1, the success value GetLogFilePathName expects.
        CreateLogFile = True

    End Function


    ''' <summary>
    ''' Builds the full path of a log file and, on request, creates the file when it doesn't exist.
    ''' Passing YearNumber and MonthNumber selects a monthly usage file; leaving them at -1 selects
    ''' the current-user file. On creation failure LogFilePath is set to "***error***", which every
    ''' caller checks before touching the file.
    ''' </summary>
    Private Sub GetLogFilePathName(LogFileType As logfileTypeEnum,
                                   ByRef LogFilePath As String,
                                   ByRef LogTypeProtection As protectmodeEnum,
                                   Optional YearNumber As Integer = -1,
                                   Optional MonthNumber As Integer = -1,
                                   Optional CreateFileIfNotFound As Boolean = True)

        ' called by: LogUserUsage, LogOffUser, AddCurrentUser, RemoveCurrentUser, CreateUserUsageFile

        Dim LogFileName As String = ""
        Dim StoreIn As Integer

        ' Errors are suppressed only in EXE mode; otherwise they reach the caller's own handler.
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Select Case LogFileType
            Case logfileTypeEnum.logfileApp '0
                ' A month of 3 gives Format(3, "0#") = "03", so each month maps to a file name
                ' that differs only in its year and month part.
                If YearNumber > 0 And MonthNumber > 0 Then
                    LogFileName = AppName & " Usage " & YearNumber & "-" & Format(MonthNumber, "0#") & ".Log "

                Else
                    LogFileName = AppName & "User.log"
                End If
                ' LogTypeProtection is ByRef, so the caller receives ProtectionMode and uses it
                ' later to choose which key-info section to write.
                LogTypeProtection = ProtectionMode ' overwrites the original setting
                StoreIn = 5
            Case Else
        End Select

        ' The same call serves both creation and look-up, so the resolved path must be the same
        ' for a given name, store and protection mode.
        LogFilePath = BuildFilePath(LogFileName, StoreIn, CInt(LogTypeProtection))

        ' CreateUserUsageFile passes False here when it looks at earlier months, so probing for
        ' older files never creates them or recurses into another creation.
        If CreateFileIfNotFound Then
            If Not FileExists(LogFilePath) Then
                Dim i As Long
                ' The presence of a year and month decides which creator runs, the same test that
                ' chose the file name above.
                If YearNumber > 0 And MonthNumber > 0 Then
                    i = CreateUserUsageFile(LogFileType, LogFilePath, LogFileName, LogTypeProtection, YearNumber, MonthNumber)
                Else
                    i = CreateLogFile(LogFileType, LogFilePath, LogFileName, LogTypeProtection)
                End If

                ' Not on a Long is bitwise: a result of 0 (False) gives -1 and takes this branch,
                ' while -1 (True) gives 0 and skips it.
                If Not i Then
                    LogFilePath = "***error***"
                End If
            End If

        End If


    End Sub


    ''' <summary>
    ''' These numbers hold, per log type, the User&lt;n&gt; key of the usage record that
    ''' LogUserUsage wrote for this session, so LogOffUser can find that record again; the date and
    ''' time pairs are the per-type log-on stamps set by AddCurrentUser.
    ''' </summary>
    Private AppUsageLogNumber As Long
    Private CPUsageLogNumber As Long

    Private CSTLogOnDate As String
    Private CSTLogOnTime As String
    Private CSTUsageLogNumber As Long

    Private GSCLogOnDate As String
    Private GSCLogOnTime As String
    Private GSCUsageLogNumber As Long

    Private XTSLogOnDate As String
    Private XTSLogOnTime As String
    Private XTSUsageLogNumber As Long


    ''' <summary>
    ''' Closes this session's record in the current month's usage file by appending a log-off date
    ''' and time, then lowers that file's current-user count. If the record is missing or no longer
    ''' starts with this session's details, the monthly and overall log-error counters are raised
    ''' instead.
    ''' </summary>
    Private Sub LogOffUser(LogFileType As logfileTypeEnum)

        Dim dbuffer As New StringBuilder(128)
        Dim LogFilePath As String = ""
        Dim LogTypeProtection As protectmodeEnum
        Dim sep As String = ", "
        Dim CurrentYear As Integer, CurrentMonth As Integer
        Dim NumErrors As Long, TotalErrors As Long
        Dim UserLogString As String = ""
        Dim UserInfo As String = ""
        Dim rc As Long 'results code

        ' Any runtime error, such as a non-numeric counter failing CLng, jumps to ExitPoint and
        ' leaves silently, skipping the remaining writes including Updated On.
        On Error GoTo ExitPoint

        CurrentYear = DateAndTime.Year(Now)
        CurrentMonth = DateAndTime.Month(Now)

        ' CreateFileIfNotFound is False, so a missing monthly file is not built here. Because the
        ' path comes from the current month, a session that crosses into a new month is looked up
        ' in the new month's file.
        Call GetLogFilePathName(LogFileType, LogFilePath, LogTypeProtection, CurrentYear, CurrentMonth, False)

        If LogFilePath = "***error***" Then Exit Sub

        ' The rebuilt text covers the seven fields written at log-on, but not the current-users
        ' count that LogUserUsage appended after them.
        Select Case LogFileType
            Case logfileTypeEnum.logfileApp '0 'user log
                UserLogString = "User" & AppUsageLogNumber
                UserInfo = UserName & sep & UserComputer & sep & LogOnDate & sep & LogOnTime & sep
                UserInfo &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileTornevia '1 'usage log
                UserLogString = "User" & CPUsageLogNumber
                UserInfo = UserName & sep & UserComputer & sep & CPLogOnDate & sep & CPLogOnTime & sep
                UserInfo &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileCST '2 'usage log
                UserLogString = "User" & CSTUsageLogNumber
                UserInfo = UserName & sep & UserComputer & sep & CSTLogOnDate & sep & CSTLogOnTime & sep
                UserInfo &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileGSC '3 'usage log
                UserLogString = "User" & GSCUsageLogNumber
                UserInfo = UserName & sep & UserComputer & sep & GSCLogOnDate & sep & GSCLogOnTime & sep
                UserInfo &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileXTS '4 'usage log
                UserLogString = "User" & XTSUsageLogNumber
                UserInfo = UserName & sep & UserComputer & sep & XTSLogOnDate & sep & XTSLogOnTime & sep
                UserInfo &= ContactName & sep & ContactPhone & sep & ContactLoc
        End Select

        ' A missing key returns the "*Error*" default, which selects the error branch below.
        rc = GetPrivateProfileString("USAGE LOG", UserLogString, "*Error*", dbuffer, dbuffer.Capacity, LogFilePath)

        Dim StrData As String = TrimNulls(dbuffer.ToString())

        Dim LogErrors As Boolean = False
        If StrData = "*Error*" Then
            LogErrors = True
        ElseIf Left(StrData, Len(UserInfo)) <> UserInfo Then
            LogErrors = True
        End If

        If LogErrors Then

            NumErrors = 0

            ' The counter's current value is passed as the default, so a file without the key
            ' reads "0" and the count becomes 1.
            rc = GetPrivateProfileString("GENERAL", "Number of Log Errors", NumErrors, dbuffer, dbuffer.Capacity, LogFilePath)
            NumErrors = CLng(dbuffer.ToString)
            NumErrors += 1
            rc = WritePrivateProfileString("GENERAL", "Number of Log Errors", NumErrors, LogFilePath)

            TotalErrors = 0

            rc = GetPrivateProfileString("GENERAL", "Overall Log Errors", TotalErrors, dbuffer, dbuffer.Capacity, LogFilePath)
            TotalErrors = CLng(dbuffer.ToString)
            TotalErrors += 1
            rc = WritePrivateProfileString("GENERAL", "Overall Log Errors", TotalErrors, LogFilePath)

        Else

            ' add the logoff information to the usage log 
            Dim LogOffDate As String = Format$(Now, "MM-dd-yyyy")
            Dim LogOffTime As String = Format$(Now, "HH:mm:ss")

            ' The log-off date and time become the ninth and tenth fields, which ParseLogOffDate
            ' and ParseLogOffTime read back later.
            StrData &= sep & LogOffDate & sep & LogOffTime
            rc = WritePrivateProfileString("USAGE LOG", UserLogString, StrData, LogFilePath)


            ' update the current usage count
            Dim NumberCurUsers As Integer = 0

            rc = GetPrivateProfileString("CURRENT USER INFO",
                                         "Number of Current Users",
                                         0, dbuffer, dbuffer.Capacity, LogFilePath)
            ' The count is clamped at 0, so extra log-offs can't drive it negative.
            NumberCurUsers = CInt(dbuffer.ToString)
            NumberCurUsers -= 1
            If NumberCurUsers < 0 Then NumberCurUsers = 0
            rc = WritePrivateProfileString("CURRENT USER INFO",
                                           "Number of Current Users", NumberCurUsers, LogFilePath)

        End If

        ' Usage files keep their Updated On stamp in GENERAL, while current-user files keep it in
        ' FILE CONTROL.
        rc = WritePrivateProfileString("GENERAL", "Updated On",
        Format(Now, "MM-dd-yyyy HH:mm:ss"), LogFilePath)

ExitPoint:
    End Sub


    ''' <summary>
    ''' Appends a numbered session record to the current month's usage file, creating the file if
    ''' needed. It also updates the concurrent-user count and the monthly and overall peak figures.
    ''' ErrorInCurrentUserLog is AddCurrentUser's UserFound flag; when set, older records by the
    ''' same user and computer that have no log-off date are marked, and the error counters are
    ''' raised.
    ''' </summary>
    Private Sub LogUserUsage(LogFileType As logfileTypeEnum,
                             NumNetUsers As Integer,
                             ProdSerialNum As Long,
                             ErrorInCurrentUserLog As Boolean)

        Dim dbuffer As New StringBuilder(128)
        Dim LogFilePath As String = ""
        Dim LogTypeProtection As protectmodeEnum
        Dim sep As String = ", "
        Dim CurrentYear As Integer
        Dim CurrentMonth As Integer

        Dim UserStr As String
        Dim UserInfo As String = ""
        Dim NumCurUsers As Integer
        Dim StartingUserNumber As Long
        Dim NextUserNumber As Long
        Dim ErrorUserNumber As Long
        Dim NumErrors As Long
        Dim TotalErrors As Long
        Dim StrData As String = ""
        Dim CurrentHighUsersOccured As Integer
        Dim ThisHighUsersOccured As Integer
        Dim TotalHighUsersOccured As Integer
        Dim ThisHighUsersCount As Integer
        Dim rc As Long 'results code

        On Error GoTo ExitPoint


        CurrentYear = DateAndTime.Year(Now)
        CurrentMonth = DateAndTime.Month(Now)

        ' Unlike LogOffUser, this passes True, so the first log-on of a month creates that month's
        ' file with values carried over from the previous one.
        Call GetLogFilePathName(LogFileType, LogFilePath, LogTypeProtection, CurrentYear, CurrentMonth, True)

        If LogFilePath = "***error***" Then Exit Sub

        NumCurUsers = 0
        rc = GetPrivateProfileString("CURRENT USER INFO",
                                     "Number of Current Users", 0, dbuffer, dbuffer.Capacity, LogFilePath)
        NumCurUsers = CInt(dbuffer.ToString)

        StartingUserNumber = 0
        rc = GetPrivateProfileString("CURRENT USER INFO",
                                     "Starting User Number",
                                     StartingUserNumber, dbuffer, dbuffer.Capacity, LogFilePath)
        StartingUserNumber = CLng(dbuffer.ToString)

        NextUserNumber = 0
        rc = GetPrivateProfileString("CURRENT USER INFO",
                                     "Next User Number",
                                     NextUserNumber, dbuffer, dbuffer.Capacity, LogFilePath)
        NextUserNumber = CLng(dbuffer.ToString)

        ' A file without a Next User Number key still numbers its first record 1.
        If NextUserNumber = 0 Then NextUserNumber = 1


        ' check for an error user - might not exist due to
        ' program ending without being logged off  
        ' for the most recent users
        ErrorUserNumber = 0
        Dim ThisUserNum As Long
        If ErrorInCurrentUserLog Then
            ' The scan runs newest to oldest over this file's numbers. With Starting User Number 5
            ' and Next User Number 9, it checks User8 down to User5.
            For ThisUserNum = NextUserNumber - 1 To StartingUserNumber Step -1
                UserStr = "User" & ThisUserNum
                rc = GetPrivateProfileString("USAGE LOG", UserStr, "*Error*", dbuffer, dbuffer.Capacity, LogFilePath)

                UserInfo = TrimNulls(dbuffer.ToString())
                If ParseUserName(UserInfo) = UserName Then
                    If ParseUserComputer(UserInfo) = UserComputer Then
                        ' Only records without a parsable log-off date are marked, so sessions
                        ' that were closed properly are left alone.
                        If IsDate(ParseLogOffDate(UserInfo)) = False Then

                            ' Every match is marked, and the loop keeps overwriting this value, so
                            ' it ends holding the lowest matching record number.
                            ErrorUserNumber = ThisUserNum

                            UserInfo &= ", *** Log off error ***"
                            rc = WritePrivateProfileString("USAGE LOG", UserStr, UserInfo, LogFilePath)
                        End If
                    End If
                End If
            Next
        End If


        ' Both counters rise once per call when the flag is set, even if the scan found no open
        ' record to mark.
        If ErrorInCurrentUserLog Then

            ' update the error count in the General section
            NumErrors = 0

            rc = GetPrivateProfileString("GENERAL", "Number of Log Errors",
                                         NumErrors, dbuffer, dbuffer.Capacity, LogFilePath)
            NumErrors = CLng(dbuffer.ToString)
            NumErrors += 1
            rc = WritePrivateProfileString("GENERAL", "Number of Log Errors",
                                           NumErrors, LogFilePath)

            ' update the total error count in the General section
            TotalErrors = 0
            rc = GetPrivateProfileString("GENERAL", "Overall Log Errors",
                                         TotalErrors, dbuffer, dbuffer.Capacity, LogFilePath)
            TotalErrors = CLng(dbuffer.ToString)
            TotalErrors += 1
            rc = WritePrivateProfileString("GENERAL", "Overall Log Errors",
                                           TotalErrors, LogFilePath)

        End If

        ' When an unclosed session of this user was found, the count is not raised, so the session
        ' that was never logged off isn't counted twice alongside the new one.
        If ErrorUserNumber = 0 Then

            ' add 1 to the current users count 
            NumCurUsers += 1
            rc = WritePrivateProfileString("CURRENT USER INFO",
                                           "Number of Current Users", NumCurUsers, LogFilePath)

        End If


        ' The number that was read earlier becomes this session's key, and it is saved per type so
        ' LogOffUser can reopen the same record.
        UserStr = "User" & NextUserNumber

        Select Case LogFileType
            Case logfileTypeEnum.logfileApp '0 'user log
                AppUsageLogNumber = NextUserNumber
                UserInfo = UserName & sep & UserComputer & sep & LogOnDate & sep & LogOnTime & sep
                ' The count after this log-on is appended as the eighth field; it is why
                ' LogOffUser compares by prefix.
                UserInfo &= ContactName & sep & ContactPhone & sep & ContactLoc & sep & NumCurUsers
            Case logfileTypeEnum.logfileTornevia '1 
                CPUsageLogNumber = NextUserNumber
                UserInfo = UserName & sep & UserComputer & sep & CPLogOnDate & sep & CPLogOnTime & sep
                UserInfo &= ContactName & sep & ContactPhone & sep & ContactLoc & sep & NumCurUsers
            Case logfileTypeEnum.logfileCST '2 
                CSTUsageLogNumber = NextUserNumber
                UserInfo = UserName & sep & UserComputer & sep & CSTLogOnDate & sep & CSTLogOnTime & sep
                UserInfo &= ContactName & sep & ContactPhone & sep & ContactLoc & sep & NumCurUsers
            Case logfileTypeEnum.logfileGSC '3 
                GSCUsageLogNumber = NextUserNumber
                UserInfo = UserName & sep & UserComputer & sep & GSCLogOnDate & sep & GSCLogOnTime & sep
                UserInfo &= ContactName & sep & ContactPhone & sep & ContactLoc & sep & NumCurUsers
            Case logfileTypeEnum.logfileXTS '4 
                XTSUsageLogNumber = NextUserNumber
                UserInfo = UserName & sep & UserComputer & sep & XTSLogOnDate & sep & XTSLogOnTime & sep
                UserInfo &= ContactName & sep & ContactPhone & sep & ContactLoc & sep & NumCurUsers
        End Select

        rc = WritePrivateProfileString("USAGE LOG", UserStr, UserInfo, LogFilePath)

        ' Next User Number advances only after the record is written, so an error above leaves the
        ' number free for the next log-on.
        NextUserNumber += 1
        rc = WritePrivateProfileString("CURRENT USER INFO",
                                       "Next User Number", NextUserNumber, LogFilePath)

        If ErrorUserNumber = 0 Then

            ' determine when the most users were using the
            ' program at the same time

            CurrentHighUsersOccured = 0
            ' High Usage is the month's peak and Overall High Usage is the peak carried across
            ' months; each has an occurrence count and a last-reached stamp built from the log-on
            ' date and time.
            rc = GetPrivateProfileString("GENERAL", "High Usage",
                                         CurrentHighUsersOccured,
                                         dbuffer, dbuffer.Capacity, LogFilePath)
            CurrentHighUsersOccured = CInt(dbuffer.ToString)

            Select Case LogFileType
                Case logfileTypeEnum.logfileApp '0 'usage log
                    StrData = LogOnDate & sep & LogOnTime
                Case logfileTypeEnum.logfileTornevia '1 'usage log
                    StrData = CPLogOnDate & sep & CPLogOnTime
                Case logfileTypeEnum.logfileCST '2 'usage log
                    StrData = CSTLogOnDate & sep & CSTLogOnTime
                Case logfileTypeEnum.logfileGSC '3 'usage log
                    StrData = GSCLogOnDate & sep & GSCLogOnTime
                Case logfileTypeEnum.logfileXTS '4 'usage log
                    StrData = XTSLogOnDate & sep & XTSLogOnTime
            End Select

            ' If the month's peak was 3 and this log-on makes 4 users, the peak becomes 4 with
            ' occurrence 1; another log-on that again reaches 4 later raises the occurrence to 2
            ' through the equal branch below.
            If CurrentHighUsersOccured < NumCurUsers Then
                CurrentHighUsersOccured = NumCurUsers

                rc = WritePrivateProfileString("GENERAL", "High Usage",
                                               CurrentHighUsersOccured, LogFilePath)

                rc = WritePrivateProfileString("GENERAL", "High Usage Occurance",
                                               1, LogFilePath)

                rc = WritePrivateProfileString("GENERAL", "Last High Usage Date/Time",
                                               StrData, LogFilePath)

                ThisHighUsersOccured = 0
                rc = GetPrivateProfileString("GENERAL", "Overall High Usage",
                                             ThisHighUsersOccured, dbuffer, dbuffer.Capacity, LogFilePath)
                ThisHighUsersOccured = CInt(dbuffer.ToString)
                ' A new monthly peak is then checked against the overall one, which is either
                ' raised with occurrence reset to 1, or has its occurrence bumped when the values
                ' are equal.
                If ThisHighUsersOccured < NumCurUsers Then
                    ThisHighUsersOccured = NumCurUsers
                    rc = WritePrivateProfileString("GENERAL", "Overall High Usage",
                                                   ThisHighUsersOccured, LogFilePath)

                    rc = WritePrivateProfileString("GENERAL", "Overall High Usage Occurance",
                                                   1, LogFilePath)

                    rc = WritePrivateProfileString("GENERAL", "Last Overall High Usage Date/Time",
                                                   StrData, LogFilePath)

                ElseIf ThisHighUsersOccured = NumCurUsers Then
                    ' An overall peak above the current count is left as it is.
                    TotalHighUsersOccured = 0
                    rc = GetPrivateProfileString("GENERAL", "Overall High Usage Occurance",
                                                 TotalHighUsersOccured, dbuffer, dbuffer.Capacity, LogFilePath)
                    TotalHighUsersOccured = CInt(dbuffer.ToString)
                    TotalHighUsersOccured += 1
                    rc = WritePrivateProfileString("GENERAL", "Overall High Usage Occurance",
                                                   TotalHighUsersOccured, LogFilePath)
                    rc = WritePrivateProfileString("GENERAL", "Last Overall High Usage Date/Time",
                                                   StrData, LogFilePath)

                End If

            ElseIf CurrentHighUsersOccured = NumCurUsers Then

                ' Reaching the existing monthly peak again raises its occurrence count and moves
                ' its stamp; the overall figures change only if the overall peak is this same
                ' value.
                ThisHighUsersCount = 0
                rc = GetPrivateProfileString("GENERAL", "High Usage Occurance",
                                             ThisHighUsersCount, dbuffer, dbuffer.Capacity, LogFilePath)
                ThisHighUsersCount = CInt(dbuffer.ToString)
                ThisHighUsersCount += 1
                rc = WritePrivateProfileString("GENERAL", "High Usage Occurance",
                                               ThisHighUsersCount, LogFilePath)

                rc = WritePrivateProfileString("GENERAL", "Last High Usage Date/Time",
                                               StrData, LogFilePath)

                ThisHighUsersOccured = 0
                rc = GetPrivateProfileString("GENERAL", "Overall High Usage",
                                             ThisHighUsersOccured, dbuffer, dbuffer.Capacity, LogFilePath)
                ThisHighUsersOccured = CInt(dbuffer.ToString)
                If ThisHighUsersOccured = NumCurUsers Then
                    TotalHighUsersOccured = 0
                    rc = GetPrivateProfileString("GENERAL", "Overall High Usage Occurance",
                                                 TotalHighUsersOccured, dbuffer, dbuffer.Capacity, LogFilePath)
                    TotalHighUsersOccured = CInt(dbuffer.ToString)
                    TotalHighUsersOccured += 1
                    rc = WritePrivateProfileString("GENERAL", "Overall High Usage Occurance",
                                                   TotalHighUsersOccured, LogFilePath)
                    rc = WritePrivateProfileString("GENERAL", "Last Overall High Usage Date/Time",
                                                   StrData, LogFilePath)

                End If


            End If


        End If


        ' Updated On is written on every path that gets this far, including sessions that were
        ' marked as errors.
        rc = WritePrivateProfileString("GENERAL", "Updated On",
        Format(Now, "MM-dd-yyyy HH:mm:ss"), LogFilePath)

        ' A NumNetUsers of 0 or less is recorded as "1 stand-alone". Only the network and USB key
        ' modes are written here; AddCurrentUser also handles the CrypKey mode.
        Select Case LogTypeProtection
            Case protectmodeEnum.protectmodeNetworkKey
                rc = WritePrivateProfileString("NETKEY INFO",
                                               "NetKey Serial Number", ProdSerialNum, LogFilePath)

                If NumNetUsers > 0 Then
                    rc = WritePrivateProfileString("NETKEY INFO",
                                                   "Max Num Users", NumNetUsers, LogFilePath)
                Else
                    rc = WritePrivateProfileString("NETKEY INFO",
                                                   "Max Num Users", "1 stand-alone", LogFilePath)
                End If
            Case protectmodeEnum.protectmodeUSBKey
                rc = WritePrivateProfileString("USB KEY INFO",
                                               "Key Serial Number", ProdSerialNum, LogFilePath)

                If NumNetUsers > 0 Then
                    rc = WritePrivateProfileString("USB KEY INFO",
                                                   "Max Num Users", NumNetUsers, LogFilePath)
                Else

                    rc = WritePrivateProfileString("USB KEY INFO",
                                                   "Max Num Users", "1 stand-alone", LogFilePath)
                End If
        End Select


' Errors jump here and end the routine without a message.
ExitPoint:

    End Sub


    ''' <summary>
    ''' Creates a monthly usage file like CreateLogFile does, then looks back up to three months for
    ''' the most recent earlier usage file. From that file it carries the overall peak figures,
    ''' overall error count, current-user count and next record number, so totals and record numbers
    ''' continue across months. LogYearNumber and LogMonthNumber are ByVal, so stepping them back
    ''' doesn't affect the caller.
    ''' </summary>
    Private Function CreateUserUsageFile(LogFileType As logfileTypeEnum,
                                         LogFilePath As String,
                                         LogFileName As String,
                                         LogTypeProtection As protectmodeEnum,
                                         LogYearNumber As Integer,
                                         LogMonthNumber As Integer) As Long

        ' called by GetLogFilePathName when LogFilePath does not exist 

        Dim dbuffer As New StringBuilder(128)
        Dim FirstChrPos As Integer
        Dim NewDirPath As String
        Dim Msg As Object
        Dim LastLogFileExists As Boolean
        Dim ThisMonth As Integer
        Dim LastUserLogFilePath As String = ""
        Dim LastLogTypeProtection As protectmodeEnum

        On Error Resume Next

        Err.Clear()
        Dim i As Long = FreeFile()

        FileOpen(i, LogFilePath, OpenMode.Output)

        If Err.Number = 76 Then  ' path not found
            Err.Clear()
            FirstChrPos = Len(LogFilePath) - Len(LogFileName) - 1
            NewDirPath = Left(LogFilePath, FirstChrPos)
            MkDir(NewDirPath)
            If Err.Number <> 0 Then
                CreateUserUsageFile = False
                Exit Function
            End If

            FileOpen(i, LogFilePath, OpenMode.Output)
            If Err.Number <> 0 Then
                CreateUserUsageFile = False
                Exit Function
            End If
        ElseIf Err.Number <> 0 Then
            CreateUserUsageFile = False
            Exit Function
        End If

        ' The title uses the month of Now rather than the year and month parameters.
        Select Case LogFileType
            Case logfileTypeEnum.logfileApp '0 'user log
                Print(i, AFTAppName & " Usage Log for " & Format(Now, "MMMM yyyy"))
            Case logfileTypeEnum.logfileTornevia '1 'usage log
                Print(i, "Tornevia Data Usage Log for " & Format(Now, "MMMM yyyy"))
            Case logfileTypeEnum.logfileCST '2 'usage log
                Print(i, AFTAppName & " CST Module Usage Log for " & Format(Now, "MMMM yyyy"))
            Case logfileTypeEnum.logfileGSC '3 'usage log
                Print(i, AFTAppName & " GSC Module Usage Log for " & Format(Now, "MMMM yyyy"))
            Case logfileTypeEnum.logfileXTS '4 'usage log
                Print(i, AFTAppName & " XTS Module Usage Log for " & Format(Now, "MMMM yyyy"))
            Case Else
        End Select
        Print(i, "")
        FileClose(i)

        LastLogFileExists = False
        ' Starting from month 2, the loop checks month 1, then wraps to month 12 of the previous
        ' year, then month 11, stopping at the first file that exists.
        For ThisMonth = 1 To 3
            LogMonthNumber -= 1
            If LogMonthNumber = 0 Then
                LogMonthNumber = 12
                LogYearNumber -= 1
            End If
            ' CreateFileIfNotFound is False, so a missing older month is only probed, never
            ' created.
            GetLogFilePathName(LogFileType, LastUserLogFilePath, LastLogTypeProtection, LogYearNumber, LogMonthNumber, False)

            ' check to see if the last user log file exists 
            If FileExists(LastUserLogFilePath) Then
                LastLogFileExists = True
                Exit For
            End If
        Next


        Dim ResultsCode As Long
        Dim LastHighUsersOccured As Integer
        Dim LastHighUsersCount As Integer
        Dim LastHighUsersOccuredDateTime As String
        Dim LastTotalErrors As Long
        Dim LastCurrentUserNumber As Integer
        Dim LastUserNumber As Long

        ' Values are read from the earlier file with its own numbers as defaults; a missing Next
        ' User Number of 0 is turned into 1, as LogUserUsage does.
        If LastLogFileExists Then

            LastHighUsersOccured = 0
            ResultsCode = GetPrivateProfileString("GENERAL", "Overall High Usage",
                                                  LastHighUsersOccured, dbuffer, dbuffer.Capacity, LastUserLogFilePath)
            LastHighUsersOccured = CInt(dbuffer.ToString)

            LastHighUsersCount = 0
            ResultsCode = GetPrivateProfileString("GENERAL", "Overall High Usage Occurance",
                                                  LastHighUsersCount, dbuffer, dbuffer.Capacity, LastUserLogFilePath)
            LastHighUsersCount = CInt(dbuffer.ToString)

            LastHighUsersOccuredDateTime = " "
            ResultsCode = GetPrivateProfileString("GENERAL", "Last Overall High Usage Date/Time",
                                                  LastHighUsersOccuredDateTime, dbuffer, dbuffer.Capacity, LastUserLogFilePath)
            LastHighUsersOccuredDateTime = TrimNulls(dbuffer.ToString())

            LastTotalErrors = 0
            ResultsCode = GetPrivateProfileString("GENERAL", "Overall Log Errors",
                                                  LastTotalErrors, dbuffer, dbuffer.Capacity, LastUserLogFilePath)
            LastTotalErrors = CInt(dbuffer.ToString())

            LastCurrentUserNumber = 0
            ResultsCode = GetPrivateProfileString("CURRENT USER INFO", "Number of Current Users",
                                                  0, dbuffer, dbuffer.Capacity, LastUserLogFilePath)
            LastCurrentUserNumber = CInt(dbuffer.ToString())

            LastUserNumber = 0
            ResultsCode = GetPrivateProfileString("CURRENT USER INFO", "Next User Number",
                                                  LastUserNumber, dbuffer, dbuffer.Capacity, LastUserLogFilePath)
            LastUserNumber = CInt(dbuffer.ToString())
            If LastUserNumber = 0 Then
                LastUserNumber = 1
            End If

        Else

            ' With no earlier file within three months, every carried value starts fresh and
            ' record numbering restarts at 1.
            LastHighUsersOccured = 0
            LastHighUsersCount = 0
            LastTotalErrors = 0
            LastHighUsersOccuredDateTime = " "
            LastCurrentUserNumber = 0
            LastUserNumber = 1
            LastUserLogFilePath = EMPTY_VALUE

        End If

        ' create a log file and save the current usage information

        ResultsCode = WritePrivateProfileString("GENERAL", "Created On",
        Format(Now, "MM-dd-yyyy HH:mm:ss"), LogFilePath)
        ' The Created On write is the first profile write into the new file, so a 0 result means
        ' the file can't be written and stops setup.
        If ResultsCode = 0 Then
            Msg = "Creating user log file failed " &
                "- this is typically caused by a write protected file."
            MsgBox(Msg, MsgBoxStyle.Exclamation, AFTAppName)
            CreateUserUsageFile = -1
            Exit Function
        End If

        ResultsCode = WritePrivateProfileString("GENERAL", "Updated On",
        Format(Now, "MM-dd-yyyy HH:mm:ss"), LogFilePath)

        ' The monthly peak and error counters start at zero in each new file, while the overall
        ' figures below continue from the earlier file.
        ResultsCode = WritePrivateProfileString("GENERAL", "High Usage", 0, LogFilePath)

        ResultsCode = WritePrivateProfileString("GENERAL", "High Usage Occurance", 0, LogFilePath)

        ResultsCode = WritePrivateProfileString("GENERAL", "Last High Usage Date/Time",
        " ", LogFilePath)

        ResultsCode = WritePrivateProfileString("GENERAL", "Overall High Usage",
        LastHighUsersOccured, LogFilePath)

        ResultsCode = WritePrivateProfileString("GENERAL", "Overall High Usage Occurance",
        LastHighUsersCount, LogFilePath)

        ResultsCode = WritePrivateProfileString("GENERAL", "Last Overall High Usage Date/Time",
        LastHighUsersOccuredDateTime, LogFilePath)

        ResultsCode = WritePrivateProfileString("GENERAL", "Number of Log Errors", 0, LogFilePath)

        ResultsCode = WritePrivateProfileString("GENERAL", "Overall Log Errors",
        LastTotalErrors, LogFilePath)

        ' This links each month to the one it continued from; EMPTY_VALUE is written when no
        ' earlier file was found.
        ResultsCode = WritePrivateProfileString("GENERAL", "Previous Log File Name",
        LastUserLogFilePath, LogFilePath)


        ' Key-info values start at 0 here and are filled in by LogUserUsage on each log-on.
        Select Case LogTypeProtection
            Case protectmodeEnum.protectmodeNetworkKey
                ResultsCode = WritePrivateProfileString("NETKEY INFO", "NetKey Serial Number", 0, LogFilePath)
                ResultsCode = WritePrivateProfileString("NETKEY INFO", "Max Num Users", 0, LogFilePath)
            Case protectmodeEnum.protectmodeUSBKey
                ResultsCode = WritePrivateProfileString("USB KEY INFO", "Key Serial Number", 0, LogFilePath)
                ResultsCode = WritePrivateProfileString("USB KEY INFO", "Max Num Users", 0, LogFilePath)
        End Select

        ResultsCode = WritePrivateProfileString("CURRENT USER INFO", "Number of Current Users",
        LastCurrentUserNumber, LogFilePath)

        ' Starting and Next User Number get the same value, so LogUserUsage's error scan stays
        ' within this file's own records. If the earlier file's next number was 42, the first
        ' record here is User42.
        ResultsCode = WritePrivateProfileString("CURRENT USER INFO", "Starting User Number",
        LastUserNumber, LogFilePath)

        ResultsCode = WritePrivateProfileString("CURRENT USER INFO", "Next User Number",
        LastUserNumber, LogFilePath)

        ' True stores -1, the success value GetLogFilePathName tests with Not.
        CreateUserUsageFile = True

    End Function

    ''' <summary>
    ''' Returns the first comma-separated field of a current-user or usage record, the user name.
    ''' </summary>
    Private Function ParseUserName(UserInfo As String) As String
        Dim rtn As String = ""

        ' As elsewhere, errors are suppressed only in EXE mode.
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim SP As Integer = 1
        Dim FL As Integer = 0
        Dim EL As Integer = 0

        Call GetStringData(UserInfo, SP, FL, rtn, EL)

        ParseUserName = rtn

    End Function

    ''' <summary>
    ''' Two GetStringData calls on the same position variables return the second field, the computer
    ''' name.
    ''' </summary>
    Private Function ParseUserComputer(UserInfo As String) As String
        Dim rtn As String = ""

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim SP As Integer = 1
        Dim FL As Integer = 0
        Dim EL As Integer = 0

        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)

        ParseUserComputer = rtn

    End Function

    ''' <summary>
    ''' Three calls return the third field, the log-on date.
    ''' </summary>
    Private Function ParseLogOnDate(UserInfo As String) As String
        Dim rtn As String = ""

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim SP As Integer = 1
        Dim FL As Integer = 0
        Dim EL As Integer = 0

        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)

        ParseLogOnDate = rtn

    End Function

    ''' <summary>
    ''' Four calls return the fourth field, the log-on time.
    ''' </summary>
    Private Function ParseLogOnTime(UserInfo As String) As String
        Dim rtn As String = ""

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim SP As Integer = 1
        Dim FL As Integer = 0
        Dim EL As Integer = 0

        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)

        ParseLogOnTime = rtn

    End Function


    ''' <summary>
    ''' Ten calls return the tenth field, the log-off time that LogOffUser appends. Records written
    ''' before log-off have only eight fields.
    ''' </summary>
    Private Function ParseLogOffTime(UserInfo As String) As String
        Dim rtn As String = ""

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim SP As Integer = 1
        Dim FL As Integer = 0
        Dim EL As Integer = 0

        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        ' rtn is cleared before the final call, so a record too short to hold this field doesn't
        ' hand back an earlier field's text.
        rtn = ""
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        ' A nonzero EL after the last call also empties the result, so callers see "" instead of a
        ' partial field.
        If EL <> 0 Then
            rtn = ""
        End If


        ParseLogOffTime = rtn

    End Function

    ''' <summary>
    ''' Nine calls return the ninth field, the log-off date. LogUserUsage treats a result that
    ''' IsDate rejects, including "", as a session that was never logged off.
    ''' </summary>
    Private Function ParseLogOffDate(UserInfo As String) As String
        Dim rtn As String = ""

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim SP As Integer = 1
        Dim FL As Integer = 0
        Dim EL As Integer = 0

        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        rtn = ""
        Call GetStringData(UserInfo, SP, FL, rtn, EL)
        If EL <> 0 Then
            rtn = ""
        End If


        ParseLogOffDate = rtn

    End Function

    ''' <summary>
    ''' Removes this session's entry from the current-user list by exact text match, compacting the
    ''' remaining entries, then closes the usage record when Log All Usage is True. The match uses
    ''' the module fields set by AddCurrentUser, which must have run earlier in this process with
    ''' the same log type.
    ''' </summary>
    Friend Sub RemoveCurrentUser(LogFileType As logfileTypeEnum)

        '=======================================================
        'This routine removes the current user from the
        'user log.
        '=======================================================

        Dim LogFilePath As String = ""
        Dim LogTypeProtection As protectmodeEnum
        Dim curr_num_temp As Integer
        Dim ResultCode As Long
        Dim dbuffer As New StringBuilder(128)
        Dim StrData As String
        Dim sep As String = ", "
        Dim UserStr As String = ""
        Dim RecNum As Integer
        Dim ThisUser As Integer
        Dim CurrentUser() As String
        Dim strUserLogTestValue As String = ""

        On Error GoTo ExitPoint

        ' Passing True means a missing current-user file is created here, which then holds no
        ' entries to remove.
        Call GetLogFilePathName(LogFileType, LogFilePath, LogTypeProtection, , , True)
        If LogFilePath = "***error***" Then Exit Sub

        ' When the key is missing the default "True" applies; any value other than true, in any
        ' letter case, skips removal and log-off alike.
        ResultCode = GetPrivateProfileString("FILE CONTROL", "Enable Log", "True", dbuffer, dbuffer.Capacity, LogFilePath)

        StrData = TrimNulls(dbuffer.ToString())
        If UCase(StrData) <> "TRUE" Then
            Exit Sub
        End If

        curr_num_temp = 0
        ResultCode = GetPrivateProfileString("CURRENT USER INFO", "Number of Current Users",
                                             0, dbuffer, dbuffer.Capacity, LogFilePath)
        curr_num_temp = CInt(dbuffer.ToString)

        ' The array is sized so entries use indexes 1 to the count; index 0 is left unused.
        ReDim CurrentUser(curr_num_temp)

        For RecNum = 1 To curr_num_temp

            UserStr = "User" & RecNum

            ResultCode = GetPrivateProfileString("CURRENT USER INFO", UserStr, "*Error*", dbuffer, dbuffer.Capacity, LogFilePath)
            CurrentUser(RecNum) = TrimNulls(dbuffer.ToString())

        Next

        ' This has to rebuild exactly the text AddCurrentUser wrote, including the contact fields
        ' it read then.
        Select Case LogFileType
            Case logfileTypeEnum.logfileApp '0 'user log
                strUserLogTestValue = UserName & sep & UserComputer & sep & LogOnDate & sep & LogOnTime & sep
                strUserLogTestValue &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileTornevia '1 'usage log
                strUserLogTestValue = UserName & sep & UserComputer & sep & CPLogOnDate & sep & CPLogOnTime & sep
                strUserLogTestValue &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileCST '2 'usage log
                strUserLogTestValue = UserName & sep & UserComputer & sep & CSTLogOnDate & sep & CSTLogOnTime & sep
                strUserLogTestValue &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileGSC '3 'usage log
                strUserLogTestValue = UserName & sep & UserComputer & sep & GSCLogOnDate & sep & GSCLogOnTime & sep
                strUserLogTestValue &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileXTS '4 'usage log
                strUserLogTestValue = UserName & sep & UserComputer & sep & XTSLogOnDate & sep & XTSLogOnTime & sep
                strUserLogTestValue &= ContactName & sep & ContactPhone & sep & ContactLoc
        End Select

        RecNum = 0
        For ThisUser = 1 To curr_num_temp
            ' The first entry equal to the rebuilt text is removed. If none matches, the list
            ' stays as it is, but the usage log-off below still runs.
            If CurrentUser(ThisUser) = strUserLogTestValue Then
                RecNum = ThisUser
                Exit For
            End If
        Next


        ' Later entries shift down one slot. With entries A, B, C and B removed, C moves to User2,
        ' the count becomes 2, User1 and User2 are rewritten, and User3 is blanked.
        If RecNum > 0 Then

            'remove this user
            For ThisUser = RecNum + 1 To curr_num_temp
                CurrentUser(ThisUser - 1) = CurrentUser(ThisUser)
            Next ThisUser
            curr_num_temp -= 1

            WritePrivateProfileString("FILE CONTROL", "Updated On", Now, LogFilePath)
            WritePrivateProfileString("CURRENT USER INFO", "Number of Current Users", curr_num_temp, LogFilePath)

            For ThisUser = 1 To curr_num_temp
                UserStr = "User" & ThisUser
                WritePrivateProfileString("CURRENT USER INFO", UserStr, CurrentUser(ThisUser), LogFilePath)
            Next


            ' The old last slot is emptied so no stale copy remains past the new count.
            UserStr = "User" & CStr(curr_num_temp + 1)
            WritePrivateProfileString("CURRENT USER INFO", UserStr, "", LogFilePath)

        End If

        Dim LogAllUsage As Boolean = False
        ResultCode = GetPrivateProfileString("FILE CONTROL", "Log All Usage", "False", dbuffer, dbuffer.Capacity, LogFilePath)

        StrData = TrimNulls(dbuffer.ToString())
        If UCase(StrData) = "TRUE" Then
            LogAllUsage = True
        End If

        If LogAllUsage = False Then Exit Sub

        ' LogOffUser runs only after the list update, and relies on the usage record number that
        ' LogUserUsage stored at log-on.
        Call LogOffUser(LogFileType)


        ' This exit keeps the normal path from falling into the error message below.
        Exit Sub

' Any runtime error in the routine lands here and shows the write-failure message naming the file
' path.
ExitPoint:

        Dim msg As String = "Updating "
        msg &= LogFilePath
        msg &= " failed - this is typically caused by a write protected file. Please contact your network administrator."
        MsgBox(msg, MsgBoxStyle.Exclamation, AFTAppName)

    End Sub

    ''' <summary>
    ''' Returns the machine name from My.Computer.Name, cut at the first null character if one is
    ''' present.
    ''' </summary>
    Private Function SYSGetComputerName() As String
        Dim rtn As String = My.Computer.Name
        Dim NullPos As Long = InStr(rtn, Chr(0))
        If NullPos > 0 Then
            rtn = Left(rtn, NullPos - 1)
        End If

        SYSGetComputerName = rtn

    End Function

    ''' <summary>
    ''' Returns Environment.UserName, cut at the first null character if one is present.
    ''' </summary>
    Private Function SYSGetUserName() As String
        Dim rtn As String = Environment.UserName
        Dim NullPos As Long = InStr(rtn, Chr(0))
        If NullPos > 0 Then
            rtn = Left(rtn, NullPos - 1)
        End If

        SYSGetUserName = rtn

    End Function

    ''' <summary>
    ''' Records this user's log-on in the current-user list and, when Log All Usage is True, in the
    ''' monthly usage file. It handles an existing entry for the same user and computer by asking
    ''' whether to replace it. It fills the module fields that RemoveCurrentUser and LogOffUser
    ''' later rely on, so it must run before them.
    ''' </summary>
    Friend Sub AddCurrentUser(LogFileType As logfileTypeEnum,
                              NumNetUsers As Integer,
                              ProdSerialNum As Long)
        '=======================================================
        'This routine adds the current user to the
        'user logs.
        '=======================================================
        Dim Msg As Object
        Dim LogFilePath As String = ""
        Dim LogTypeProtection As protectmodeEnum
        Dim curr_num_temp As Integer
        Dim NextEmptySlot As Integer
        Dim ResultCode As Long
        Dim dbuffer As New StringBuilder(128)
        Dim StrData As String
        Dim sep As String = ", "
        Dim UserStr As String = ""
        Dim RecNum As Integer
        Dim CurrentUser() As String
        Dim RequireContactInfo As Boolean
        Dim UserFound As Boolean = False

        On Error GoTo ExitPoint

        ' Demo modes skip logging entirely, leaving the module fields unset.
        If DemoType > 0 Then Exit Sub

        Call GetLogFilePathName(LogFileType, LogFilePath, LogTypeProtection, , , True)
        If LogFilePath = "***error***" Then Exit Sub

        UserName = SYSGetUserName()
        UserComputer = SYSGetComputerName()

        ' The log-on stamp is taken before the Enable Log check, so the per-type fields are set
        ' even when logging is off.
        Select Case LogFileType
            Case logfileTypeEnum.logfileApp
                LogOnDate = Format$(Now, "MM-dd-yyyy")
                LogOnTime = Format$(Now, "HH:mm:ss")
            Case logfileTypeEnum.logfileTornevia
                CPLogOnDate = Format$(Now, "MM-dd-yyyy")
                CPLogOnTime = Format$(Now, "HH:mm:ss")
            Case logfileTypeEnum.logfileCST
                CSTLogOnDate = Format$(Now, "MM-dd-yyyy")
                CSTLogOnTime = Format$(Now, "HH:mm:ss")
            Case logfileTypeEnum.logfileGSC
                GSCLogOnDate = Format$(Now, "MM-dd-yyyy")
                GSCLogOnTime = Format$(Now, "HH:mm:ss")
            Case logfileTypeEnum.logfileXTS
                XTSLogOnDate = Format$(Now, "MM-dd-yyyy")
                XTSLogOnTime = Format$(Now, "HH:mm:ss")
        End Select

        ' A missing key counts as enabled; any other value than true, in any letter case, ends the
        ' routine with nothing written.
        ResultCode = GetPrivateProfileString("FILE CONTROL", "Enable Log", "True", dbuffer, dbuffer.Capacity, LogFilePath)

        StrData = TrimNulls(dbuffer.ToString())
        If UCase(StrData) <> "TRUE" Then
            Exit Sub
        End If

        curr_num_temp = 0
        ResultCode = GetPrivateProfileString("CURRENT USER INFO", "Number of Current Users",
                                             0, dbuffer, dbuffer.Capacity, LogFilePath)
        curr_num_temp = CInt(dbuffer.ToString)

        ReDim CurrentUser(curr_num_temp)

        ' Entries are read with "*Error*" as the default, so a gap in the numbering shows up as
        ' that text.
        For RecNum = 1 To curr_num_temp

            UserStr = "User" & RecNum

            ResultCode = GetPrivateProfileString("CURRENT USER INFO", UserStr, "*Error*", dbuffer, dbuffer.Capacity, LogFilePath)
            CurrentUser(RecNum) = TrimNulls(dbuffer.ToString())

        Next


        ' is the user log empty at this table position? 

        NextEmptySlot = 0

        For RecNum = 1 To curr_num_temp

            ' A match needs both the user name and the computer, so the same user on another
            ' machine is not treated as a duplicate.
            If ParseUserName(CurrentUser(RecNum)) = UserName AndAlso ParseUserComputer(CurrentUser(RecNum)) = UserComputer Then
                UserFound = True
                Msg = "There is an entry in the user log for:" & vbCrLf & vbCrLf
                Msg &= UserName & " on " & UserComputer & " at "
                Msg &= ParseLogOnDate(CurrentUser(RecNum)) & " " & ParseLogOnTime(CurrentUser(RecNum)) & ". "
                Msg &= "This may have occurred because you are running "
                Msg &= AFTAppName
                Msg &= " more than "
                Msg &= "once or there was an abnormal termination of "
                Msg &= AFTAppName
                Msg &= ". If you are running more than once you should keep the previous entry."
                Msg &= vbCrLf & vbCrLf
                Msg &= "Do you want to delete this previous entry and "
                Msg &= "log a new one with the current information?"
                ' Either answer stops at the first match. Yes reuses that slot, so the count stays
                ' the same; No leaves NextEmptySlot at 0, so a second entry is appended below.
                ' UserFound is True in both cases.
                If MsgBox(Msg, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, AFTAppName) = vbYes Then
                    NextEmptySlot = RecNum
                    Exit For
                Else
                    Exit For
                End If
            End If

        Next

        ' Require Contact Info is read from the log file, but the contact details themselves come
        ' from the program's own settings file, INI_FileName.
        RequireContactInfo = False
        ResultCode = GetPrivateProfileString("FILE CONTROL", "Require Contact Info", "False", dbuffer, dbuffer.Capacity, LogFilePath)

        StrData = TrimNulls(dbuffer.ToString())
        If UCase(StrData) = "TRUE" Then
            RequireContactInfo = True
        End If

        ' Each missing contact key becomes "Unknown", and those values become part of the entry
        ' text RemoveCurrentUser matches later.
        ResultCode = GetPrivateProfileString("CONTACT INFO", "Contact Name", "Unknown", dbuffer, dbuffer.Capacity, INI_FileName)
        ContactName = TrimNulls(dbuffer.ToString())
        If ContactName = "Unknown" And RequireContactInfo = True Then
            ResultCode = GetPrivateProfileString("CONTACT INFO", "Contact Name", "Unknown", dbuffer, dbuffer.Capacity, INI_FileName)
            ContactName = TrimNulls(dbuffer.ToString())
        End If

        ResultCode = GetPrivateProfileString("CONTACT INFO", "Contact Phone", "Unknown", dbuffer, dbuffer.Capacity, INI_FileName)
        ContactPhone = TrimNulls(dbuffer.ToString())
        ResultCode = GetPrivateProfileString("CONTACT INFO", "Contact Location", "Unknown", dbuffer, dbuffer.Capacity, INI_FileName)
        ContactLoc = TrimNulls(dbuffer.ToString())

        ' With no slot to reuse, the list grows by one and ReDim Preserve keeps the entries
        ' already loaded.
        If NextEmptySlot = 0 Then
            curr_num_temp += 1
            ReDim Preserve CurrentUser(curr_num_temp)
            NextEmptySlot = curr_num_temp
        End If

        Select Case LogFileType
            Case logfileTypeEnum.logfileApp '0 'user log
                CurrentUser(NextEmptySlot) = UserName & sep & UserComputer & sep & LogOnDate & sep & LogOnTime & sep
                CurrentUser(NextEmptySlot) &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileTornevia '1 'usage log
                CurrentUser(NextEmptySlot) = UserName & sep & UserComputer & sep & CPLogOnDate & sep & CPLogOnTime & sep
                CurrentUser(NextEmptySlot) &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileCST '2 'usage log
                CurrentUser(NextEmptySlot) = UserName & sep & UserComputer & sep & CSTLogOnDate & sep & CSTLogOnTime & sep
                CurrentUser(NextEmptySlot) &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileGSC '3 'usage log
                CurrentUser(NextEmptySlot) = UserName & sep & UserComputer & sep & GSCLogOnDate & sep & GSCLogOnTime & sep
                CurrentUser(NextEmptySlot) &= ContactName & sep & ContactPhone & sep & ContactLoc
            Case logfileTypeEnum.logfileXTS '4 'usage log
                CurrentUser(NextEmptySlot) = UserName & sep & UserComputer & sep & XTSLogOnDate & sep & XTSLogOnTime & sep
                CurrentUser(NextEmptySlot) &= ContactName & sep & ContactPhone & sep & ContactLoc
        End Select


        ' Key details are written only for a positive serial number; a NumNetUsers of 0 or less is
        ' recorded as "1 stand-alone".
        If ProdSerialNum > 0 Then
            Select Case LogTypeProtection
                Case protectmodeEnum.protectmodeNetworkKey
                    ResultCode = WritePrivateProfileString("NETKEY INFO",
                                                           "NetKey Serial Number", ProdSerialNum, LogFilePath)
                    If NumNetUsers > 0 Then
                        ResultCode = WritePrivateProfileString("NETKEY INFO",
                                                               "Max Num Users", NumNetUsers, LogFilePath)
                    Else
                        ResultCode = WritePrivateProfileString("NETKEY INFO",
                                                               "Max Num Users", "1 stand-alone", LogFilePath)
                    End If
                Case protectmodeEnum.protectmodeUSBKey
                    ResultCode = WritePrivateProfileString("USB KEY INFO",
                                                           "Key Serial Number", ProdSerialNum, LogFilePath)
                    If NumNetUsers > 0 Then
                        ResultCode = WritePrivateProfileString("USB KEY INFO",
                                                               "Max Num Users", NumNetUsers, LogFilePath)
                    Else
                        ResultCode = WritePrivateProfileString("USB KEY INFO",
                                                               "Max Num Users", "1 stand-alone", LogFilePath)
                    End If
                Case protectmodeEnum.protectmodeCrypKey
                    ResultCode = WritePrivateProfileString("CRYPKEY INFO",
                                                       "Serial Number", ProdSerialNum, LogFilePath)
                    If NumNetUsers > 0 Then
                        ResultCode = WritePrivateProfileString("CRYPKEY INFO",
                                                               "Max Num Users", NumNetUsers, LogFilePath)
                    Else
                        ResultCode = WritePrivateProfileString("CRYPKEY INFO",
                                                               "Max Num Users", "1 stand-alone", LogFilePath)
                    End If
            End Select
        End If

        ' Only the count and the one changed slot are written; the other entries in the file are
        ' left as they were.
        ResultCode = WritePrivateProfileString("FILE CONTROL", "Updated On", Now, LogFilePath)
        ResultCode = WritePrivateProfileString("CURRENT USER INFO", "Number of Current Users", curr_num_temp, LogFilePath)
        UserStr = "User" & NextEmptySlot
        ResultCode = WritePrivateProfileString("CURRENT USER INFO", UserStr, CurrentUser(NextEmptySlot), LogFilePath)

        Dim LogAllUsage As Boolean = False
        ResultCode = GetPrivateProfileString("FILE CONTROL", "Log All Usage", "False", dbuffer, dbuffer.Capacity, LogFilePath)

        StrData = TrimNulls(dbuffer.ToString())
        If UCase(StrData) = "TRUE" Then
            LogAllUsage = True
        End If

        If LogAllUsage = False Then Exit Sub

        ' UserFound tells LogUserUsage to look for earlier sessions of this user that were never
        ' logged off.
        Call LogUserUsage(LogFileType, NumNetUsers, ProdSerialNum, UserFound)

        Exit Sub

' Any runtime error above lands here and shows a fixed write-failure message.
ExitPoint:

        Msg = "Updating CONTROL.AFT failed " &
            "- this is typically caused by a write protected file. Please contact your network administrator."
        MsgBox(Msg, MsgBoxStyle.Exclamation, AFTAppName)

    End Sub

    ''' <summary>
    ''' Cuts a profile-API result at its first null character. "abc" followed by a null and "xyz"
    ''' gives "abc"; a null in the first position gives ""; text without nulls is returned with Trim
    ''' applied, but a cut result is not trimmed.
    ''' </summary>
    Private Function TrimNulls(InString As String) As String

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim nullpos As Long
        nullpos = InStr(InString, Chr(0))
        If nullpos = 0 Then
            TrimNulls = Trim(InString)
        ElseIf nullpos = 1 Then
            TrimNulls = ""
        Else
            TrimNulls = Left(InString, nullpos - 1)
        End If

    End Function


End Module
