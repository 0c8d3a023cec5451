''' <summary>
''' Decodes license text: Crypt turns a string into hex through a key-dependent XOR chain and
''' reverses it, and GetBypassInfo decrypts the first line of a license file with GetKey(2) and
''' returns one "|"-separated field from it. The decoded text must pass
''' CopyControl.CheckBypassString before any field is taken, and CheckString compares a trailing
''' number with a sum of character codes.
''' </summary>
Module Encryp
#Region " Declarations "

    Friend LicenseFileName As String
    Friend LicenseFilePath As String
#End Region 'Declarations
#Region " CheckString "
    ''' <summary>
    ''' Sums the character codes of all but the last 10 characters and compares the total with the
    ''' number in the last 6; e.g. "AB" followed by 10 characters ending in "000131" matches, since
    ''' 65+66=131. The Boolean converts to the Integer return type, so a match gives -1 and a
    ''' mismatch 0.
    ''' </summary>
    Public Function CheckString(ByVal ReadString As String) As Integer
        Dim WorkingString As String
        Dim AscVal As Long
        Dim CheckVal, WSLen As Long
        Dim Cnt As Long

        WorkingString = CStr(Val(Right(ReadString, 6)))
        WSLen = Len(ReadString)
        CheckVal = 0
        For Cnt = 1 To WSLen - 10
            AscVal = Asc(Mid(ReadString, Cnt, 1))
            CheckVal = CheckVal + AscVal
        Next Cnt
        If CLng(WorkingString) = CheckVal Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region " Crypt "

    ''' <summary>
    ''' Action "E" encodes, "D" decodes, and any other value returns an empty string; encoded text
    ''' is a hex seed pair followed by one pair per source character.
    ''' </summary>
    Public Function Crypt(ByVal Action As String, ByVal Key As String, ByVal Src As String) As String
        Dim KeyLen, OneCharAsc, KeyPos, SrcAsc As Integer
        Dim SrcPos, TmpSrcAsc As Object
        Dim Rtn As String

        Rtn = ""
        KeyLen = Len(Key)

        If Action = "E" Then

            Dim Range As Single

            Randomize()
            Range = 255
            ' Seed between 1 and 255, so the same text encodes differently each time; it is stored
            ' as the first hex pair so decoding can recover it.
            OneCharAsc = Int(Rnd() * 10000 Mod Range) + 1 'contains an ansi code between 1 - 255

            Rtn = Hex(OneCharAsc)

            If Len(Rtn) = 1 Then
                Rtn = "0" & Rtn
            End If

            For SrcPos = 1 To Len(Src) 'main encryption loop

                ' Each character is shifted by the previous encoded byte (the seed for the first),
                ' wrapped modulo 255, then XORed with the next key character, cycling through the
                ' key; e.g. 'A' (65) with seed 16 gives 81 before the XOR.
                SrcAsc = (Asc(Mid(Src, SrcPos, 1)) + OneCharAsc) Mod 255
                If KeyPos < KeyLen Then
                    KeyPos = KeyPos + 1
                Else
                    KeyPos = 1
                End If

                SrcAsc = SrcAsc Xor Asc(Mid(Key, KeyPos, 1))
                ' Single-digit hex is padded with a space instead of a 0; the decoder trims each
                ' pair, so it reads back either way.
                Rtn = Rtn & Hex(SrcAsc).PadLeft(2)
                OneCharAsc = SrcAsc

            Next SrcPos

        Else

            If Action = "D" Then

                OneCharAsc = Val("&H" & Left(Src, 2))
                For SrcPos = 3 To Len(Src) Step 2

                    SrcAsc = Val("&H" & Trim(Mid(Src, SrcPos, 2)))

                    If KeyPos < KeyLen Then
                        KeyPos = KeyPos + 1
                    Else
                        KeyPos = 1
                    End If

                    TmpSrcAsc = SrcAsc Xor Asc(Mid(Key, KeyPos, 1))

                    ' Using <= maps a difference of 0 back to 255-style wrapping: a character 200
                    ' after a previous byte 55 encodes to 0 before the XOR, and 255+0-55 gives 200
                    ' again.
                    If TmpSrcAsc <= OneCharAsc Then

                        TmpSrcAsc = 255 + TmpSrcAsc - OneCharAsc
                    Else
                        TmpSrcAsc = TmpSrcAsc - OneCharAsc
                    End If
                    Rtn = Rtn & Chr(TmpSrcAsc)
                    ' The chain carries the encoded byte rather than the decoded one, matching the
                    ' encoder.
                    OneCharAsc = SrcAsc
                Next SrcPos
            End If
        End If

        Return Rtn

    End Function 'Crypt


#End Region 'Crypt

#Region "GetBypassInfo"

    'Returns information embedded in the User Information Section of the license
    Public Function GetBypassInfo(ByVal LicenseName As String, ByVal LType As Integer) As String
        ' An open failure is detected through Err and returns an empty string; any other error
        ' just moves on.
        On Error Resume Next
        Dim BypassString As String
        Dim LicFile As Integer
        Dim Pass As String

        LicFile = FreeFile()
        FileOpen(LicFile, LicenseName, OpenMode.Input)

        If Err.Number Then
            Err.Number = 0
            FileClose(LicFile)
            Return ""
        End If

        ' Only the first line of the file is read and decrypted.
        BypassString = LineInput(LicFile)
        FileClose(LicFile)

        Pass = Crypt("D", GetKey(2), BypassString)

        If Not CopyControl.CheckBypassString(Pass) Then
            Return ""
        Else
            ' The last 6 characters are dropped before fields are taken.
            Pass = Left(Pass, Len(Pass) - 6)

            ' Start is one past the position returned for the (LType-1)th "|", and Stop1 is one
            ' before the position for the LType-th.
            Dim Start As Integer = GetPosOfNthCharacter(Pass, "|", LType - 1) + 1
            Dim Stop1 As Integer = GetPosOfNthCharacter(Pass, "|", LType) - 1

            ' A Stop1 not greater than Start gives an empty string; a Start of 0 or less is moved
            ' to 1.
            If Stop1 <= Start Then
                Return ""
            Else
                If Start <= 0 Then
                    Start = 1
                ElseIf Stop1 <= 0 Then
                    Stop1 = Len(Pass)
                End If
                Return Mid(Pass, Start, Stop1 - Start + 1)
            End If
        End If

    End Function
#End Region

#Region " GetKey "
    ''' <summary>
    ''' Codes 1 and 2 return their trimmed key strings; any other code gives an empty string.
    ''' </summary>
    Public Function GetKey(ByVal KeyCode As Integer) As String
        Dim rtn As String = ""
        Select Case KeyCode
            Case 1
                rtn = "KEY_PLACEHOLDER_1"
            Case 2
                rtn = "KEY_PLACEHOLDER_2"
        End Select
        Return Trim(rtn)
    End Function 'GetKey
#End Region

End Module
