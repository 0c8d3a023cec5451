' Collects the shared helpers that the rest of the program calls. These are Win32 and registry
' declarations, locale-aware text-to-number conversion, path and string utilities, text-box checks
' that warn and refocus, message boxes and dialogs with the application caption, and DPI font
' scaling. CDouble, CSingle and CLong strip thousand separators through StripThousandSep, and
' CDecimalRead swaps decimal marks; both read the module-level DecimalSymbol and
' ThousandSepSymbol, so SetRegionalSettings must fill those before any conversion runs. Many
' routines turn on On Error Resume Next only when EXE_Mode is set, so outside that mode their
' conversion errors reach the caller instead of becoming a zero or empty result. Minimum and
' Find_MaxMin_AbsoluteValues_In_Array treat values at or below a sentinel from
' GetSpecialOutputFlags as markers, not data.
Imports System.Runtime.InteropServices

Module Common

#Region " API Functions "
    ''' <summary>
    ''' Laid out sequentially so its fields map in order onto the structure GetVersionEx fills; it
    ''' is private and appears only in that declaration.
    ''' </summary>
    <StructLayoutAttribute(LayoutKind.Sequential)>
    Private Structure OSVERSIONINFO
        Public dwOSVersionInfoSize As Long
        Public dwMajorVersion As Long
        Public dwMinorVersion As Long
        Public dwBuildNumber As Long
        Public dwPlatformId As Long
        Public szCSDVersion As String
    End Structure

    ''' <summary>
    ''' The three folder ids that GetSpecialFolder accepts, and any of them yields the same per-user
    ''' application folder there; BuildFilePath passes CSIDL_APPDATA for user settings.
    ''' </summary>
    Friend Const CSIDL_APPDATA As Integer = 26
    Friend Const CSIDL_LOCAL_APPDATA As Integer = 28
    Friend Const CSIDL_COMMON_APPDATA As Integer = &H23 ' For C:\ProgramData
    Friend Const S_OK As Integer = 0
    Friend Const S_FALSE As Integer = 1
    Friend Const E_INVALIDARG As Integer = &H80070057
    Friend Const SHGFP_TYPE_CURRENT As Integer = &H0
    Friend Const SHGFP_TYPE_DEFAULT As Integer = &H1
    Friend Const CSIDL_FLAG_CREATE As Integer = &H8000

    ''' <summary>
    ''' Used by Get_Profile_String, which hands it a buffer of MAX_STRING_LEN spaces and that
    ''' buffer's length as nSize.
    ''' </summary>
    Public Declare Function GetProfileString Lib "kernel32" Alias "GetProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Long) As Long
    Private Const MAX_STRING_LEN = 255
    ''' <summary>
    ''' The API writes at most nSize characters, the terminating NUL included, into the
    ''' StringBuilder passed as lpReturnedString.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Long
    Public Declare Function GetClassName Lib "user32" Alias "GetClassNameA" (ByVal hWnd As IntPtr, ByVal lpClassName As String, ByVal nMaxCount As Integer) As Integer
    Public Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    Public Declare Function ClientToScreen Lib "user32" (ByVal hWnd As Long, ByVal lpPoint As POINTAPI) As Long
#End Region

    '---------------------------------------------------------------------------------------------------------
    ' Advapi32 functions and types.
    '---------------------------------------------------------------------------------------------------------
    Private Const READ_CONTROL As Integer = &H20000
    Private Const KEY_QUERY_VALUE = &H1
    Private Const KEY_SET_VALUE = &H2
    Private Const KEY_CREATE_SUB_KEY = &H4
    Private Const KEY_ENUMERATE_SUB_KEYS = &H8
    Private Const KEY_NOTIFY = &H10
    Private Const KEY_CREATE_LINK = &H20
    ''' <summary>
    ''' Combined access mask from the rights above; GetKeyValue opens each key with it.
    ''' </summary>
    Private Const KEY_ALL_ACCESS = (READ_CONTROL Or KEY_QUERY_VALUE Or KEY_SET_VALUE Or KEY_CREATE_SUB_KEY Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY Or KEY_CREATE_LINK)

    Private Const HKEY_LOCAL_MACHINE = &H80000002
    Private Const ERROR_SUCCESS = 0
    Private Const REG_SZ = 1                         ' Unicode nul terminated string
    Private Const REG_DWORD = 4                      ' 32-bit number

#Region " Win32 Calls "
    ''' <summary>
    ''' These three registry calls are used only by GetKeyValue: open a key, query one value, close
    ''' the key.
    ''' </summary>
    Private Declare Function RegOpenKeyEx Lib "advapi32" Alias "RegOpenKeyExA" (ByVal hKey As Long, ByVal lpSubKey As String, ByVal ulOptions As Long, ByVal samDesired As Long, ByRef phkResult As Long) As Long
    Private Declare Function RegQueryValueEx Lib "advapi32" Alias "RegQueryValueExA" (ByVal hKey As Long, ByVal lpValueName As String, ByVal lpReserved As Long, ByRef lpType As Long, ByVal lpData As String, ByRef lpcbData As Long) As Long
    Private Declare Function RegCloseKey Lib "advapi32" (ByVal hKey As Long) As Long
#End Region

    ' Start of inserted code for "Check_For_Running_Instance"
    Private Const ERROR_ALREADY_EXISTS As Long = 183&
    ''' <summary>
    ''' IsPrevAppRunning creates a named mutex with this call and compares Err.LastDllError with
    ''' ERROR_ALREADY_EXISTS to tell whether another process made the mutex first.
    ''' </summary>
    Private Declare Function CreateMutex Lib "kernel32" Alias "CreateMutexA" (ByVal lpMutexAttributes As Long, ByVal bInitialOwner As Long, ByVal lpName As String) As Long

    ''' <summary>
    ''' Holds the handle returned by CreateMutex in IsPrevAppRunning; the named mutex exists while
    ''' this handle stays open, which lets a later instance detect this one.
    ''' </summary>
    Friend mlngHMutex As Long
    ' End of inserted code for "Check_For_Running_Instance"


    Private Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByVal lpVersionInformation As OSVERSIONINFO) As Long

    Private Const VER_PLATFORM_WIN32s = 0
    Private Const VER_PLATFORM_WIN32_WINDOWS = 1
    Private Const VER_PLATFORM_WIN32_NT = 2
    ''' <summary>
    ''' StartSysInfo reads these two registry locations in order: first a value holding the
    ''' program's full path, then one holding only its folder.
    ''' </summary>
    Private Const gREGKEYSYSINFOLOC = "SOFTWARE\Microsoft\Shared Tools Location"
    Private Const gREGVALSYSINFOLOC = "MSINFO"
    Private Const gREGKEYSYSINFO = "SOFTWARE\Microsoft\Shared Tools\MSINFO"
    Private Const gREGVALSYSINFO = "PATH"
#Region " Win32 Declarations "
    ''' <summary>
    ''' GetFolder passes a 260-character NUL-filled string as lpszPath and reads the path back up to
    ''' the first NUL.
    ''' </summary>
    Friend Declare Function SHGetFolderPath Lib "SHFOLDER.DLL" Alias "SHGetFolderPathA" (ByVal hwndOwner As Long, ByVal nFolder As Long, ByVal hToken As Long, ByVal dwFlags As Long, ByVal lpszPath As String) As Long
#End Region
    Friend Enum rootEnum
        rootNone = 0                          ' No roots found.
        RootError = 1                         ' An error occurred, behavior undefined.
        RootImaginary = 2                     ' No real solution; solution is complex.
        RootUniqueUnsatisfactory = 3          ' Only one root, unsatisfactory.
        RootMultipleUnsatisfactory = 4        ' Return values may be unsatisfactory.
        RootMultiple = 5                      ' Multiple solutions in root set.
        RootUnique = 6                        ' Unique solution.
    End Enum

    '---------------------------------------------------------------------------------------------------------
    ' Utility routine.
    '---------------------------------------------------------------------------------------------------------
    Friend Sub SplitTextInTwo(ByVal InString As String, ByVal Outstring1 As String, ByVal Outstring2 As String)
        ' Splits InString into two parts: after the first slash if there is one, otherwise at the
        ' space closest to the middle; with neither a slash nor a space, the whole string becomes
        ' the first part.
        Dim Cutoff As Integer
        Dim StringToSplit As String = " "
        Dim count As Integer
        Dim countpos As Integer
        Dim countmin As Integer

        ' The slash stays at the end of the first part, so "ft/s" gives "ft/" and "s"; a trailing
        ' slash leaves the second part empty.
        If InStr(InString, "/") > 0 Then ' UnitOption delimiters are contained within InString.
            Cutoff = InStr(InString, "/")
            Outstring1 = Trim(Left(InString, Cutoff))
            If Cutoff < Len(InString) Then
                Outstring2 = Right(InString, Len(InString) - Cutoff)
            Else
                Outstring2 = ""
            End If
        ElseIf InStr(InString, StringToSplit) = 0 Then
            Outstring1 = InString
            Outstring2 = ""
        Else
            ' For the middle split, Cutoff is half the length rounded by CInt, and a space is
            ' searched for both forward and backward from there. For "ab cd efg" (length 9),
            ' Cutoff is 4, the forward scan stops at 6 and the backward one at 3; 3 is closer, so
            ' the parts are "ab" and "cd efg".
            Dim len_ As Integer = Len(InString)
            Cutoff = CInt(len_ / 2)

            countmin = Cutoff
            ' The forward scan gives up at the last character even when that character is not a
            ' space.
            While Not (Mid(InString, countmin, 1) = StringToSplit)
                countmin = countmin + 1
                If countmin = len_ Then
                    Exit While
                End If
            End While

            countpos = Cutoff
            ' The backward scan stops at position 0 when no space lies at or before Cutoff.
            While Not (Mid(InString, countpos, 1) = StringToSplit)
                countpos = countpos - 1
                If countpos = 0 Then
                    Exit While
                End If
            End While

            ' Return the closest one.
            If Math.Abs(Cutoff - countpos) >= Math.Abs(Cutoff - countmin) Then
                ' On equal distances the forward space wins, because the comparison above uses >=.
                Cutoff = countmin
            Else
                Cutoff = countpos
            End If
            ' The text up to and including the chosen space is trimmed; the second part starts
            ' right after that space and keeps any later spaces.
            Outstring1 = Trim(Left(InString, Cutoff))
            Outstring2 = Right(InString, Len(InString) - Cutoff)
        End If
    End Sub

#Region "Region String Functions"

    ''' <summary>
    ''' Caches the culture's decimal and thousand separators in DecimalSymbol and ThousandSepSymbol.
    ''' StripThousandSep, CDecimalRead and CDecimalWrite read those fields, so this must run before
    ''' any of them.
    ''' </summary>
    Friend Sub SetRegionalSettings()
        DecimalSymbol = GetDecimalSymbol()
        ThousandSepSymbol = GetThousandSepSymbol()
    End Sub

    Friend Function GetDecimalSymbol() As String
        Dim Formatted As String

        ' Formatting 1 as "0.0" under the current culture and taking the second character yields
        ' the decimal mark; for example, "1,0" gives a comma.
        Formatted = Mid$(Format$(1, "0.0"), 2, 1)
        GetDecimalSymbol = Formatted
    End Function

    Friend Function GetThousandSepSymbol() As String
        Dim Formatted As String
        ' Same technique: 1000 formatted with grouping, such as "1.000" or "1,000", has the
        ' thousand separator as its second character.
        Formatted = Mid$(Format$(1000, "0,000"), 2, 1)
        GetThousandSepSymbol = Formatted
    End Function

    ''' <summary>
    ''' Converts text to a Long. It optionally cuts at the first comma and removes thousand
    ''' separators, then converts numeric text directly or uses Val for text with trailing
    ''' characters, so "12abc" gives 12. Empty or whitespace-only text gives 0.
    ''' </summary>
    Friend Function CLong(InString As String, Optional IgnoreStringAfterComma As Boolean = False) As Long
        If EXE_Mode Then : On Error Resume Next : End If

        ' Resetting Err here means the check at the end sees only failures from this call, such as
        ' a value too large for a Long; when EXE_Mode is set, those return 0.
        Err.Number = False
        If IgnoreStringAfterComma Then
            InString = GetStringBeforeComma(InString)
        End If
        InString = StripThousandSep(InString)
        If Len(Trim(InString)) > 0 Then ' String is not empty; try converting.
            If IsNumeric(InString) Then ' String is a valid number.
                CLong = InString
            Else ' Try to extract some value from string; ignore anything after first alphanumeric character in string.
                CLong = Val(InString)
            End If
        Else ' String is empty.
            CLong = 0
        End If
        If Err.Number > 0 Then ' Conversion was not successful.
            CLong = 0
        End If
    End Function

    ''' <summary>
    ''' Returns the text before the first comma. Leading commas are skipped by dropping one and
    ''' recursing, so ",,ab,c" gives "ab" and a lone comma gives "". Text without commas comes back
    ''' unchanged.
    ''' </summary>
    Friend Function GetStringBeforeComma(InString As String) As String
        Dim Position As Long

        Position = InStr(InString, ",")

        Select Case Position
            Case 1 ' Comma is first character of InString.
                If Len(InString) > 1 Then
                    InString = RightX(InString, 1)
                    InString = GetStringBeforeComma(InString)
                Else ' InString is comma.
                    InString = ""
                End If
            Case Is > 1 ' Comma is not first character of InString.
                InString = Left(InString, Position - 1)
            Case Else ' No commas; return InString unchanged.
        End Select

        GetStringBeforeComma = InString
    End Function

    Friend Function CheckForDoubleMatch(Input1 As Integer, Input2 As Integer, Check1 As Integer, Check2 As Integer) As Boolean
        ' This utility function checks to see if both the first input variables are
        '  matched (not necessarily in order) by the check variables.
        Dim BothValuesFound As Boolean

        BothValuesFound = False  ' Initialize function value.
        ' Input1 picks the branch. When it equals Check1, only Input2 = Check2 is tested;
        ' otherwise Input1 = Check2 requires Input2 = Check1. So (2, 5) matches checks (5, 2), but
        ' (2, 2) does not match (2, 3).
        If Input1 = Check1 Then
            If Input2 = Check2 Then BothValuesFound = True
        ElseIf Input1 = Check2 Then
            If Input2 = Check1 Then BothValuesFound = True
        End If
        CheckForDoubleMatch = BothValuesFound
    End Function

    ''' <summary>
    ''' Exchanges two values through Object references; because both are ByRef, the caller's
    ''' variables receive the exchanged values.
    ''' </summary>
    Friend Sub Swap(ByRef item1 As Object, ByRef item2 As Object)
        Dim temp As Object

        temp = item1
        item1 = item2
        item2 = temp
    End Sub

    ''' <summary>
    ''' Trims the input, then replaces carriage returns, line feeds and commas with spaces one
    ''' character at a time. The trimmed length is kept, and the result holds no line breaks or
    ''' commas.
    ''' </summary>
    Public Function Clean_String(InString As String) As String
        Dim i As Integer
        If EXE_Mode Then : On Error Resume Next : End If
        Clean_String = Trim$(InString)
        For i = 1 To Len(InString)
            If Mid$(Clean_String, i, 1) = vbCr Then
                Mid$(Clean_String, i, 1) = " "
            ElseIf Mid$(Clean_String, i, 1) = vbLf Then
                Mid$(Clean_String, i, 1) = " "
            ElseIf Mid$(Clean_String, i, 1) = "," Then
                Mid$(Clean_String, i, 1) = " "
            End If
        Next i

    End Function

    ''' <summary>
    ''' Validates a pressure text box. Unparsable text beeps, shows a message and puts focus and a
    ''' full selection back in the box. So does a negative entry whose value, converted from the
    ''' combo's unit to "psia", is still below zero. An accepted entry is rewritten through CSingle.
    ''' </summary>
    Friend Sub ChkSpecWinPress(TXT_Pressure As TextBox, CMB_PressureUnits As ComboBox, Description As String, CloseFormFlag As Boolean, Optional Unused As Boolean = False)
        Dim message As Object
        Dim ConvertedPressure As Double
        Dim Pressure As Double
        Dim Units As String
        On Error Resume Next
        If Len(TXT_Pressure.Text) > 0 Then
            Pressure = CDouble(TXT_Pressure.Text)
            ' Err.Number, left set by a failed conversion while Resume Next is active, selects the
            ' improper-entry message.
            If Err.Number > 0 Then
                message = "Improper entry for pressure."
            Else
                ' Only a negative entry is converted to "psia" from the combo's unit.
                ' ConvertedPressure stays 0 otherwise, so non-negative entries pass the test
                ' below.
                If Pressure < 0.0# Then
                    Units = CMB_PressureUnits.Text
                    ConvertedPressure = ConvertPressure(Pressure, Units, "psia")
                End If
                If ConvertedPressure < 0 Then
                    message = "Negative absolute pressures are not physically possible."
                    message = message & vbCrLf & " Please enter a new pressure for the " & Description & "."
                Else ' Resulting pressure is not negative.
                    TXT_Pressure.Text = CSingle(TXT_Pressure.Text)
                    Exit Sub
                End If
            End If

            ' if we get here, one of the error conditions has been hit.
            Call Beep()
            MsgBox(message, MsgBoxStyle.Exclamation, AFTAppName)
            ' The box is cleared only for a negative absolute pressure; improper text stays in
            ' place, selected, for correction.
            If ConvertedPressure < 0 Then TXT_Pressure.Clear()
            If TXT_Pressure.Enabled And TXT_Pressure.Visible Then
                TXT_Pressure.Focus()
                ' Selecting the whole text lets the next keystroke replace the rejected entry.
                TXT_Pressure.SelectionStart = 0
                TXT_Pressure.SelectionLength = Len(TXT_Pressure.Text)
            End If
            CloseFormFlag = False
        End If
    End Sub

    ''' <summary>
    ''' Removes every occurrence of ThousandSepSymbol, so "1,234,567" becomes "1234567" when the
    ''' symbol is a comma. An empty symbol leaves the text unchanged.
    ''' </summary>
    Public Function StripThousandSep(InString As String) As String
        Dim Position As Long
        If EXE_Mode Then : On Error Resume Next : End If

        If Len(ThousandSepSymbol) = 0 Then ' Check for UK-style; use comma as thousand separator.
            StripThousandSep = InString
        Else ' Regional settings use period as separator.
            StripThousandSep = InString
            Position = InStr(StripThousandSep, ThousandSepSymbol)
            Do Until Position = 0
                If Position = 1 Then
                    ' A separator in the first position is dropped by keeping everything after it;
                    ' otherwise the text on both sides of it is joined.
                    StripThousandSep = RightX(StripThousandSep, Position)
                Else
                    StripThousandSep = Left(StripThousandSep, Position - 1) & RightX(StripThousandSep, Position)
                End If
                Position = InStr(StripThousandSep, ThousandSepSymbol)
            Loop
        End If

    End Function

    ''' <summary>
    ''' Returns the drive part of a path. Any path with a colon from the second character on gives
    ''' its first two characters, such as "C:". A UNC path gives "\\server\share", and a ".\" path
    ''' gives the current directory's drive. Other relative paths, or a UNC path with no backslash
    ''' after the server name, give "".
    ''' </summary>
    Friend Function GetDrive2(ByVal LocalPath As String) As String
        Dim PathLen As Long
        Dim LenDrive As Long
        Dim EndPos As Long
        If EXE_Mode Then : On Error Resume Next : End If

        If InStr(2, LocalPath, ":") > 0 Then
            GetDrive2 = Left$(LocalPath, 2)
        ElseIf Left(LocalPath, 2) = "\\" Then ' Server or UNC path.
            LenDrive = 2
            EndPos = InStr(3, LocalPath, "\")
            If EndPos = 0 Then ' No end of drive information; return default value.
                GetDrive2 = ""
                Exit Function
            Else
                ' The share ends at the next backslash after the one that ends the server name, or
                ' at the end of the string. For "\\srv\data\a" the backslashes found are at 6 and
                ' 11, so "\\srv\data" is returned.
                EndPos = InStr(CInt(EndPos + 1), LocalPath, "\")
                If EndPos = 0 Then EndPos = Len(LocalPath) + 1
                GetDrive2 = Left$(LocalPath, EndPos - 1)
            End If
        ElseIf Left(LocalPath, 2) = ".\" Then
            ' CurDir() returns an absolute path, so this recursion ends after one level.
            GetDrive2 = GetDrive2(CurDir())
        Else ' No drive specified.
            GetDrive2 = ""
        End If
    End Function

    Public Function MakeRelativePath(ByVal targetPath As String,
            ByVal rootPath As String)
        ' Returns the part of targetPath that is below rootPath.
        ' If targetPath does not begin with rootPath, returns targetPath.
        ' If targetPath equals rootPath, returns ".".

        ' Make sure paths are fully qualified.
        If EXE_Mode Then : On Error Resume Next : End If
        ' Both paths are upper-cased first, so matching ignores case and any result built from
        ' targetPath comes back in upper case.
        targetPath = UCase$(targetPath)
        rootPath = UCase$(rootPath)

        ' See if targetPath == rootPath.
        If targetPath = rootPath Then Return "."

        ' Remove the drives.
        Dim target_drive As String = GetDrive2(targetPath)
        Dim root_drive As String = GetDrive2(rootPath)
        ' On different drives no relative form exists, so the upper-cased targetPath is returned
        ' whole.
        If target_drive <> root_drive Then Return targetPath

        ' See if we have the same items, moving down the tree.
        Dim target_pos As Integer = target_drive.Length + 1
        ' A backslash right after the drive is skipped on both paths, so component scanning begins
        ' at the first folder name.
        If target_pos <= targetPath.Length Then
            If Mid(targetPath, target_pos, 1) = "\" Then target_pos += 1
        End If
        Dim target_start As Integer = target_pos
        Dim target_len As Integer = targetPath.Length

        Dim root_pos As Integer = root_drive.Length + 1
        If root_pos <= rootPath.Length Then
            If Mid(rootPath, root_pos, 1) = "\" Then root_pos += 1
        End If
        Dim root_start As Integer = root_pos
        Dim root_len As Integer = rootPath.Length

        Dim same_item As Boolean = False
        Dim target_item As String = "", root_item As String = "", relative_part As String = "", separator As String = ""
        Dim target_z As Integer = 0
        Dim root_z As Integer = 0

        ' Walks both paths one component at a time through GetStringData in mode 3, which advances
        ' the position and fills an item and a flag. A flag of 1 is treated as the end of that
        ' path. The loop repeats while the components match.
        Do
            Dim target_save_pos, root_save_pos As Integer
            target_save_pos = target_pos
            root_save_pos = root_pos

            same_item = False
            GetStringData(targetPath, target_pos, 3, target_item, target_z)
            GetStringData(rootPath, root_pos, 3, root_item, root_z)
            If target_z = 1 And root_z = 1 Then
                Return "."
            ElseIf target_z = 1 Then ' targetPath ends inside rootPath.
                ' The target ran out first: nothing of it remains to append, and the root's
                ' current component is rewound so that it is counted below.
                separator = ""
                root_pos = root_save_pos
            ElseIf root_z = 1 Then
                ' The root ran out first: the rest of the target, from its current component
                ' onward, becomes the part to append.
                separator = RightX(targetPath, target_save_pos - 1)
            ElseIf target_item <> root_item Then
                ' At the first mismatch, the target's remainder from this component is kept, and
                ' root_pos is rewound so the differing root component also yields a "..\" step.
                separator = RightX(targetPath, target_save_pos - 1)
                root_pos = root_save_pos
            Else ' They match.
                same_item = True
            End If
        Loop While same_item

        ' Remove the rest of the root path.
        relative_part = ""
        ' Each remaining root component whose flag is 0 adds one "..\" to climb out of it.
        Do While root_pos < rootPath.Length
            GetStringData(rootPath, root_pos, 3, root_item, root_z)
            If root_z = 0 Then
                relative_part = relative_part & "..\"
            End If
        Loop

        ' If we got a match, we're all done.
        If relative_part = "" Then relative_part = ".\"
        ' A result with no "..\" steps was given ".\" above, so it reads as relative to rootPath
        ' before the remainder is appended.
        relative_part = relative_part & separator
        MakeRelativePath = relative_part
    End Function

    ''' <summary>
    ''' Replaces every comma in a fluid name with the first character of replaceWithChar, or with
    ''' Chr(Ascii_21) when that argument is empty. By default it trims both before and after.
    ''' AddFluidComma restores commas only from Chr(Ascii_21), not from any other replacement
    ''' character.
    ''' </summary>
    Public Function RemoveFluidComma(ByVal origFluid As String,
                                     Optional replaceWithChar As String = Chr(21), Optional trimResult As Boolean = True) As String
        Dim Work As String
        Dim BadChar As Char
        Dim CharPos As Integer
        Dim Position As Integer

        ' Trimming happens before the empty test, so whitespace-only input returns "".
        Work = If(trimResult, Trim(origFluid), origFluid)
        If Work.Length = 0 Then
            RemoveFluidComma = ""
            Exit Function
        End If

        BadChar = Chr(Ascii_21)
        If replaceWithChar.Length > 0 Then BadChar = replaceWithChar
        CharPos = 1
        Do
            ' Each pass searches from the start again and replaces one comma; the loop ends when
            ' no comma is left. For "a,b", the comma at position 2 is replaced, giving "a", then
            ' the replacement character, then "b".
            Position = InStr(CharPos, Work, ",")
            If Position > 1 Then
                Work = Left(Work, Position - 1) & BadChar & Mid$(Work, Position + 1, Work.Length - Position)
            ElseIf Position = 1 Then
                Work = BadChar & Mid$(Work, Position + 1, Work.Length - Position)
            End If
        Loop While Not Position = 0

        RemoveFluidComma = If(trimResult, Trim(Work), Work)

    End Function

    ''' <summary>
    ''' Reverses RemoveFluidComma's default replacement: each Chr(Ascii_21) becomes a comma again,
    ''' with the same trimming and the same restart-from-the-start loop.
    ''' </summary>
    Public Function AddFluidComma(ByVal origFluid As String, Optional trimResult As Boolean = True) As String
        Dim Work As String
        Dim BadChar As Char
        Dim CharPos As Integer
        Dim Position As Integer

        Work = If(trimResult, Trim(origFluid), origFluid)
        If Work.Length = 0 Then
            AddFluidComma = ""
            Exit Function
        End If

        BadChar = Chr(Ascii_21)
        CharPos = 1
        Do
            Position = InStr(CharPos, Work, BadChar)
            If Position > 1 Then
                Work = Left(Work, Position - 1) & "," & Mid$(Work, Position + 1, Work.Length - Position)
            ElseIf Position = 1 Then
                Work = "," & Mid$(Work, Position + 1, Work.Length - Position)
            End If
        Loop While Not Position = 0

        AddFluidComma = If(trimResult, Trim(Work), Work)

    End Function

    ''' <summary>
    ''' Drops the last "(" and everything after it, then trims. "Water (liquid)" gives "Water", text
    ''' starting with "(" gives "", and text with no "(" comes back unchanged.
    ''' </summary>
    Friend Function RemoveEndParentheticalString(inString As String) As String
        Dim OppParen As String
        Dim Position As Integer
        OppParen = "("
        If InStr(inString, OppParen) = 0 Then
            RemoveEndParentheticalString = inString
        Else
            Position = inString.Length
            ' Scans back from the end; the InStr test above guarantees a "(" is found before the
            ' position reaches 0.
            Do Until Mid(inString, Position, 1) = OppParen
                Position = Position - 1
            Loop
            If Position > 1 Then
                RemoveEndParentheticalString = Trim(Left(inString, Position - 1))
            Else
                RemoveEndParentheticalString = ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Range-checks a numeric text box, and empty text is left alone. A type of 0 rejects values
    ''' below MinValue or above MaxValue; a type of 1 also rejects MinValue or MaxValue itself;
    ''' other type values skip that bound. On rejection it beeps, shows a message, makes a negative
    ''' entry positive, refocuses the box and sets CloseFormFlag to False. An accepted entry is
    ''' rewritten through CSingle.
    ''' </summary>
    Friend Sub CheckParameterMagnitude(TXT_Parameter As Control, Description As String, MinValue As Double, MinValueType As Integer, MaxValue As Double, MaxValueType As Integer, ByRef CloseFormFlag As Boolean)
        On Error Resume Next
        Dim message As String
        Dim Temp As Single
        message = ""  ' Assume no error condition.
        Temp = 0.0#
        If TXT_Parameter.Text.Length > 0 Then
            Temp = Val(TXT_Parameter.Text)
            ' CSingle applies the regional separators; with Resume Next active, a failure shows up
            ' in Err.Number just below.
            Temp = CSingle(TXT_Parameter.Text)
            If Err.Number > 0 Then
                message = "Improper entry for " & Description & "."
            ElseIf Temp < MinValue And MinValueType = 0 Then
                message = "A negative " & Description & " is not allowed."
                message = message & " Please enter a new " & Description & " that is non-negative."
            ElseIf Temp <= MinValue And MinValueType = 1 Then
                ' For example, MinValue 0 with MinValueType 1 rejects an entry of "0" here, while
                ' MinValueType 0 would accept it.
                message = "The " & Description & " must be greater than zero."
                message = message & " Please enter a new " & Description & "."
            ElseIf Temp > MaxValue And MaxValueType = 0 Then
                message = "A " & Description & " greater than " & Trim(Str(MaxValue)) & " is not allowed."
                message = message & " Please enter a new " & Description & "."
            ElseIf Temp >= MaxValue And MaxValueType = 1 Then
                message = "A " & Description & " greater or equal to " & Trim(Str(MaxValue)) & " is not allowed."
                message = message & " Please enter a new " & Description & "."
            Else
                TXT_Parameter.Text = CSingle(TXT_Parameter.Text)
                ' The entry is ok; exit the sub.
                Exit Sub
            End If
            ' if we get here, one of the Error conditions has been hit.
            Call Beep()
            ' The default cursor is restored so the message box is not shown under a wait cursor.
            Cursor.Current = Cursors.Default
            MsgBox(message, MsgBoxStyle.Exclamation, AFTAppName)
            With TXT_Parameter
                ' A negative entry is replaced by its magnitude, so "-3" becomes "3".
                If CSingle(.Text) < 0 Then
                    .Text = -CSingle(.Text)
                End If
                If .Enabled And .Visible Then
                    .Focus()
                    CType(TXT_Parameter, TextBox).SelectionStart = 0
                    CType(TXT_Parameter, TextBox).SelectionLength = Len(.Text)
                End If
            End With
            ' CloseFormFlag is ByRef, so this False tells the caller the entry was rejected.
            CloseFormFlag = False
        End If
    End Sub

    ''' <summary>
    ''' The form 003's dialogs call: the same check, with ErrorFlag set to True on rejection (and
    ''' left unchanged on success). The last argument is not used. A maximum that is not above the
    ''' minimum is no maximum: the dialogs pass 0, 0 for quantities that have none (a solid's density,
    ''' d50 or M, a concentration in grams per litre).
    ''' </summary>
    Friend Sub CheckParameterMagnitude(TXT_Parameter As Control, Description As String, MinValue As Double, MinValueType As Integer, MaxValue As Double, MaxValueType As Integer, ByRef ErrorFlag As Boolean, Unused As Boolean)
        ' Accepted starts as True because the inner check only clears the flag it is given, and
        ' only on rejection.
        Dim Accepted As Boolean = True
        If MaxValue <= MinValue Then MaxValueType = NOCOMPARISON
        CheckParameterMagnitude(TXT_Parameter, Description, MinValue, MinValueType, MaxValue, MaxValueType, Accepted)
        If Not Accepted Then ErrorFlag = True
    End Sub

#End Region

#Region " Numerical Functions "

    ''' <summary>
    ''' Returns the first two characters of AppVersion as a number when AppVersion parses as
    ''' positive, and 0 otherwise.
    ''' </summary>
    Friend Function GetAppNumber() As Integer
        If CSingle(AppVersion) > 0 Then
            GetAppNumber = CInt(Left(AppVersion, 2))
        Else
            GetAppNumber = 0
        End If
    End Function

    ''' <summary>
    ''' Returns the sentinel for an output type: about -1E+29 for type 0, -7E+29 for 2, -8E+29 for
    ''' 4, -9E+29 for 3 and -1E+30 for 1. CheckingValue selects a value a little further below each,
    ''' such as -1.5E+29 for type 0, and other types give 0. Type 0's sentinel is the highest, so a
    ''' test Value &lt;= flag(0) also catches the other four.
    ''' </summary>
    Friend Function GetSpecialOutputFlags(OutputType As Integer, Optional CheckingValue As Boolean = False) As Double
        Dim Value As Double
        If EXE_Mode Then : On Error Resume Next : End If

        Value = 0.0#
        If CheckingValue = False Then
            Select Case OutputType
                Case 0 ' Likely a Generic output value.
                    Value = -1.0000000000000001E+29
                Case 1 ' Likely a NoMolWt output value.
                    Value = -1.0E+30
                Case 3 ' Likely a LiqError output value.
                    Value = -9.0E+29
                Case 4 ' Likely a TempRangeError output value.
                    Value = -8.000000000000001E+29
                Case 2 ' Likely no property value found.
                    Value = -7.0E+29
            End Select
        Else
            Select Case OutputType
                Case 0 ' Likely a Generic output value.
                    Value = -1.5E+29
                Case 1 ' Likely a NoMolWt output value.
                    Value = -1.05E+30
                Case 3 ' Likely a LiqError output value.
                    Value = -9.5E+29
                Case 4 ' Likely a TempRangeError output value.
                    Value = -8.5E+29
                Case 2 ' Likely no property value found.
                    Value = -7.500000000000001E+29
            End Select
        End If
        GetSpecialOutputFlags = Value

    End Function

#End Region

#Region " OS Functions "

    ''' <summary>
    ''' Starts the system information program. It prefers the registry value holding the full path;
    ''' failing that, it uses the folder value plus MSINFO32.EXE if that file exists. Otherwise, or
    ''' on any runtime error, a message box appears instead.
    ''' </summary>
    Friend Sub StartSysInfo()
        On Error GoTo SysInfoErr

        Dim rc As Long
        Dim SysInfoPath As String

        ' Try To Get System Info Program Path\Name From Registry...
        If GetKeyValue(&H80000002, gREGKEYSYSINFO, gREGVALSYSINFO, SysInfoPath) Then
            ' Try To Get System Info Program Path Only From Registry...
        ElseIf GetKeyValue(&H80000002, gREGKEYSYSINFOLOC, gREGVALSYSINFOLOC, SysInfoPath) Then
            ' Validate Existance Of Known 32 Bit File Version
            If Dir$(SysInfoPath & "\MSINFO32.EXE") <> "" Then
                SysInfoPath = SysInfoPath & "\MSINFO32.EXE"

                ' Error - File Can Not Be Found...
            Else
                GoTo SysInfoErr
            End If
            ' Error - Registry Entry Can Not Be Found...
        Else
            GoTo SysInfoErr
        End If

        ' Shell starts the program and returns without waiting for it.
        Shell(SysInfoPath, AppWinStyle.NormalFocus) ' Start Program
        Exit Sub

SysInfoErr:
        MsgBox("System Information Is Unavailable At This Time.", MsgBoxStyle.OkOnly, AFTAppName)
    End Sub

    ''' <summary>
    ''' Reads one registry value into KeyVal and returns True, or returns False with KeyVal set to
    ''' "". String values are copied as they are. DWORD values are rebuilt as hex text from their
    ''' bytes, last byte first, and then passed through Format$.
    ''' </summary>
    Friend Function GetKeyValue(KeyRoot As Long, KeyName As String, SubKeyRef As String, ByRef KeyVal As String) As Boolean
        Dim i As Long                                           ' Loop Counter
        Dim rc As Long                                          ' Return Code
        Dim hKey As Long                                        ' Handle To An Open Registry Key
        Dim KeyValType As Long                                  ' Data Type Of A Registry Key
        Dim TmpVal As String                                    ' Tempory Storage For A Registry Key Value
        Dim KeyValSize As Long                                  ' Size Of Registry Key Variable
        '------------------------------------------------------------
        ' Open RegKey Under KeyRoot {HKEY_LOCAL_MACHINE...}
        '------------------------------------------------------------
        rc = RegOpenKeyEx(KeyRoot, KeyName, 0, KEY_ALL_ACCESS, hKey) ' Open Registry Key

        ' A failed open jumps to the cleanup code, which still calls RegCloseKey.
        If rc <> ERROR_SUCCESS Then GoTo GetKeyError            ' Handle Error...

        TmpVal = ""
        KeyValSize = 1024                                       ' Mark Variable Size

        '------------------------------------------------------------
        ' Retrieve Registry Key Value...
        '------------------------------------------------------------
        rc = RegQueryValueEx(hKey, SubKeyRef, 0, KeyValType, TmpVal, KeyValSize) ' Get/Create Key Value

        If (rc <> ERROR_SUCCESS) Then GoTo GetKeyError ' Handle Errors

        ' A NUL at the last reported position is cut off; otherwise all KeyValSize characters are
        ' kept.
        If (Asc(Mid(TmpVal, KeyValSize, 1)) = 0) Then           ' Win95 Adds Null Terminated String...
            TmpVal = Left(TmpVal, KeyValSize - 1)           ' Null Found, Extract From String
        Else                                                    ' WinNT Does NOT Null Terminate String...
            TmpVal = Left(TmpVal, KeyValSize)               ' Null Not Found, Extract String Only
        End If
        '------------------------------------------------------------
        ' Determine Key Value Type For Conversion...
        '------------------------------------------------------------
        Select Case KeyValType                                  ' Search Data Types...
            Case REG_SZ                                         ' String Registry Key Data Type
                KeyVal = TmpVal                                 ' Copy String Value
            Case REG_DWORD                                      ' Double Word Registry Key Data Type
                ' Bytes are read from last to first, so the hex digits of the most significant
                ' byte come first.
                For i = Len(TmpVal) To 1 Step -1                ' Convert Each Bit
                    KeyVal = KeyVal + Hex(Asc(Mid(TmpVal, i, 1)))   ' Build Value Char. By Char.
                Next
                KeyVal = Format$("&h" + KeyVal)                 ' Convert Double Word To String
        End Select

        GetKeyValue = True                                      ' Return Success
        ' The key is closed on this success path, and the error cleanup below closes it as well.
        rc = RegCloseKey(hKey)                                  ' Close Registry Key
        Exit Function                                           ' Exit

GetKeyError:      ' Cleanup After An Error Has Occured...
        KeyVal = ""                                             ' Set Return Val To Empty String
        GetKeyValue = False                                     ' Return Failure
        rc = RegCloseKey(hKey)                                  ' Close Registry Key
    End Function

#End Region

#Region " String Functions "

    ''' <summary>
    ''' Returns InString without its first Cutoff characters, so RightX("abcdef", 2) is "cdef".
    ''' Cutoff must lie between 0 and the string's length, because Right$ rejects a negative count.
    ''' </summary>
    Friend Function RightX(ByVal InString As String, ByVal Cutoff As Long)
        RightX = Right$(InString, Len(InString) - Cutoff)
    End Function

    ''' <summary>
    ''' Walks the form's top-level controls. A control whose Name equals SourceContainer's gets
    ''' Enabled set to ActionFlag and is then cleared: check boxes are unchecked, text boxes
    ''' emptied, and group boxes handled recursively. SourceContainer itself is then enabled or
    ''' disabled whether or not any control matched.
    ''' </summary>
    Friend Sub EnableControlsInContainer(SourceForm As Form, SourceContainer As Control, ActionFlag As Boolean, Optional Unused1 As Boolean = False, Optional Unused2 As Boolean = False)
        Dim Ctrl As Integer
        On Error Resume Next
        For Ctrl = 0 To SourceForm.Controls.Count - 1
            ' Reset for each control, so the test below reflects only the Name read on this
            ' iteration.
            Err.Number = 0 ' Initialize error flag.
            Dim t As String = SourceForm.Controls(Ctrl).Name
            If Err.Number = 0 Then ' This is a control array.
                If SourceForm.Controls(Ctrl).Name = SourceContainer.Name Then
                    If SourceForm.Controls(Ctrl).Enabled <> ActionFlag Then SourceForm.Controls(Ctrl).Enabled = ActionFlag
                    If TypeOf SourceForm.Controls(Ctrl) Is CheckBox Then
                        CType(SourceForm.Controls(Ctrl), CheckBox).Checked = False
                    ElseIf TypeOf SourceForm.Controls(Ctrl) Is TextBox Then
                        SourceForm.Controls(Ctrl).Text = ""
                    ElseIf TypeOf SourceForm.Controls(Ctrl) Is GroupBox Then
                        EnableControlsInContainer(SourceForm, CType(SourceForm.Controls(Ctrl), GroupBox), ActionFlag)
                    End If
                End If
            End If
        Next Ctrl
        SourceContainer.Enabled = ActionFlag
        Err.Number = 0
    End Sub


    Function Avg_S(ByVal value1 As Double, ByVal value2 As Double) As Double
        Avg_S = 0.5 * (value1 + value2)
    End Function

    ''' <summary>
    ''' Joins a root folder chosen by rootPathType with the trimmed file name, adding a backslash
    ''' when the root lacks one. Types 3, 6, 7 and unknown values leave the root empty, so the
    ''' result is "\" followed by the name.
    ''' </summary>
    Function BuildFilePath(ByVal fileName As String, Optional ByVal rootPathType As Integer = 1, Optional ByVal pathType As Integer = 0) As String
        BuildFilePath = "" ' Initialize function return value.
        Select Case rootPathType
            Case 1 ' Application path; this is a fully-specified path with trailing backslash.
                BuildFilePath = AppDir
            Case 2 ' Current working directory.
                ' For example, with the working directory "C:\W", BuildFilePath("a.ini", 2) gives
                ' "C:\W\a.ini".
                BuildFilePath = System.Environment.CurrentDirectory
            Case 4 ' Library files.
                BuildFilePath = System.Environment.SystemDirectory
            Case 5        ' Special input/output files.
                Select Case pathType
                    Case 2 ' Input files.
                        ' Uses the Logs subfolders of PathObj entries 0 and 2; any other pathType
                        ' uses entry 7's path unchanged.
                        BuildFilePath = PathObj(0).CurrentPath & "\Logs"
                    Case 3 ' Output files.
                        BuildFilePath = PathObj(2).CurrentPath & "\Logs"
                    Case Else ' PATH_TYPE_LIBRARY and PATH_TYPE_STANDARDS go here.
                        BuildFilePath = PathObj(7).CurrentPath
                End Select
            Case 8 ' User settings.
                BuildFilePath = GetSpecialFolder(CSIDL_APPDATA)
            Case 99 ' Specific path type defined by PathObj structure.
                ' Type 99 uses pathType directly as the PathObj index.
                BuildFilePath = PathObj(pathType).CurrentPath
            Case 3, 6
            Case 7
        End Select
        ' Adds the separator only when it is missing, so a root that already ends in a backslash,
        ' like AppDir, does not get two.
        If Right$(BuildFilePath, 1) <> "\" Then BuildFilePath = BuildFilePath & "\"
        BuildFilePath = BuildFilePath & Trim$(fileName)
    End Function

    ''' <summary>
    ''' Builds the per-user application folder under the APPDATA environment variable from a fixed
    ''' parent folder, AFTAppName and AppVer, then creates it. If creation throws, the matching
    ''' folder under PROGRAMDATA is used instead, and each of its three levels is created in turn
    ''' when missing. Folder ids other than the three listed return "".
    ''' </summary>
    Private Function GetSpecialFolder(ByVal LocalCSIDL As Long) As String
        GetSpecialFolder = ""
        Err.Clear()

        Select Case LocalCSIDL
            Case CSIDL_APPDATA, CSIDL_LOCAL_APPDATA, CSIDL_COMMON_APPDATA
                GetSpecialFolder = Environment.GetEnvironmentVariable("APPDATA") & "\BrimeRia\" & AFTAppName & "\" & AppVer
                Try
                    If Not System.IO.Directory.Exists(GetSpecialFolder) Then
                        System.IO.Directory.CreateDirectory(GetSpecialFolder)
                    End If
                Catch ex As Exception
                    Dim pd As String = Environment.GetEnvironmentVariable("PROGRAMDATA")
                    Dim pf As String = "BrimeRia\" & AFTAppName & "\" & AppVer
                    GetSpecialFolder = pd & "\" & pf
                    ' The fallback levels are checked and created one by one only when the full
                    ' fallback folder is absent.
                    If Dir(GetSpecialFolder, vbDirectory) = "" Then
                        GetSpecialFolder = pd & "\BrimeRia"
                        If Dir(GetSpecialFolder, vbDirectory) = "" Then MkDir(GetSpecialFolder)
                        GetSpecialFolder = pd & "\BrimeRia\" & AFTAppName
                        If Dir(GetSpecialFolder, vbDirectory) = "" Then MkDir(GetSpecialFolder)
                        GetSpecialFolder = pd & "\" & pf
                        If Dir(GetSpecialFolder, vbDirectory) = "" Then MkDir(GetSpecialFolder)
                    End If
                End Try
        End Select
    End Function

    ''' <summary>
    ''' Asks the shell for a folder path. On success it returns the text before the first NUL; it
    ''' returns "(error)" when the call fails or raises an error.
    ''' </summary>
    Private Function GetFolder(ByVal lngFolder As Long) As String
        Dim lngErr As Long
        Dim strPath As String

        If EXE_Mode Then : On Error Resume Next : End If
        Err.Clear() ' No errors yet...

        GetFolder = ""                  ' Initialize.
        ' 260 NUL characters give the API a buffer of the standard maximum path length and
        ' guarantee a NUL for the InStr below.
        strPath = New String(Chr(0), 260)

        ' Get the path.
        lngErr = SHGetFolderPath(0&, lngFolder, 0&, 0&, strPath)

        If lngErr = S_OK And Err.Number = 0 Then
            GetFolder = Left$(strPath, InStr(strPath, vbNullChar) - 1)
            If Err.Number <> 0 Then GetFolder = "(error)"
        Else
            GetFolder = "(error)"
        End If

    End Function

    ''' <summary>
    ''' Toggles the read-only state through EM_SETREADONLY. Flag False sends a nonzero wParam, which
    ''' makes the box read-only; True sends 0, which makes it editable again. The control stays
    ''' enabled either way.
    ''' </summary>
    Friend Sub ChangeTextBoxEditing(Flag As Boolean, Text1 As TextBox)

        Dim temp As Long
        If Flag = False Then
            temp = SendMessage(Text1.Handle, EM_SETREADONLY, New IntPtr(CType(-1, Long)), Nothing)
        Else
            temp = SendMessage(Text1.Handle, EM_SETREADONLY, New IntPtr(CType(0, Long)), Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Waits DelayTime seconds, measured with Timer, while pumping window messages with DoEvents,
    ''' so other event handlers can run during the wait.
    ''' </summary>
    Friend Sub Delay(ByVal DelayTime As Double)
        Dim oldtime As Double
        On Error Resume Next
        oldtime = DateAndTime.Timer
        Do Until DateAndTime.Timer - oldtime > DelayTime
            Application.DoEvents()
        Loop
    End Sub

    Friend Function EmptyString(ByVal InString As String) As Boolean
        ' Both an empty string and the EMPTY_VALUE marker count as empty.
        EmptyString = Not UnitsExist(InString)
    End Function

    Friend Function UnitsExist(Units As String) As Boolean
        If Units = EMPTY_VALUE Then
            UnitsExist = False
        Else
            If Len(Units) = 0 Then
                UnitsExist = False
            Else
                UnitsExist = True
            End If
        End If
    End Function


#End Region

#Region " Miscellaneous Functions "

    ''' <summary>
    ''' Adds InString's lines, split at CRLF, to the list. With AllowBlankLines False, lines that
    ''' are empty or contain only spaces are skipped.
    ''' </summary>
    Friend Sub AddStringArrayToListBox(List1 As ListBox, InString As String, Optional AllowBlankLines As Boolean = True)
        Dim Position As Long
        Dim WorkString As String
        WorkString = ""
        WorkString = InString
        Position = InStr(WorkString, vbCrLf)

        Do While Not Position = 0
            Dim String1 As String = Left(WorkString, Position - 1)
            If AllowBlankLines Or Len(Trim(String1)) > 0 Then
                List1.Items.Add(String1)
            End If
            ' Drops the line together with its two-character CRLF. For "a" & CRLF & "b", Position
            ' is 2 and RightX removes the first three characters, leaving "b".
            WorkString = RightX(WorkString, Position + 1)
            Position = InStr(WorkString, vbCrLf)
        Loop
        ' The text after the last break, or the whole string when there is no break, is added too.
        ' A trailing CRLF therefore yields a final empty line when blank lines are allowed.
        If AllowBlankLines Or Len(Trim(WorkString)) > 0 Then
            List1.Items.Add(WorkString)
        End If
    End Sub

    ''' <summary>
    ''' Estimates how many lines a word-wrapping label needs by measuring its text with the form's
    ''' font against the label width. An AutoSize label, empty text, or text that already fits gives
    ''' 1.
    ''' </summary>
    Friend Function NumLinesInLabel(AForm As Form, Label1 As Label) As Integer
        Dim remainString As String
        Dim LabelString As String
        Dim LabelWidth As Single
        Dim CharPos As Long
        Dim LastSpacePos As Long
        Dim RtnCount As Integer
        Dim TextSize As SizeF
        If Label1.AutoSize Then
            NumLinesInLabel = 1
        Else ' Label does have word wrap feature.
            LabelString = Label1.Text  ' Get the string.
            LabelWidth = Label1.Width  ' Get the Label width

            If Len(LabelString) = 0 Then
                NumLinesInLabel = 1
            Else
                TextSize = AForm.CreateGraphics().MeasureString(LabelString, AForm.Font)
                If TextSize.Width <= LabelWidth Then
                    NumLinesInLabel = 1
                Else
                    remainString = LabelString
                    RtnCount = 0
                    ' Each pass counts one line, cuts off the text before the break point and
                    ' measures the remainder; when the remainder fits, one more line is added for
                    ' it.
                    Do
                        RtnCount = RtnCount + 1
                        CharPos = 1
                        ' The scan stops at the first space whose prefix measures within the
                        ' width. Spaces passed before that are recorded in LastSpacePos, and the
                        ' scan also ends after the last character.
                        Do While Not ((Mid(remainString, CharPos, 1) = " ") And
                             (AForm.CreateGraphics().MeasureString(Left(remainString, CharPos), AForm.Font).Width <= LabelWidth))
                            If Mid(remainString, CharPos, 1) = " " Then
                                LastSpacePos = CharPos
                            End If
                            CharPos = CharPos + 1
                            If CharPos > Len(remainString) Then Exit Do
                        Loop
                        If CharPos <= Len(remainString) Then
                            ' The cut is made after LastSpacePos when a space was recorded,
                            ' otherwise after CharPos.
                            If LastSpacePos > 0 Then
                                remainString = RightX(remainString, LastSpacePos)
                            Else
                                remainString = RightX(remainString, CharPos)
                            End If
                        End If
                        TextSize = AForm.CreateGraphics().MeasureString(remainString, AForm.Font)
                    Loop While Not (TextSize.Width <= LabelWidth)
                    NumLinesInLabel = RtnCount + 1
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds a byte array from each character's Asc code and passes it to clsCrc.CRC32 with the
    ''' last index and 0, returning the Long result.
    ''' </summary>
    Friend Function GetCRCValue(InputString As String) As Long
        Dim clsCRCjm As clsCrc
        Dim length As Long
        Dim bytArray() As Byte
        Dim c As Long

        clsCRCjm = New clsCrc
        length = Len(InputString)
        ReDim bytArray(length - 1)
        For c = 1 To length
            bytArray(c - 1) = Asc(Mid$(InputString, c, 1))
        Next c
        GetCRCValue = clsCRCjm.CRC32(bytArray, length - 1, 0)
        clsCRCjm = Nothing
    End Function

    ''' <summary>
    ''' The Boolean from File.Exists is widened to Integer, so an existing file gives -1 and a
    ''' missing one gives 0.
    ''' </summary>
    Function FileExists(FileName As String) As Integer
        FileExists = IO.File.Exists(FileName)
    End Function

    'Finds the absolute max and absolute min values in an array.
    Friend Sub Find_MaxMin_AbsoluteValues_In_Array(Array() As Double, MinIndex As Integer, MaxIndex As Integer, ByRef MaxValue As Double, ByRef MinValue As Double)
        ' Finds the largest magnitude and the smallest nonzero magnitude in
        ' Array(MinIndex..MaxIndex), skipping entries at or below the NotSig sentinel. For 3, 0,
        ' -7, 2 the results are 7 and 2.
        If EXE_Mode Then : On Error Resume Next : End If

        ' Both results start from the first element's magnitude, so that element counts even when
        ' it is a sentinel; a zero there keeps MinValue at 0.
        MaxValue = Math.Abs(Array(MinIndex))
        MinValue = Math.Abs(Array(MinIndex))

        Dim i As Integer
        For i = MinIndex To MaxIndex
            If Array(i) <= GetSpecialOutputFlags(OutputType.NotSig) Then
                ' Do nothing.
            Else
                If Math.Abs(Array(i)) > MaxValue Then
                    MaxValue = Math.Abs(Array(i))
                End If
                ' Zeros are excluded here, so MinValue is the smallest nonzero magnitude found.
                If Math.Abs(Array(i)) < MinValue And Math.Abs(Array(i)) > 0 Then
                    MinValue = Math.Abs(Array(i))
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads a setting through GetProfileString into a buffer of MAX_STRING_LEN spaces, trims
    ''' surrounding spaces, then drops the last remaining character. The function returns the API's
    ''' result.
    ''' </summary>
    Public Function Get_Profile_String(AppName As String, KeyName As String, KeyDefault As String, KeyValue As String) As Integer
        KeyValue = Space$(MAX_STRING_LEN)
        Get_Profile_String = GetProfileString(AppName, KeyName, KeyDefault, KeyValue, Len(KeyValue))
        KeyValue = LTrim(RTrim(KeyValue))
        KeyValue = Mid(KeyValue, 1, Len(KeyValue) - 1)
    End Function

    ''' <summary>
    ''' Returns the parent folder of a path without its drive. "C:\A\B\" becomes "\A\B", whose last
    ''' backslash is at position 3, giving "\A". A top-level folder such as "C:\A" gives "\".
    ''' </summary>
    Public Function GetDir(ByVal Path1 As String) As String
        Dim LengthPath1 As Integer
        Path1 = Right(Path1, Len(Path1) - 2)
        If Mid(Path1, Len(Path1), 1) = "\" Then
            Path1 = Left(Path1, Len(Path1) - 1)
        End If
        LengthPath1 = Len(Path1)
        Do While Mid(Path1, LengthPath1, 1) <> "\"
            LengthPath1 = LengthPath1 - 1
            If LengthPath1 = 1 Then
                Exit Do
            End If
        Loop
        If LengthPath1 = 1 Then
            Path1 = "\"
        Else
            Path1 = Left(Path1, LengthPath1 - 1)
        End If
        GetDir = Path1
    End Function

    ''' <summary>
    ''' Unlike GetDrive2, this takes the first two characters without checking what form the path
    ''' has.
    ''' </summary>
    Public Function GetDrive(ByVal Path1 As String) As String
        GetDrive = Left(Path1, 2)
    End Function


    ''' <summary>
    ''' Reads the class name of the window's parent, as stored under GWL_HWNDPARENT, into a
    ''' 32-character buffer. It returns False when the name contains "RT" and True otherwise,
    ''' including when no class name is read.
    ''' </summary>
    Public Function InIDE(ByVal inhwnd As Long) As Boolean
        Dim length As Long
        Dim hWndParent As Long
        Dim Temp As String

        hWndParent = GetWindowLong(inhwnd, GWL_HWNDPARENT)
        Temp = Space(32)
        length = GetClassName(hWndParent, Temp, 31)
        Temp = Left(Temp, length)
        If InStr(Temp, "RT") Then
            InIDE = False
        Else
            InIDE = True
        End If
    End Function

    ''' <summary>
    ''' Straight-line interpolation: with the points (0, 10) and (10, 20), X = 5 gives 15. Equal x1
    ''' and x2 divide by zero and give an infinite or NaN Double.
    ''' </summary>
    Public Function Interpolate_Y(X As Double, x1 As Double, x2 As Double, y1 As Double, y2 As Double) As Double
        Interpolate_Y = y1 + ((X - x1) * (y2 - y1) / (x2 - x1))
    End Function

    ''' <summary>
    ''' Returns the signed number of days from today to the given date, positive for a later date.
    ''' It adds whole years at 365 days each, leap days, month lengths and the day difference.
    ''' </summary>
    Friend Function NumDaysTo(CheckYear As Integer, CheckMonth As Integer, CheckDay As Integer) As Integer
        Dim CurrYear As Integer
        Dim CurrMonth As Integer
        Dim CurrDay As Integer
        Dim year_factor As Integer
        Dim month_factor As Integer
        Dim LeapDays As Integer
        Dim YearCount As Integer
        Dim MonthCount As Integer
        Dim TotalDays As Integer
        Dim NextYear As Integer
        Dim NextMonth As Integer
        If EXE_Mode Then : On Error Resume Next : End If

        ' Today's year, month and day are taken from Now.
        CurrYear = CInt(Format$(Now, "yyyy"))
        CurrMonth = CInt(Format$(Now, "MM"))
        CurrDay = CInt(Format$(Now, "dd"))

        TotalDays = 0
        YearCount = 0
        LeapDays = 0

        ' The year direction is +1 when the target year is this year or later, and it signs the
        ' year part below.
        If CurrYear <= CheckYear Then
            year_factor = 1
        Else
            year_factor = -1
        End If

        If CurrMonth <= CheckMonth Then
            month_factor = 1
        Else
            month_factor = -1
        End If

        ' Count number of years.
        For NextYear = CurrYear To CheckYear Step year_factor
            ' Every year in the walk except the current one adds to YearCount.
            If NextYear <> CurrYear Then
                YearCount = YearCount + 1
            End If
            ' count number of possible leap days
            If (NextYear Mod 4) = 0 Then
                ' A year counts as leap when divisible by 4. The current and target years add a
                ' leap day only when their February lies inside the counted span, and leap years
                ' strictly between them add one each.
                If (NextYear = CurrYear) And (year_factor = +1) Then
                    If (CurrMonth = 1) Or (CurrMonth = 2) Then
                        LeapDays = LeapDays + 1
                    End If
                ElseIf (NextYear = CurrYear) And (year_factor = -1) Then
                    If (CurrMonth <> 1) And (CurrMonth <> 2) Then
                        LeapDays = LeapDays + 1
                    End If
                End If
                If (NextYear = CheckYear) And (year_factor = +1) Then
                    If (CheckMonth <> 1) And (CheckMonth <> 2) Then
                        LeapDays = LeapDays + 1
                    End If
                ElseIf (NextYear = CheckYear) And (year_factor = -1) Then
                    If (CheckMonth = 1) Or (CheckMonth = 2) Then
                        LeapDays = LeapDays + 1
                    End If
                End If
                If (NextYear <> CurrYear) And (NextYear <> CheckYear) Then
                    LeapDays = LeapDays + 1
                End If
            End If
        Next NextYear

        TotalDays = ((365 * YearCount) + LeapDays) * year_factor

        For NextMonth = CurrMonth To CheckMonth Step month_factor
            ' Going forward, months from the current one up to but excluding the target's are
            ' added; going backward, months from the target's up to but excluding the current one
            ' are subtracted. February counts as 28 days. For example, from the 10th of month 3 to
            ' the 1st of month 5 in a year not divisible by 4: 31 + 30 + (1 - 10) = 52.
            If NextMonth <> CheckMonth And month_factor = 1 Or NextMonth <> CurrMonth And month_factor = -1 Then
                Select Case NextMonth
                    Case 1, 3, 5, 7, 8, 10, 12
                        TotalDays = TotalDays + (31 * month_factor)
                    Case 4, 6, 9, 11
                        TotalDays = TotalDays + (30 * month_factor)
                    Case 2
                        TotalDays = TotalDays + (28 * month_factor)
                End Select
            End If
        Next NextMonth

        TotalDays = TotalDays + (CheckDay - CurrDay)
        NumDaysTo = TotalDays
    End Function

    ''' <summary>
    ''' Reads characters 3-4 and 5 of AppVersion, or of CheckString when it is not empty, as "NN.N".
    ''' It switches the period to the local decimal symbol and converts with CSingle, so a string
    ''' whose characters 3 to 5 are "123" gives 12.3.
    ''' </summary>
    Friend Function GetAppVersion(Optional ByVal CheckString As Object = "") As Single
        Dim VersionWithComma As String
        If EXE_Mode Then : On Error Resume Next : End If


        If Len(CheckString) = 0 Then
            VersionWithComma = Mid(AppVersion, 3, 2) & "." & Mid(AppVersion, 5, 1)
            VersionWithComma = CDecimalRead(VersionWithComma)
            GetAppVersion = CSingle(VersionWithComma)
        Else
            VersionWithComma = Mid(CStr(CheckString), 3, 2) & "." & Mid(CStr(CheckString), 5, 1)
            VersionWithComma = CDecimalRead(VersionWithComma)
            GetAppVersion = CSingle(VersionWithComma)
        End If
    End Function

    ''' <summary>
    ''' Turns periods into the local decimal symbol, so "2.5" becomes "2,5" where that symbol is a
    ''' comma; the module's Replace also trims the text.
    ''' </summary>
    Friend Function CDecimalRead(ByVal MyData As String) As String
        CDecimalRead = Replace(MyData, ".", DecimalSymbol, True)
    End Function
#End Region

#Region " New String Functions "

    ''' <summary>
    ''' Replaces every RemoveChar in the text, trimmed by default, with ReplaceWithChar; an empty
    ''' ReplaceWithChar substitutes Chr(Ascii_21) rather than deleting. Text that is empty after
    ''' trimming gives "", and equal arguments return the text unchanged.
    ''' </summary>
    Friend Function Replace(ByVal OrigString As String, ByVal RemoveChar As String, Optional ByVal ReplaceWithChar As String = "", Optional ByVal TrimString As Boolean = True) As String
        Dim NewString As String
        Dim CharPos As Long
        Dim NextPos As Integer
        Dim Work As String

        If RemoveChar = ReplaceWithChar Then
            Replace = OrigString
            Exit Function
        End If

        NextPos = 1 ' Initialize the search position.
        If TrimString Then
            Work = Trim(OrigString)
        Else
            Work = OrigString
        End If

        If Len(Work) = 0 Then
            Replace = ""
            Exit Function
        End If

        If Len(ReplaceWithChar) = 0 Then
            NewString = Chr(Ascii_21)
        Else
            NewString = ReplaceWithChar
        End If

        ' Each pass searches from the start again and replaces one match. The loop ends only when
        ' no match remains, which requires that ReplaceWithChar not contain RemoveChar.
        Do
            CharPos = InStr(NextPos, Work, RemoveChar)
            If CharPos > 1 Then
                ' RightX keeps what follows the match, so Replace("1.5", ".", ",") finds position
                ' 2 and builds "1" & "," & "5".
                Work = Left(Work, CharPos - 1) & NewString & RightX(Work, CharPos + Len(RemoveChar) - 1)
            ElseIf CharPos = 1 Then
                Work = NewString & RightX(Work, CharPos + Len(RemoveChar) - 1)
            End If
        Loop While Not CharPos = 0

        Replace = Work
    End Function

#End Region

#Region "Form Functions"

#Region "Old Form Functions"

    Friend Function IsPrevAppRunning() As Boolean
        On Error GoTo ErrHandler

        ' Assume initially that no such mutex exists.
        IsPrevAppRunning = False

        ' Make it a system-wide mutex named after the application.
        Dim sMutexName As String = "Global\" & AFTAppName
        ' The Global\ prefix places the mutex in the machine-wide namespace, so instances in other
        ' logon sessions see it too. The handle is kept in mlngHMutex so the mutex outlives this
        ' call.
        mlngHMutex = CreateMutex(0, 0, sMutexName)
        If Err.LastDllError = ERROR_ALREADY_EXISTS Then
            ' If we can call CreateMutex and the error is that
            '  it already exists, then we know that there is
            '  another instance of this app running.
            IsPrevAppRunning = True
        End If
        Exit Function
ErrHandler:
        IsPrevAppRunning = False
    End Function

#End Region

#End Region
    ''' <summary>
    ''' Compares with late binding; Item1 is returned on a tie or whenever Item2 is not greater.
    ''' </summary>
    Public Function Maximum(ByVal Item1 As Object, ByVal Item2 As Object)
        If Item2 > Item1 Then
            Maximum = Item2
        Else
            Maximum = Item1
        End If
    End Function

    ''' <summary>
    ''' Returns the smaller of two values, ignoring one at or below the Generic sentinel. If Item1
    ''' is a sentinel, Item2 is returned as it is; if only Item2 is, Item1 is returned. Otherwise
    ''' the lesser value wins, with Item1 on ties.
    ''' </summary>
    Public Function Minimum(ByVal Item1 As Object, ByVal Item2 As Object)
        Dim MinValue As Object

        If Item1 <= GetSpecialOutputFlags(OutputType.Generic) Then
            Minimum = Item2
        Else
            MinValue = Item1
            If Item2 <= GetSpecialOutputFlags(OutputType.Generic) Then
                Minimum = Item1
            Else
                If Item2 < MinValue Then
                    Minimum = Item2
                Else
                    Minimum = Item1
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the index of the first checked button in the array, or -1 when none is checked.
    ''' </summary>
    Friend Function GetOption(ByVal opts() As RadioButton) As Integer
        Dim i As Integer
        For i = 0 To opts.Count - 1
            If opts(i).Checked Then
                GetOption = i
                Exit Function
            End If
        Next
        GetOption = -1
    End Function

    ''' <summary>The Tag of the checked option button directly in Container, or NoneChecked.</summary>
    Friend Function GetOption(ByVal Container As Control, Optional ByVal NoneChecked As Integer = -1) As Integer
        For Each c As Control In Container.Controls
            ' The Tag goes through Val, so a non-numeric Tag reads as 0.
            If TypeOf c Is RadioButton AndAlso CType(c, RadioButton).Checked Then Return CInt(Val(c.Tag))
        Next
        Return NoneChecked
    End Function

    ''' <summary>
    ''' Centres ThisForm on the owner's centre. An owner at Left 100 with Width 400 has its centre
    ''' at 300, so a 200-wide form gets Left 200.
    ''' </summary>
    Friend Sub ShowFormCenterOwner(OwnerForm As Form, ThisForm As Form)
        Dim x As Double
        Dim Y As Double
        With OwnerForm
            x = .Left + (.Width / 2.0#)
            Y = .Top + (.Height / 2.0#)
        End With
        With ThisForm
            .Top = CInt(Y - (.Height / 2.0#))
            .Left = CInt(x - (.Width / 2.0#))
        End With
    End Sub
    Friend Sub ShowFormHigh_DEAD(ThisForm As Form)
    End Sub


    ''' <summary>
    ''' When matching by text, the first item equal to NewText decides: True when it is the selected
    ''' index, False otherwise. Later duplicates are never looked at, and no match returns False.
    ''' </summary>
    Friend Function ListItemDataIsSelected(List1 As ListBox, Optional Item1 As Long = 0, Optional NewText As String = "") As Boolean
        Dim i As Integer
        ListItemDataIsSelected = False ' Initialize value to return.
        With List1
            If Len(NewText) > 0 Then ' A string collection is passed in.
                For i = 0 To .Items.Count - 1
                    If .Items(i).ToString() = NewText Then
                        If .SelectedIndex = i Then
                            ListItemDataIsSelected = True  ' This item is selected; return True.
                            Exit Function
                        Else
                            ListItemDataIsSelected = False
                            Exit Function
                        End If
                    End If
                Next i
            Else ' An item is passed in.
                For i = 0 To .Items.Count - 1
                    If .Equals(.Items(i)) = Item1 Then
                        If .SelectedIndex = i Then
                            ListItemDataIsSelected = True  ' This item is selected; return True.
                            Exit Function
                        Else
                            ListItemDataIsSelected = False
                            Exit Function
                        End If
                    End If
                Next i
            End If
        End With
    End Function

    ''' <summary>
    ''' For example, AddParen("psi", True) gives " (psi) ".
    ''' </summary>
    Friend Function AddParen(InString As String, Optional AddSpaces As Boolean = False) As String
        Dim TempString As String
        TempString = "(" & InString & ")"
        If AddSpaces Then TempString = " " & TempString & " "
        AddParen = TempString
    End Function

    ''' <summary>
    ''' Checks all items, none, or inverts the checks of a checked list, by item Value, through
    ''' RENVEVIAListSetCheckedItem. The list is hidden while the items change and shown again
    ''' afterwards.
    ''' </summary>
    Friend Sub ListSelect(Setting As Integer, List1 As RENVEVIACheckedListBox, Optional ItemDataIsObjIndex As Boolean = True)
        Dim rtn As Integer
        With List1
            .Visible = False
            Select Case Setting
                Case ListBoxSelect.All
                    For rtn = 0 To .RENVEVIAList.Count - 1
                        .RENVEVIAListSetCheckedItem(.RENVEVIAList.Item(rtn).Value, True)
                    Next rtn
                Case ListBoxSelect.None
                    For rtn = 0 To .RENVEVIAList.Count - 1
                        .RENVEVIAListSetCheckedItem(.RENVEVIAList.Item(rtn).Value, False)
                    Next rtn
                Case ListBoxSelect.Invert
                    ' Invert first records the Values of the checked items, then unchecks those
                    ' items and checks the rest.
                    Dim selItems(.CheckedIndices.Count) As Integer
                    For rtn = 0 To .CheckedIndices.Count - 1
                        selItems(rtn) = .RENVEVIAList(.CheckedIndices(rtn)).Value
                    Next rtn
                    For rtn = 0 To .RENVEVIAList.Count - 1
                        If selItems.Contains(.RENVEVIAList.Item(rtn).Value) Then
                            .RENVEVIAListSetCheckedItem(.RENVEVIAList.Item(rtn).Value, False)
                        Else
                            .RENVEVIAListSetCheckedItem(.RENVEVIAList.Item(rtn).Value, True)
                        End If
                    Next rtn
                Case ListBoxSelect.Highlighted
                Case ListBoxSelect.NotHighlighted
            End Select
            .Visible = True
        End With
    End Sub

    '---------------------------------------------------------------------------------------------------------
    ' Utility routine.
    ' InString is a string delimited by the input variable "delimiter".  All the characters
    '  preceding the delimiter (see input variable "StartPos") are returned by this function.
    '  If no delimiter is found in InString (such as the last string in the set), then the
    '  length of InString is returned as default value.
    '---------------------------------------------------------------------------------------------------------
    Friend Function GetStringBeforeDelimiter(InString As String, Optional StartPos As Integer = 1) As String
        Dim TempLen As Long
        Dim TempLen2 As Integer
        ' Finds the first space and the first CRLF from StartPos; when both exist, the earlier one
        ' ends the token. For "1 2" & CRLF, the space at position 2 wins and "1" is returned.
        TempLen = InStr(StartPos, InString, " ")
        TempLen2 = InStr(StartPos, InString, vbCrLf)
        If TempLen > 0 And TempLen2 > 0 Then
            TempLen = Minimum(TempLen, TempLen2) - 1
        ElseIf TempLen2 > 0 Then
            TempLen = TempLen2 - 1
        End If
        ' With neither delimiter found, the rest of the string from StartPos is returned.
        If TempLen <= 0 Then TempLen = Len(InString) ' NumberProp does not have end delimiters.
        ' A StartPos past the computed end makes the length 1, which returns the single character
        ' at StartPos, or "" beyond the string.
        If (TempLen - StartPos + 1) < 1 Then TempLen = StartPos ' No numbers available.
        GetStringBeforeDelimiter = Mid$(InString, StartPos, TempLen - StartPos + 1)
    End Function

    ''' <summary>
    ''' Bubble-sorts AString's elements 1 to Size in ascending order and applies each swap to BLong
    ''' too, keeping the pairs aligned; element 0 is never compared. Arrays are reference types, so
    ''' the caller sees the new order despite ByVal. A pass with no swap ends the sort early.
    ''' </summary>
    Friend Sub Sort_String_Array_With_LongData(ByVal AString() As String, ByVal BLong() As Long, ByVal Size As Integer)
        '   SORTS STRING VARIABLE AND LONG VARIABLE UP
        Dim i As Object
        Dim j As Object
        Dim Temp As String
        Dim Temp2 As Long
        If EXE_Mode Then : On Error Resume Next : End If

        For i = 1 To Size
            Dim SortMade As Integer = 0
            For j = Size To i + 1 Step -1
                If AString(j) < AString(j - 1) Then
                    Temp = AString(j)
                    AString(j) = AString(j - 1)
                    AString(j - 1) = Temp

                    Temp2 = BLong(j)
                    BLong(j) = BLong(j - 1)
                    BLong(j - 1) = Temp2

                    SortMade = 1
                End If
            Next j
            If SortMade = 0 Then Exit Sub
        Next i
    End Sub

    ''' <summary>Sorts AString's elements 0 to Size in place.</summary>
    Friend Sub Sort_String_Array(ByVal AString() As String, ByVal Size As Integer)
        ' Unlike the paired sort above, this covers elements 0 to Size and orders them by ordinal
        ' code value, so "B" sorts before "a".
        Array.Sort(AString, 0, Size + 1, StringComparer.Ordinal)
    End Sub

    ''' <summary>The whole number nearest to Value.</summary>
    Friend Function NearInteger(ByVal Value As Object, Optional ByVal Unused As Boolean = False) As Integer
        ' Math.Round rounds halves to even, so 2.5 gives 2 and 3.5 gives 4.
        Return CInt(Math.Round(CDbl(Value)))
    End Function

    ''' <summary>
    ''' Finds the NumToFind-th occurrence by restarting InStr one past the previous hit; in "a,b,c"
    ''' the second comma is at position 4. Too few occurrences, or a NumToFind below 1, gives 0.
    ''' </summary>
    Friend Function GetPosOfNthCharacter(InString As String, CharToFind As String, NumToFind As Integer) As Integer
        Dim i As Integer
        Dim Position As Integer
        If EXE_Mode Then : On Error Resume Next : End If

        Position = 0
        For i = 1 To NumToFind
            Position = InStr(Position + 1, InString, CharToFind)
            If Position = 0 Then
                Position = 0
                Exit For
            End If
        Next i
        GetPosOfNthCharacter = Position   ' Return function value.
    End Function

    ''' <summary>
    ''' Numeric text converts to Integer. Anything else, or a failed conversion caught while
    ''' EXE_Mode is set, gives False, which is 0. Unlike CLong, this does not strip thousand
    ''' separators first.
    ''' </summary>
    Friend Function CInteger(InString As String, Optional Unused As Boolean = False) As Integer
        If EXE_Mode Then : On Error Resume Next : End If

        Err.Number = False
        If Len(Trim(InString)) > 0 And IsNumeric(InString) Then
            CInteger = InString
        Else
            CInteger = False
        End If
        If Err.Number > 0 Then
            CInteger = False
        End If
    End Function

#Region " New String Functions "

    '-----------------------------------------------------------------------------------
    ' Shows a standard message box that also uses the standard form caption.
    '-----------------------------------------------------------------------------------
    Friend Sub ShowMessage(ByVal msg As String, ByVal IconType As Integer, Optional ByVal HelpContextID As Integer = -1)
        If EXE_Mode Then : On Error Resume Next : End If

        ' Resets the cursor so a pending wait cursor does not show over the message box.
        Cursor.Current = Cursors.Default
        If HelpContextID = -1 Then
            MsgBox(msg, IconType, AFTAppName)
        End If
    End Sub

    ''' <summary>The message box with the standard caption, its buttons, icon and default button, over Owner.</summary>
    Friend Function ShowMessage(ByVal msg As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon, Optional ByVal Owner As IWin32Window = Nothing, Optional ByVal HelpContextID As Integer = -1, Optional ByVal DefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, Optional ByVal HelpKeyword As String = Nothing) As DialogResult
        Cursor.Current = Cursors.Default
        ' Owner may be Nothing, which leaves the box without an owner window.
        Return MessageBox.Show(Owner, msg, AFTAppName, Buttons, Icon, DefaultButton)
    End Function

    Friend Function ShowMessage(ByVal msg As System.Text.StringBuilder, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon, Optional ByVal Owner As IWin32Window = Nothing, Optional ByVal HelpContextID As Integer = -1, Optional ByVal DefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, Optional ByVal HelpKeyword As String = Nothing) As DialogResult
        Return ShowMessage(msg.ToString, Buttons, Icon, Owner, HelpContextID, DefaultButton, HelpKeyword)
    End Function

    ''' <summary>Shows an exception's message (and Extra, where given) with the standard caption.</summary>
    Friend Sub ShowMessage(ByVal ex As Exception, ByVal Owner As IWin32Window, ByVal Extra As String)
        ' Trim removes the space left over when Extra is empty.
        ShowMessage(Trim(ex.Message & " " & Extra), MessageBoxButtons.OK, MessageBoxIcon.Error, Owner)
    End Sub

    ''' <summary>OrigString with every FindString replaced by ReplaceWith (an empty ReplaceWith removes it).</summary>
    Friend Function ReplaceStringWithString(ByVal OrigString As String, ByVal FindString As String, ByVal ReplaceWith As String) As String
        ' String.Replace matches ordinally and throws an exception for an empty FindString.
        Return OrigString.Replace(FindString, ReplaceWith)
    End Function

#End Region

    ''' <summary>
    ''' Scans the items in order. An item matches when its text equals ComboBox_Text, or, when that
    ''' text is "psi" or "psf", when the item starts with those letters. The earliest match wins, so
    ''' with items "psig" and "psi", "psi" finds index 0.
    ''' </summary>
    Public Function Find_ComboBox_ListIndex(Combo As ComboBox, ComboBox_Text As String) As Integer
        Dim j As Integer
        Dim m As Boolean
        Dim n As Boolean
        If EXE_Mode Then : On Error Resume Next : End If

        ComboBox_Text = Trim(ComboBox_Text)
        If ComboBox_Text = "psi" Then
            m = True
        ElseIf ComboBox_Text = "psf" Then
            n = True
        End If
        For j = 0 To Combo.Items.Count - 1
            If ComboBox_Text = Combo.Items(j).ToString() Then
                Find_ComboBox_ListIndex = j
                Exit Function
            ElseIf m Then
                If Left(CStr(Combo.Items(j)), 3) = "psi" Then
                    Find_ComboBox_ListIndex = j
                    Exit Function
                End If
            ElseIf n Then
                If Left(CStr(Combo.Items(j)), 3) = "psf" Then
                    Find_ComboBox_ListIndex = j
                    Exit Function
                End If
            End If
        Next
        Find_ComboBox_ListIndex = -1      '   Can't find text.
    End Function

    Public Function Find_ComboBox_ItemData_ListIndex(LocalCombo As ComboBox, ListItemData As Long) As Integer
        Dim i As Long
        If EXE_Mode Then : On Error Resume Next : End If

        With LocalCombo
            For i = 0 To .Items.Count - 1
                ' Compares each item itself with the number using late binding; comparison errors
                ' are skipped while EXE_Mode is set.
                If .Items(i) = ListItemData Then
                    Find_ComboBox_ItemData_ListIndex = i
                    Exit Function
                End If
            Next i
        End With
        Find_ComboBox_ItemData_ListIndex = -1
    End Function

    Public Function Find_ListBox_ItemData_ListIndex(LocalList As AFTListBox, ListItemData As Long) As Integer
        Dim i As Long
        If EXE_Mode Then : On Error Resume Next : End If

        With LocalList
            For i = 0 To .Items.Count - 1
                ' Matches on the Value of the AFTList entry, not on the displayed text.
                If .AFTList.Item(i).Value = ListItemData Then
                    Find_ListBox_ItemData_ListIndex = i
                    Exit Function
                End If
            Next i
        End With
        Find_ListBox_ItemData_ListIndex = -1
    End Function

    ''' <summary>The index of the item whose value is ListItemData in a checked list, or -1.</summary>
    Public Function Find_ListBox_ItemData_ListIndex(LocalList As RENVEVIACheckedListBox, ListItemData As Long) As Integer
        For i As Integer = 0 To LocalList.RENVEVIAList.Count - 1
            If LocalList.RENVEVIAList.Item(i).Value = ListItemData Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Uses the same matching as Find_ComboBox_ListIndex, applied to a list box's items.
    ''' </summary>
    Public Function Find_ListBox_ListIndex(List1 As ListBox, ListBox_Text As String) As Integer
        Dim j As Integer
        Dim Pressure As Boolean
        Dim pwr As Boolean
        If EXE_Mode Then : On Error Resume Next : End If

        ListBox_Text = Trim(ListBox_Text)
        If ListBox_Text = "psi" Then
            Pressure = True
        ElseIf ListBox_Text = "psf" Then
            pwr = True
        End If
        For j = 0 To List1.Items.Count - 1
            If ListBox_Text = List1.Items(j) Then
                Find_ListBox_ListIndex = j
                Exit Function
            ElseIf Pressure Then
                If Left(CStr(List1.Items(j)), 3) = "psi" Then
                    Find_ListBox_ListIndex = j
                    Exit Function
                End If
            ElseIf pwr Then
                If Left(CStr(List1.Items(j)), 3) = "psf" Then
                    Find_ListBox_ListIndex = j
                    Exit Function
                End If
            End If
        Next
        Find_ListBox_ListIndex = -1      '   Can't find text.
    End Function

    '------------------------------------------------------------------------------------
    ' Utility routine to allow UK users to import text data.  If the regional settings
    '  are changed (ex. from Russian to Swedish), then the InString is first changed to
    '  allow decimal switching.  The StripThousandSep routine removes the thousands
    '  separator from the InString if the program is being run in the United States; if
    '  the decimal symbol is a period, then the StripThousandSep routine will convert
    '  the input string into an empty string and the Csng function will return 0!!!!
    '------------------------------------------------------------------------------------
    Friend Function CDouble(InString As String, Optional SwitchDecimal As Boolean = False, Optional IgnoreStringAfterComma As Boolean = False) As Double
        ' Converts text to a Double in steps: trim, optionally switch "." to the local decimal
        ' symbol, optionally cut at the first comma, and strip thousand separators. Numeric text
        ' then converts directly, other text goes through Val, and empty text or a caught error
        ' gives 0.
        If EXE_Mode Then : On Error Resume Next : End If

        Err.Clear()
        InString = Trim(InString)
        ' The decimal switch comes before StripThousandSep. Where "." is the thousand separator,
        ' stripping first would turn "2.5" into "25" instead of 2.5.
        If SwitchDecimal Then
            InString = CDecimalRead(InString)
        End If
        If IgnoreStringAfterComma Then
            InString = GetStringBeforeComma(InString)
        End If
        InString = StripThousandSep(InString)
        If Len(InString) > 0 Then
            If IsNumeric(InString) Then
                ' For example, with a comma decimal symbol and a period thousand separator,
                ' "1.234,5" is stripped to "1234,5" and converts to 1234.5.
                CDouble = InString
            Else
                CDouble = Val(InString)
            End If
        Else
            CDouble = 0
        End If
        If Err.Number > 0 Then
            ' Error occurred during conversion.
            CDouble = 0
        End If
    End Function

    ''' <summary>
    ''' Numeric text is True unless it equals 0. Other non-empty text is False when it is part of
    ''' "FALSE", ignoring case, such as "F" or "false", and True otherwise, so "no" gives True.
    ''' Empty text gives False.
    ''' </summary>
    Friend Function CBoolean(InString As String) As Boolean
        If EXE_Mode Then : On Error Resume Next : End If

        Err.Clear()
        InString = Trim(InString)
        If IsNumeric(InString) Then
            If Val(InString) = 0 Then
                CBoolean = False
            Else
                CBoolean = True
            End If
        Else ' Check for "false".
            If Len(InString) > 0 Then
                If InStr("FALSE", UCase(InString)) > 0 Then
                    CBoolean = False
                Else
                    CBoolean = True
                End If
            Else ' Empty string.
                CBoolean = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Maps a separator code to its text; codes outside 0 to 5 fall back to a comma.
    ''' </summary>
    Friend Function GetSepTypeCharacter(SepType As Integer) As String

        Select Case SepType
            Case 0 ' Comma is separation character.
                GetSepTypeCharacter = ","
            Case 1 ' Space is separation character.
                GetSepTypeCharacter = " "
            Case 2 ' Tab is separation character.
                GetSepTypeCharacter = vbTab
            Case 3 ' Backslash is separation character.
                GetSepTypeCharacter = "\"
            Case 4 ' Double-space is separation character.
                GetSepTypeCharacter = "  "
            Case 5 ' Forward front slash is separation character.
                GetSepTypeCharacter = "/"
            Case Else ' Default to comma.
                GetSepTypeCharacter = ","
        End Select

    End Function

    ''' <summary>
    ''' State True enables the box with the window background colour and makes it editable. State
    ''' False greys it and makes it read-only, and disables it only when SetEnable is True.
    ''' </summary>
    Friend Sub EnableTextBox(Text1 As TextBox, Optional State As Boolean = True, Optional SetEnable As Boolean = False, Optional Unused As Boolean = False)
        With Text1
            If State Then
                .Enabled = State
                .BackColor = SystemColors.Window
                .Cursor = Cursors.Default
            Else
                .BackColor = SystemColors.Control
                .Cursor = Cursors.Arrow
                If SetEnable Then
                    .Enabled = State
                End If
            End If
            ChangeTextBoxEditing(State, Text1)
        End With
    End Sub

    ''' <summary>Unchecks the option buttons of opts: an array of them, or a frame that holds them.</summary>
    Friend Sub ClearOptions(ByVal opts)
        On Error Resume Next

        ' For a control, its child controls are walked; otherwise opts itself is walked as a
        ' collection. Only radio buttons are unchecked.
        For Each option1 In If(TypeOf opts Is Control, CType(opts, Control).Controls, opts)
            If TypeOf option1 Is RadioButton Then option1.Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Follows the same steps as CDouble but yields a Single, which keeps about seven significant
    ''' digits, so "123456789" becomes 123456792.
    ''' </summary>
    Friend Function CSingle(InString As String, Optional SwitchDecimal As Boolean = False, Optional IgnoreStringAfterComma As Boolean = False) As Single
        If EXE_Mode Then : On Error Resume Next : End If

        Err.Clear()
        InString = Trim(InString)
        If SwitchDecimal Then
            InString = CDecimalRead(InString)
        End If
        If IgnoreStringAfterComma Then
            InString = GetStringBeforeComma(InString)
        End If
        InString = StripThousandSep(InString)
        If Len(InString) > 0 Then
            If IsNumeric(InString) Then
                CSingle = InString
            Else ' Value is not a valid number; extract some value from string (if possible).
                CSingle = Val(InString)
            End If
        Else
            CSingle = 0
        End If
        If Err.Number > 0 Then
            ' Error occurred during conversion.
            CSingle = 0
        End If
    End Function

    Friend Function CSingleAlt_DEAD(InString As String, Optional SwitchDecimal As Boolean = False, Optional IgnoreStringAfterComma As Boolean = False) As Single
    End Function

    Friend Function SetTabStopsInAFTListBox(ByRef LocalAFTListBox As AFTListBox, ByRef TabStops() As Integer) As Integer
        ' Sets tab stops in a list box using the ListBox tab stops field (this is only
        '  useful if ListBox is owner draw).
        Dim TabStopsHandle As GCHandle
        ' The array is pinned so its address cannot move while SendMessage reads it; the handle is
        ' freed right after the call, and the message result is returned.
        TabStopsHandle = GCHandle.Alloc(TabStops, GCHandleType.Pinned)
        Dim TabStopsPointer As IntPtr = TabStopsHandle.AddrOfPinnedObject()
        Dim Temp As Integer = SendMessage(LocalAFTListBox.Handle, LB_SETTABSTOPS, New IntPtr(TabStops.Length), TabStopsPointer)
        TabStopsHandle.Free()
        Return Temp
    End Function

    ''' <summary>
    ''' Reverses CDecimalRead: the local decimal symbol becomes ".", so "2,5" gives "2.5" where that
    ''' symbol is a comma. When the symbol is already ".", the text comes back unchanged.
    ''' </summary>
    Friend Function CDecimalWrite(ByVal MyData As String) As String
        CDecimalWrite = Replace(MyData, DecimalSymbol, ".", True)
    End Function

    Friend Sub ShowLatestRelease()
        Dim Url As String
        If EXE_Mode Then : On Error Resume Next : End If

        ' The release page is opened only when DemoType is 0, through the system's default handler
        ' for the address.
        If DemoType <> 0 Then
            Exit Sub
        Else
            Url = "http://www.vendor.example/products/utilities/tornevia/latest-release"
            System.Diagnostics.Process.Start(Url)
        End If
    End Sub

    Friend Sub ShowHomePage()
        Dim Url As String
        If EXE_Mode Then : On Error Resume Next : End If

        Url = "http://www.vendor.example"
        System.Diagnostics.Process.Start(Url)
    End Sub

    Friend Sub MailToSupport()
        Dim Url As String
        If EXE_Mode Then : On Error Resume Next : End If

        Url = "mailto:support@vendor.example"
        ' The mailto address opens the default mail client the same way; failures are ignored only
        ' while EXE_Mode is set.
        System.Diagnostics.Process.Start(Url)
    End Sub

    Friend Sub ShowLicenseManager()
        Dim objForm As eLManager

        objForm = New eLManager
        ' FormUsage is set before ShowDialog so the form opens in display mode.
        objForm.FormUsage = eLManager.FormUsageEnum.Display
        objForm.ShowDialog()
    End Sub

    '=========================================================================================
    ' Shows the PrintEngine dialog box.
    '=========================================================================================
    Friend Sub PrintContentDialog()
        Dim objForm As PrintFormatForm
        objForm = New PrintFormatForm
        ' FormatType selects the form's mode and must be set before ShowDialog. The export and
        ' save routines below differ only in that value and in setting a wait cursor first.
        objForm.FormatType = FormatEnum.print_
        objForm.ShowDialog()
    End Sub

    Friend Sub ShowUnitPrefs()
        Dim Unit_Form As UnitPreferenceForm
        Unit_Form = New UnitPreferenceForm
        Unit_Form.ShowDialog()
    End Sub

    Friend Sub ShowOutputControl()
        Dim Unit_Form As OutputPreferenceForm
        Unit_Form = New OutputPreferenceForm
        Unit_Form.ShowDialog()
    End Sub

    Friend Sub ExportOutputDialog()
        Dim objForm As PrintFormatForm

        Cursor.Current = Cursors.WaitCursor
        objForm = New PrintFormatForm
        objForm.FormatType = FormatEnum.export
        objForm.ShowDialog()
    End Sub

    Friend Sub SaveOutputAsDialog()
        Dim objForm As PrintFormatForm

        Cursor.Current = Cursors.WaitCursor
        objForm = New PrintFormatForm
        objForm.FormatType = FormatEnum.save_as
        objForm.ShowDialog()
    End Sub

    Friend Sub SaveOutputDialog()
        Dim objForm As PrintFormatForm

        Cursor.Current = Cursors.WaitCursor
        objForm = New PrintFormatForm
        objForm.FormatType = FormatEnum.save_current
        objForm.ShowDialog()
    End Sub

    Friend Sub ShowAboutForm()
        Dim AboutDialog As AboutForm
        AboutDialog = New AboutForm
        AboutDialog.ShowDialog()
    End Sub

    Friend Sub CenterForm(Form As Form)
        Dim x As Double
        Dim Y As Double
        ' Center form on screen.
        x = My.Computer.Screen.Bounds.Width / 2 - Form.Width / 2
        Y = My.Computer.Screen.Bounds.Height / 2 - Form.Height / 2
        ' Centres the form on the primary screen's bounds, so a 400-wide form on a 1000-wide
        ' screen goes to x 300.
        Form.SetDesktopLocation(x, Y)
    End Sub

#Region " Font Size Adjustment "

    Friend Sub SetFonts(frm As System.Windows.Forms.ContainerControl)
        ' CurrentDPI is read from the first form passed in and reused afterwards.
        If CurrentDPI = 0 Then CurrentDPI = frm.CreateGraphics.DpiX
        ' At 96 DPI nothing changes. Otherwise fonts are scaled by 96 / DPI, children first and
        ' the form last, so 10 pt becomes 8 pt at 120 DPI.
        If CurrentDPI <> 96 Then
            SetFonts(frm.Controls)
            frm.Font = New Font(frm.Font.FontFamily, (frm.Font.SizeInPoints * 96) / CurrentDPI)
        End If
    End Sub

    Friend Sub SetFonts(ctrls As System.Windows.Forms.Control.ControlCollection)
        For Each ctrl As System.Windows.Forms.Control In ctrls
            ' Child controls are handled before their parent, by recursion.
            If ctrl.Controls.Count > 0 Then SetFonts(ctrl.Controls)
            Select Case True
                Case TypeOf ctrl Is System.Windows.Forms.Label,
                     TypeOf ctrl Is System.Windows.Forms.Button,
                     TypeOf ctrl Is System.Windows.Forms.TextBox,
                     TypeOf ctrl Is AFTListBox,
                     TypeOf ctrl Is RENVEVIACheckedListBox,
                     TypeOf ctrl Is AFTComboBox,
                     TypeOf ctrl Is System.Windows.Forms.ListBox,
                     TypeOf ctrl Is System.Windows.Forms.CheckedListBox,
                     TypeOf ctrl Is System.Windows.Forms.ComboBox,
                     TypeOf ctrl Is System.Windows.Forms.RadioButton,
                     TypeOf ctrl Is System.Windows.Forms.CheckBox
                    ' Only the listed control types are rescaled; the font family is kept and only
                    ' the size changes.
                    ctrl.Font = New Font(ctrl.Font.FontFamily, (ctrl.Font.SizeInPoints * 96) / CurrentDPI)
                Case Else
            End Select
            ' Each control in the tree, rescaled or not, is then raised to at least 6.5 pt; at 144
            ' DPI a 9 pt font scales to 6 pt and is lifted to 6.5.
            If ctrl.Font.SizeInPoints < 6.5 Then
                ctrl.Font = New Font(ctrl.Font.FontFamily, 6.5)
            End If
        Next
    End Sub

#End Region

#Region " Error and Help Messages "
    Friend Sub ShowErrorMessage(ex As Exception, className As String, functionName As String)
        ' Outside EXE_Mode, the full exception text is shown under a title naming the class and
        ' function; in EXE_Mode nothing appears.
        If Not EXE_Mode Then
            Dim ErrorTitle As String
            Dim ErrorMessage As String
            ErrorTitle = "Error in " & className & "." & functionName & "()"
            ErrorMessage = ex.ToString
            MsgBox(ErrorMessage, MsgBoxStyle.Exclamation, ErrorTitle)
        End If
    End Sub

    Friend Sub GetHelp(parent As Control, Optional ByVal parameter As Object = Nothing)
        ' With a parameter, the help file opens at that topic; without one, it opens at its
        ' default page. A failure shows the exception detail outside EXE_Mode, then a short
        ' message naming the file.
        If IO.File.Exists(HelpFilePath) Then
            Try
                If parameter Is Nothing Then
                    Help.ShowHelp(parent, HelpFilePath)
                Else
                    Help.ShowHelp(parent, HelpFilePath, HelpNavigator.Topic, parameter)
                End If
            Catch ex As Exception
                ShowErrorMessage(ex, NameOf(Common), NameOf(GetHelp))
                Dim NoHelpFilePath As String = IO.Path.GetFileName(HelpFilePath)
                Dim message As String = "An error occurred while opening " & NoHelpFilePath & "."
                Media.SystemSounds.Beep.Play()
                MsgBox(message, MsgBoxStyle.Exclamation, AFTAppName)
            End Try
        Else
            Dim NoHelpFilePath As String = IO.Path.GetFileName(HelpFilePath)
            Dim message As String = "Could not find a " & NoHelpFilePath & " file in your installation directory."
            Media.SystemSounds.Beep.Play()
            MsgBox(message, MsgBoxStyle.Exclamation, AFTAppName)
        End If
    End Sub
#End Region

#Region " Math Functions "

    ''' <summary>
    ''' Rounds to NumSigFigs significant figures. UpFlag 1 rounds the magnitude up, -1 truncates it,
    ''' and any other value rounds to the nearest by the first dropped digit. Non-numeric, zero, NaN
    ''' and infinite input give 0.
    ''' </summary>
    Friend Function RoundNumber(Number As Object, UpFlag As Integer, Optional NumSigFigs As Integer = 1) 'required as Number formating on charting issues
        Dim Index As Double
        Dim parts As Double
        Dim range As Double
        Dim negFlag As Boolean
        If Not IsNumeric(Number) Then
            RoundNumber = 0
        ElseIf Number = 0 Then
            RoundNumber = 0
        ElseIf Double.IsNaN(Number) OrElse Double.IsInfinity(Number) Then
            RoundNumber = 0
        Else
            negFlag = False
            If Number < 0 Then
                negFlag = True
                Number = System.Math.Abs(Number)
            End If
            ' Index is the power of ten of the leading digit, taken from the floor of log10, so
            ' 347 gives 100 and 0.047 gives 0.01.
            Index = 10 ^ Int(System.Math.Log(Number) / System.Math.Log(10)) ' scaling factor
            parts = 10 ^ (NumSigFigs - 1) ' multiple
            ' range moves the kept digits before the decimal point, so 347 with two figures gives
            ' 34.7.
            range = Number / Index * parts

            If UpFlag = 1 Then
                If (Fix(range) - range = 0) Then
                    range = Fix(range) * Index
                Else
                    ' Rounding up: 347 with one figure gives range 3.47, raised to 4, so 400. With
                    ' two figures, 34.7 becomes 35, and 3500 / 10 = 350.
                    range = Fix(range + 1) * Index
                End If
            ElseIf UpFlag = -1 Then
                range = Fix(range) * Index
            Else
                ' Nearest rounding: the tenths digit of range decides, so 3.47 keeps 3 and 347
                ' becomes 300.
                If (Fix(range * 10) - (Fix(range) * 10) < 5) Then
                    range = Fix(range) * Index
                Else
                    range = Fix(range + 1) * Index
                End If
            End If
            ' Rounding was done on the magnitude, so a negative number rounded up moves away from
            ' zero: -347 gives -400.
            If negFlag Then
                RoundNumber = -range / parts
            Else
                RoundNumber = range / parts
            End If
        End If
    End Function

    ''' <summary>
    ''' Picks a chart number format from the span: 5 gets "#0.0", 0.05 gets "#0.000", and 250 gets
    ''' grouped integers. Values of 100000 or more, and values below 0.01 including negatives, get
    ''' scientific notation.
    ''' </summary>
    Friend Function FindAxisNumberFormat(range As Double) As String 'required as Number formating on charting issues

        Dim Select_Case_range As Double = range

        If Select_Case_range >= 100000 Then
            FindAxisNumberFormat = "0.00E+00"
        ElseIf Select_Case_range >= 10 Then
            FindAxisNumberFormat = "###,###,##0"
        ElseIf Select_Case_range >= 1 Then
            FindAxisNumberFormat = "#0.0"
        ElseIf Select_Case_range >= 0.1 Then
            FindAxisNumberFormat = "#0.00"
        ElseIf Select_Case_range >= 0.01 Then
            FindAxisNumberFormat = "#0.000"
        Else
            FindAxisNumberFormat = "0.00E-00"
        End If
    End Function

#End Region

    ''' <summary>
    ''' Counts running processes with this executable's name, including this one, so 1 means no
    ''' other instance is running. A module name containing VSHOST, or any exception, gives 0.
    ''' </summary>
    Public Function IsPrevAppRunningCount() As Integer
        Try
            Dim procPath As String = Process.GetCurrentProcess.MainModule.ModuleName
            Dim procName As String = IO.Path.GetFileNameWithoutExtension(procPath)
            If procPath.ToUpper.Contains("VSHOST") Then Return 0
            Return Process.GetProcessesByName(procName).Length
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Module
