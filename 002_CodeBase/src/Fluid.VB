Option Strict Off
Option Explicit On
Imports System.IO
Partial Module Fluid
    '=================================================================================
    '       MODULE:         Fluid
    '
    '       Description:    This module handles accessing the Tornevia database. 
    '
    '====================================================================
    ' Declarations
    '====================================================================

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
                   "Please check the path listed for 'TorneviaDataPath' in the 'control.renvevia' file and restart " & AFTAppName & "."
            Else
                payloadInfo = AFTAppName & " cannot work with the version of Tornevia database currently installed."
                payloadInfo = payloadInfo & Chr(13) + Chr(10) _
                   & Chr(13) + Chr(10) & "Required version: " + TorneviaVersionRequired
                payloadInfo = payloadInfo & Chr(13) + Chr(10) & "Installed version: " + TorneviaVersion
                If CSingle(TorneviaVersion, False, False) > CSingle(TorneviaVersionRequired, False, False) Then
                    payloadInfo = payloadInfo + Chr(13) + Chr(10) & Chr(13) + Chr(10) _
                    & "Please install an updated version of " & AFTAppName & "."
                Else
                    payloadInfo = payloadInfo + Chr(13) + Chr(10) & Chr(13) + Chr(10) & _
                        "Please install an updated version of Tornevia Property Database which can be downloaded from RENVEVIA's website."
                End If
            End If
            If (GeneralDebugFlag = gendebugEnum.gendebugCPLoad) Then
                WriteDebugLineToFile("Version check failed", 0, "", 1, 0)
            End If
            MsgBox(payloadInfo, MsgBoxStyle.Critical, AFTAppName)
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
End Module
