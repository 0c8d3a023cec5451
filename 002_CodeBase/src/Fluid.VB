Option Strict Off
Option Explicit On
Imports System.IO
Module Fluid
    '=================================================================================
    '       MODULE:         Fluid
    '
    '       Description:    This module handles accessing the Tornevia database. 
    '
    '====================================================================
    ' Declarations
    '====================================================================

    Public NumTorneviaFluids As Integer
    Structure TorneviaDiskFluidInfo
        Dim Name As String 'Fluid name
        Dim Formula As String
        Dim Synonym1 As String
        Dim Synonym2 As String
        Dim Struct As String
    End Structure

    Public TorneviaFluids() As TorneviaDiskFluidInfo ' Tornevia mixture names and formulas

    Private CPConstantsFilename As String
    Private CPFluidInfoFilename As String

    Friend Const CPFLUID_PURE As Integer = 0
    Friend Const CPFLUID_MIX_PARENT As Integer = 1
    Friend Const CPFLUID_MIX_CHILD As Integer = 2

    Enum FluidTypes
        None = 0
        Pure = 1
        Mixture = 2
    End Enum

    Public Sub CheckTorneviaVersion()
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' Make sure the level of Tornevia database at least matches that required by
        ' the RENVEVIA application
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Dim TorneviaVersion As String, CPMajorVersion As Integer, CPMinorVersion As Integer
        Dim TorneviaMajorVersionRequired As Integer, TorneviaMinorVersionRequired As Integer
        Dim payloadInfo As String
        Dim VersionOK As Boolean

        TorneviaVersion = Fluid.CPVersion
        If Len(TorneviaVersion) >= 1 Then CPMajorVersion = CInteger(Left(TorneviaVersion, 1))
        If Len(TorneviaVersion) >= 3 Then CPMinorVersion = CInt(Mid(TorneviaVersion, 3, 1)) Else CPMinorVersion = 0

        If Len(TorneviaVersionRequired) >= 1 Then TorneviaMajorVersionRequired = CInteger(Left(TorneviaVersionRequired, 1))
        If Len(TorneviaVersionRequired) >= 3 Then TorneviaMinorVersionRequired = CInt(Mid(TorneviaVersionRequired, 3, 1)) Else TorneviaMinorVersionRequired = 0

        VersionOK = False
        If CPMajorVersion >= TorneviaMajorVersionRequired And CPMinorVersion >= TorneviaMinorVersionRequired Then VersionOK = True
        payloadInfo = ""
        If Not VersionOK Then
            ' Tell the user what's wrong and exit
            If (TorneviaVersion = "0") Or (Len(TorneviaVersion) = 0) Then
                payloadInfo = "Cannot find the Tornevia data files. " & _
                   "Please check the path listed for 'TorneviaDataPath' in the 'control.renvevia' file and restart " & RENVEVIAAppName & "."
            Else
                payloadInfo = RENVEVIAAppName & " cannot work with the version of Tornevia database currently installed."
                payloadInfo = payloadInfo & Chr(13) + Chr(10) _
                   & Chr(13) + Chr(10) & "Required version: " + TorneviaVersionRequired
                payloadInfo = payloadInfo & Chr(13) + Chr(10) & "Installed version: " + TorneviaVersion
                If CSingle(TorneviaVersion, False, False) > CSingle(TorneviaVersionRequired, False, False) Then
                    payloadInfo = payloadInfo + Chr(13) + Chr(10) & Chr(13) + Chr(10) _
                    & "Please install an updated version of " & RENVEVIAAppName & "."
                Else
                    payloadInfo = payloadInfo + Chr(13) + Chr(10) & Chr(13) + Chr(10) & _
                        "Please install an updated version of Tornevia Property Database which can be downloaded from RENVEVIA's website."
                End If
            End If
            If (GeneralDebugFlag = gendebugEnum.gendebugCPLoad) Then
                WriteDebugLineToFile("Version check failed", 0, "", 1, 0)
            End If
            MsgBox(payloadInfo, MsgBoxStyle.Critical, RENVEVIAAppName)
            System.Environment.Exit(0)

        End If
    End Sub

    Public Function CPVersion() As String
        On Error GoTo L9990
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' Description:  Returns the version number of the currently installed version
        '                   of Tornevia.
        '
        ' Notes:            Returns "0" if Tornevia is not installed.
        '                   Returns "1" if Tornevia is of an early version (prior to #3) and
        '                       the version number is not provided.
        '               A Tornevia application does not have to be running at this point.
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Dim oldDir As String
        Dim CPVerFilename As String
        Dim tmpFileRef As Integer

        ' Save the current directory path so we can change back to it at the end of this routine
        oldDir = CurDir()

        CPVerFilename = "cp_ver.txt"

        Call SetCurrentDirectory(PathObj(gTorneviaPath).CurrentPath)

        If FileExists("CP30.DTR") = False Then
            CPVersion = "0"
            Exit Function
        End If

        If FileExists(CPVerFilename) = False Then
            CPVersion = "1"
            Exit Function
        End If

        ' Read the version number from the CP_VER.TXT file
        tmpFileRef = FreeFile()
        FileOpen(tmpFileRef, CPVerFilename, OpenMode.Input)
        CPVersion = LineInput(tmpFileRef)
        FileClose(tmpFileRef)

        ' Set back to the original directory
        ChDrive(oldDir)
        ChDir(oldDir)
        Exit Function
L9990:
        If tmpFileRef > 0 Then FileClose(tmpFileRef)
        CPVersion = "err"

    End Function
    Sub LoadTorneviaFluidsFromDisk()
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' This sub loads the Tornevia fluids into some variables from the Tornevia binary disk files
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Dim MyBinFileRef As Integer, MyConstFileRef As Integer


        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            ' Tornevia ropcon constant file
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            CPConstantsFilename = Trim$(PathObj(gTorneviaPath).CurrentPath + "\CP0.DTR")
            If System.IO.File.Exists(CPConstantsFilename) = False Then
                MsgBox("Cannot find Tornevia data file " + CPConstantsFilename + ". Tornevia fluids cannot be loaded.", _
                    MsgBoxStyle.Exclamation, RENVEVIAAppName)
                NumTorneviaFluids = 0
                Exit Sub
            End If

            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            ' Tornevia fluid info file
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            CPFluidInfoFilename = Trim$(PathObj(gTorneviaPath).CurrentPath + "\CP18.DTR")
            If System.IO.File.Exists(CPFluidInfoFilename) = False Then
                MsgBox("Cannot find Tornevia data file " + CPFluidInfoFilename + ". Tornevia fluids cannot be loaded.", _
                    MsgBoxStyle.Exclamation, RENVEVIAAppName)
                NumTorneviaFluids = 0
                Exit Sub
            End If

            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            ' Number of Tornevia fluids. (Note that we reserve element zero of the arrays 
            ' for storing sizes.
            ' It is quite conservative to arbitrarily set the number of fluids to 750.
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            NumTorneviaFluids = 750
            ReDim TorneviaFluids(NumTorneviaFluids)

            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            ' Open the Tornevia data files
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            'Note that the Tornevia record sizes are 2:2,           (XXXX=ID, YYYY=multiplication factor to get fortran record size) 
            '   CP9: 10, CP:11: 14,  CP12: 4, CP14:2,        CP18: 40,  CP19: 4 ,  CP25: 2 ,
            '                   CP26, CP27, CP32: 2, CP34: 100() 'Used 6 instead of 5: the file has a blank 15th element
            '                                                    'which makes it 96 bytes instead of 90 bytes.

            ' CP files
            MyBinFileRef = FreeFile()
            FileOpen(MyBinFileRef, CPFluidInfoFilename, OpenMode.Random, recordLength:=40)

            MyConstFileRef = FreeFile()
            FileOpen(MyConstFileRef, CPConstantsFilename, OpenMode.Random, recordLength:=2)


            ' Read in each Tornevia fluid one at a time.
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            Dim RecNum As Integer, RecNumRopCon As Long, RecNumConst As Long, HeapLocation As Short
            Dim TorneviaName As Byte(), TorneviaFormula As Byte(), TorneviaSynonym1 As Byte(), TorneviaSynonym2 As Byte(), TorneviaStruct As Byte()
            For RecNum = 1 To NumTorneviaFluids
                RecNumRopCon = 5 * (RecNum - 1)
                RecNumConst = 6 * (RecNum - 1)
                HeapLocation = 0
                FileGet(MyConstFileRef, HeapLocation, RecNumConst + 5)
                If (HeapLocation = 1) Then
                    ' We are reading each lines of data into its own array instead of using TorneviaFluids(recnum).Name
                    ' because we want to avoid the compulsion on the part of the VB compiler to try to check whether
                    ' TorneviaFluids(RecNum).Name can hold 40 chars.
                    ' There seems to be a bug in .NET 1.1 framework which causes the VB compiler to crash.
                    ReDim TorneviaName(39)
                    ReDim TorneviaFormula(39)
                    ReDim TorneviaSynonym1(39)
                    ReDim TorneviaSynonym2(39)
                    ReDim TorneviaStruct(39)
                    FileGet(MyBinFileRef, TorneviaFormula, RecNumRopCon + 1)
                    FileGet(MyBinFileRef, TorneviaName, RecNumRopCon + 2)
                    FileGet(MyBinFileRef, TorneviaSynonym1, RecNumRopCon + 3)
                    FileGet(MyBinFileRef, TorneviaSynonym2, RecNumRopCon + 4)
                    FileGet(MyBinFileRef, TorneviaStruct, RecNumRopCon + 5)
                    Dim u As New System.Text.UTF8Encoding

                    TorneviaFluids(RecNum).Formula = Trim$(u.GetString(TorneviaFormula))
                    TorneviaFluids(RecNum).Name = Trim$(u.GetString(TorneviaName))
                    TorneviaFluids(RecNum).Synonym1 = Trim$(u.GetString(TorneviaSynonym1))
                    TorneviaFluids(RecNum).Synonym2 = Trim$(u.GetString(TorneviaSynonym2))
                    TorneviaFluids(RecNum).Struct = Trim$(u.GetString(TorneviaStruct))
                    If (TorneviaFluids(RecNum).Name = "water") Then
                        ' Give water the synonym steam
                        TorneviaFluids(RecNum).Synonym1 = "steam"

                    End If
                    If Len(TorneviaFluids(RecNum).Synonym1) = 0 Then
                        TorneviaFluids(RecNum).Synonym1 = "-"
                    End If
                    If Len(TorneviaFluids(RecNum).Synonym2) = 0 Then
                        TorneviaFluids(RecNum).Synonym2 = "-"
                    End If
                End If
            Next RecNum

        Catch ex As System.Exception
            Common.ShowErrorMessage(ex, "Fluid", "LoadTorneviaFluidsFromDisk")
        Finally
            Try
                FileClose(MyBinFileRef)
            Catch
            End Try
            Try
                FileClose(MyConstFileRef)
            Catch
            End Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

    End Sub

    Function IsFluidInTorneviaList(ByVal ListView1 As Windows.Forms.ListView, ByVal FluidIR As Integer, Optional ByRef FluidAlias As String = "") As Boolean
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' If the imported fluid is in the TorneviaList, the function returns true
        ' and passes out its alias.  If not, the function returns false.
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Dim Q As Integer, n As Integer
        If EXE_Mode Then On Error Resume Next

        Q = 0
        With ListView1
            For n = 0 To .Items.Count - 1
                If SysPropGetIR(.Items(n).Name) = FluidIR Then
                    FluidAlias = Trim$(.Items(n).Text)
                    Q = Q + 1
                End If
            Next n
        End With

        If Q > 0 Then
            IsFluidInTorneviaList = True

        Else
            Dim errmsg As String = "Unable to import the selected Tornevia mixture file. " + _
                                    "One or more of the Tornevia mixture components is invalid."

            MsgBox(errmsg, MsgBoxStyle.Critical, RENVEVIAAppName)
            IsFluidInTorneviaList = False
        End If
    End Function

    Function MixKey(ByVal aType As Integer, ByVal mixNum As Object) As String
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' Returns a mix key string appropriate to the requested type
        '   aType = 0: Pure Tornevia fluid
        '           1: Tornevia parent mixture
        '           2: Tornevia child mixture
        '   mixNum = mix number (ignored if aType=0 above);
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Select Case aType
            Case CPFLUID_PURE
                MixKey = "PXXXXX"
            Case CPFLUID_MIX_PARENT
                MixKey = "MP" & Format$(mixNum, "0000")
            Case CPFLUID_MIX_CHILD
                MixKey = "MC" & Format$(mixNum, "0000")
            Case Else
                MixKey = ""
        End Select
        Exit Function

    End Function

    Function SysPropGetIR(ByVal keyString As String) As Long
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' Returns the IR of a system property key
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

        If Len(keyString) > 6 Then
            SysPropGetIR = CLng(Right(keyString, Len(keyString) - 6))
        Else
            SysPropGetIR = 0
        End If
        Exit Function

    End Function
    Function SysPropFluidType(ByVal keyString As String) As Integer
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' Returns the type (pure, mixture or invalid) of a system property
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Select Case Left$(keyString, 2)
            Case "PX"
                SysPropFluidType = CPFLUID_PURE
            Case "MP"
                SysPropFluidType = CPFLUID_MIX_PARENT
            Case "MC"
                SysPropFluidType = CPFLUID_MIX_CHILD
            Case Else
                SysPropFluidType = -1

        End Select

        Exit Function

    End Function

    Function SysPropGetMixNum(ByVal keyString As String) As Long
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        ' Returns the mix number of a system property key
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

        If Len(keyString) >= 6 Then
            SysPropGetMixNum = CLng(Mid(keyString, 3, 4))
        Else
            SysPropGetMixNum = 0
        End If
        Exit Function

    End Function
End Module
