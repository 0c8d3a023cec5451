' Locates a named file by trying each entry of a comma-separated list of directories in
' FullPathString in turn, then falling back to DefaultPath, and records where the file was found.
' Callers set FileName, DefaultPath and FullPathString (SetUpPathObj sets the first two but not
' the list) and then call FindPathToFile, which uses GetPath to pull one list entry at a time. On
' success FindPathToFile stores the directory in mvarCurrentPath and the index in mvarPathIndex,
' which FileNameAndPath, CurrentPath and PathIndex then expose. The class is exposed to COM
' through the ComClass attribute.
Option Explicit On

<ComClass(CPathObj.ClassId, CPathObj.InterfaceId, CPathObj.EventsId)>
Public Class CPathObj '(early binding) Package=5B335C8D-BB59-454A-A5B4-A7EE27462375

    ''' <summary>
    ''' These three GUIDs feed the ComClass attribute and fix the class's COM identity, so changing
    ''' any of them breaks existing COM clients.
    ''' </summary>
    Public Const InterfaceId As String = "6f9d7983-1ee7-4442-a888-e907cf75dcba"
    Public Const EventsId As String = "9dd7f86c-6519-4fa1-81cc-a972e2bfcef3"
    Public Const ClassId As String = "5b335c8d-bb59-454a-a5b4-a7ee27462375"

    Private mFileKeyWord As String
    Private mFileName As String
    Private mDefaultPath As String
    Private mFullPathString As String

    ''' <summary>
    ''' Directory chosen by the last successful FindPathToFile or by SetUpPathObj; FileNameAndPath
    ''' builds on it.
    ''' </summary>
    Private mvarCurrentPath As String
    ''' <summary>
    ''' 1-based list index of the directory found, 0 for DefaultPath, -1 for not found or not yet
    ''' searched.
    ''' </summary>
    Private mvarPathIndex As Integer

    ''' <summary>
    ''' File number that PrintLine writes trace lines to; 0 turns tracing off even when DebugTokens
    ''' is set.
    ''' </summary>
    Private mDebugFileNum As Integer

    Public Property FileKeyWord() As String
        Get
            Return mFileKeyWord
        End Get
        Set(value As String)
            mFileKeyWord = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return mFileName
        End Get
        Set(value As String)
            mFileName = value
        End Set
    End Property

    Public Property DefaultPath() As String
        Get
            Return mDefaultPath
        End Get
        Set(value As String)
            mDefaultPath = value
        End Set
    End Property

    Public Property FullPathString() As String
        Get
            Return mFullPathString
        End Get
        Set(value As String)
            mFullPathString = value
        End Set
    End Property

    Public Property DebugFileNum() As Integer
        Get
            Return mDebugFileNum
        End Get
        Set(value As Integer)
            mDebugFileNum = value
        End Set
    End Property

    Public Property CurrentPath() As String
        Get
            ' Only the getter trims; FileNameAndPath reads the untrimmed field.
            CurrentPath = mvarCurrentPath.Trim
        End Get
        Set(value As String)
            mvarCurrentPath = value
            '?????????????????????????????????????????
            ' This will really mess up the FindpathTo file routine
            ' Only try to use this to set temporarily.
            '?????????????????????????????????????????
        End Set
    End Property

    Public ReadOnly Property FileNameAndPath() As String
        Get
            ' An empty current path yields FileName untrimmed; otherwise a backslash is inserted
            ' only if the path lacks one, so "C:\x" and "C:\x\" both give "C:\x\name".
            If Len(mvarCurrentPath) = 0 Then
                FileNameAndPath = FileName
            ElseIf Right(mvarCurrentPath, 1) = "\" Then
                FileNameAndPath = mvarCurrentPath & Trim(FileName)
            Else
                FileNameAndPath = mvarCurrentPath & "\" & Trim(FileName)
            End If
        End Get
    End Property

    Public Enum pathtypeEnum
        pathtypeToken = 0
        pathtypeINIFile = 1
        pathtypeAppNetKey = 2
        pathtypeTorneviaNetKey = 3
        pathtypeTorneviaData = 4
        pathtypeTornevia = 5
        pathtypeCrypKey = 6
        pathtypeUsageLog = 7
        ''' <summary>
        ''' pathtypeMax shares the value 7 with pathtypeUsageLog, marking the highest member.
        ''' </summary>
        pathtypeMax = 7
    End Enum

    ''' <summary>
    ''' Returns the 1-based index of the first listed directory, from StartingIndex on, that holds
    ''' FileName; 0 if it was found only in DefaultPath; -1 if it was found nowhere. With
    ''' AllowNonExistentFile, a listed directory that exists counts as a hit even without the file.
    ''' </summary>
    Public Function FindPathToFile(Optional ByVal StartingIndex As Integer = 1, Optional AllowNonExistentFile As Boolean = False) As Integer

        Dim POTempPath As String
        Dim POIndex As Integer
        Dim POFileNameAndPath As String

        ' When EXE_Mode is set, runtime errors are skipped rather than raised.
        If EXE_Mode Then On Error Resume Next
        POTempPath = ""

        If FullPathString = "" Then
            POIndex = -1
            If DebugTokens And DebugFileNum > 0 Then
                PrintLine(DebugFileNum, "  No path specified, using default")
            End If
        Else
            ' Starts one below StartingIndex because the loop increments before reading; a
            ' StartingIndex below 1 makes GetPath return nothing and sends the search straight to
            ' DefaultPath.
            POIndex = StartingIndex - 1
            Do
                POIndex = POIndex + 1
                POTempPath = GetPath(POIndex)
                ' GetPath gives an empty string past the last entry; setting -1 both ends the loop
                ' and triggers the default-path check below.
                If POTempPath = "" Then
                    POIndex = -1
                    If DebugTokens And DebugFileNum > 0 Then
                        PrintLine(DebugFileNum, "  POTempIndex = " & POIndex)
                        PrintLine(DebugFileNum, "  No more paths specified")
                    End If
                Else
                    If Right(POTempPath, 1) = "\" Then
                        POFileNameAndPath = POTempPath & FileName
                    Else
                        POFileNameAndPath = POTempPath & "\" & FileName
                    End If
                    If System.IO.File.Exists(POFileNameAndPath) Then
                        If DebugTokens And DebugFileNum > 0 Then
                            PrintLine(DebugFileNum, "  POTempIndex = " & POIndex)
                            PrintLine(DebugFileNum, "  POCheckPath = " & POTempPath)
                            PrintLine(DebugFileNum, "  Path OK     = " & POFileNameAndPath)
                            PrintLine(DebugFileNum, "  File Found  = Yes")
                        End If
                        Exit Do
                    Else
                        ' The directory is probed by making it the current directory; a zero
                        ' return is treated as the directory not existing, and the loop moves on
                        ' to the next entry.
                        If AllowNonExistentFile Then
                            ' Check to see if path exists
                            Dim ThisDir As String
                            Dim retval As Long
                            ThisDir = CurDir()
                            retval = SetCurrentDirectory(POTempPath)
                            If retval = 0 Then
                                If DebugTokens And DebugFileNum > 0 Then
                                    PrintLine(DebugFileNum, "  POTempIndex = " & POIndex)
                                    PrintLine(DebugFileNum, "  POCheckPath does not exist to allow non-existent file creation.")
                                    PrintLine(DebugFileNum, "  POCheckPath = " & POTempPath)
                                    PrintLine(DebugFileNum, "  Path not found: " & POFileNameAndPath)
                                End If
                            Else
                                ' Restores the previous current directory so the probe leaves no
                                ' side effect before accepting this entry.
                                retval = SetCurrentDirectory(ThisDir)
                                If DebugTokens And DebugFileNum > 0 Then
                                    PrintLine(DebugFileNum, "  POTempIndex = " & POIndex)
                                    PrintLine(DebugFileNum, "  POCheckPath exists, file will be created as needed.")
                                    PrintLine(DebugFileNum, "  POCheckPath = " & POTempPath)
                                    PrintLine(DebugFileNum, "  Path OK     = " & POFileNameAndPath)
                                End If
                                Exit Do
                            End If
                        Else
                            If DebugTokens And DebugFileNum > 0 Then
                                PrintLine(DebugFileNum, "  POTempIndex = " & POIndex)
                                PrintLine(DebugFileNum, "  POCheckPath = " & POTempPath)
                                PrintLine(DebugFileNum, "  Path not found: " & POFileNameAndPath)
                                PrintLine(DebugFileNum, "  File Found  = No")
                            End If
                        End If
                    End If
                End If
            Loop While POIndex > 0
        End If

        ' DefaultPath is checked only when the list was empty or exhausted; here the file must
        ' exist, since AllowNonExistentFile is ignored.
        If POIndex < 0 Then
            ' No specific path listed, or extra paths have been exhausted
            ' Look in user-specified default directory
            If Right(DefaultPath, 1) = "\" Then
                POFileNameAndPath = DefaultPath & FileName
            Else
                POFileNameAndPath = DefaultPath & "\" & FileName
            End If
            If System.IO.File.Exists(POFileNameAndPath) Then
                POTempPath = DefaultPath
                POIndex = 0
                If DebugTokens And DebugFileNum > 0 Then
                    PrintLine(DebugFileNum, "  POTempIndex = " & POIndex)
                    PrintLine(DebugFileNum, "  POCheckPath = " & POTempPath)
                    PrintLine(DebugFileNum, "  Def Path OK = " & POFileNameAndPath)
                End If
            Else
                ' if we reach this point, the file could not be found
                If DebugTokens And DebugFileNum > 0 Then
                    PrintLine(DebugFileNum, "  POTempIndex = " & POIndex)
                    PrintLine(DebugFileNum, "  POCheckPath = " & POTempPath)
                    PrintLine(DebugFileNum, "  Def Path not found: " & POFileNameAndPath)
                End If
            End If
        End If

        ' A hit updates both the path and the index; a miss sets the index to -1 but keeps the
        ' previous current path.
        If POIndex >= 0 Then
            mvarCurrentPath = POTempPath
            mvarPathIndex = POIndex
        ElseIf POIndex = -1 Then
            mvarPathIndex = POIndex
        End If

        FindPathToFile = POIndex
    End Function

    ''' <summary>
    ''' Returns the PathNum-th entry (1-based) of FullPathString, trimmed, or an empty string when
    ''' there are fewer entries. For "C:\a,D:\b,E:\c", entry 2 ends the loop with POPos at the first
    ''' comma (5), starts at 6, stops before the comma at 10 and gives "D:\b".
    ''' </summary>
    Private Function GetPath(ByVal PathNum As Integer) As String

        Dim POCount As Integer
        Dim POPos As Long
        Dim POStartPos As Long
        Dim POEndPos As Long
        Dim POTempPath As String

        If EXE_Mode Then On Error Resume Next
        If FullPathString = "" Then
            GetPath = ""
        Else
            If PathNum > 0 Then
                POCount = 0
                POPos = -1
                ' Walks forward one comma per entry to skip; POPos of -1 marks "no comma searched
                ' yet", and 0 means InStr found no further comma, so the entry does not exist.
                For POStartPos = 1 To PathNum - 1
                    If POPos >= Len(FullPathString) Or POPos = 0 Then
                        GetPath = ""
                        Exit Function
                    Else
                        POCount = POCount + 1
                        If POPos = -1 Then POPos = 0
                        POPos = InStr(CInt(POPos + 1), FullPathString, ",")
                    End If
                Next POStartPos
                If POPos = 0 Then
                    GetPath = ""
                Else
                    If POPos = -1 Then
                        POStartPos = 1
                    Else
                        POStartPos = POPos + 1
                    End If
                    ' Finds the next comma; none (InStr 0 minus 1 = -1) means the entry runs to
                    ' the end of the string, as with "E:\c" in the example.
                    POEndPos = InStr(CInt(POStartPos + 1), FullPathString, ",") - 1
                    If POEndPos <= 0 Then POEndPos = Len(FullPathString)
                    POTempPath = Trim(Mid(FullPathString, POStartPos, POEndPos - POStartPos + 1))
                    ' next line added to expand relative paths
                    If Left(POTempPath, 1) = "." Then
                        POTempPath = AppDir & "\" & POTempPath
                    End If
                    GetPath = POTempPath
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Counts comma-separated entries: "a,b" gives 2, an empty string 0, and a trailing comma adds
    ''' no entry, so "a," gives 1.
    ''' </summary>
    Public ReadOnly Property NumPaths() As Integer
        Get
            Dim POCount As Integer
            Dim POPos As Integer

            If EXE_Mode Then On Error Resume Next
            POCount = 0
            POPos = 0
            Do While POPos + 1 <= Len(FullPathString)
                POPos = InStr(POPos + 1, FullPathString, ",")
                POCount = POCount + 1
                If POPos = 0 Then POPos = Len(FullPathString)
            Loop

            NumPaths = POCount
        End Get
    End Property
    Public ReadOnly Property PathIndex() As Integer
        Get
            PathIndex = mvarPathIndex
        End Get

    End Property

    ''' <summary>
    ''' Sets FileKeyWord, FileName and DefaultPath, and puts the object in the same state as a
    ''' default-path hit (current path = DefaultPath, index 0); FullPathString is left as it was.
    ''' </summary>
    Public Sub SetUpPathObj(ByVal FileKey As String, ByVal FileNm As String, ByVal DefPath As String)
        FileKeyWord = FileKey
        FileName = FileNm
        DefaultPath = DefPath
        mvarCurrentPath = DefaultPath
        mvarPathIndex = 0
    End Sub

    ' Constructor
    Public Sub New()
        FileKeyWord = ""
        FileName = ""
        DefaultPath = ""
        FullPathString = ""
        mvarCurrentPath = ""
        ' -1 marks that no search has been done yet, matching the not-found value from
        ' FindPathToFile.
        mvarPathIndex = -1
        DebugFileNum = 0
    End Sub

End Class
