Friend Class clsCrc
    Dim crcTable() As Long
    Dim mvarStoredVal As Long
    Dim mvarStoredString As String
    Friend Function Access(Optional ByVal FirstDig As Object = 1, Optional ByVal LastDig As Object = -1) As Long
        ' Returns a segment of the mvarStoredString, starting from FirstDig
        ' and ending with LastDig from StoredString. If LastDig <= 0 then Last Digit = Length of StoredString
        Dim piEndPt As Integer
        Dim piStartPt As Integer
        Dim pl As Integer

        pl = Len(mvarStoredString)
        If pl = 0 Then Access = 0 : Exit Function
        If LastDig > 0 Then piEndPt = LastDig Else piEndPt = pl
        If FirstDig > pl Then
            ' A start past the end of the text collapses onto the end point, giving a
            ' one-character segment.
            piStartPt = piEndPt
        Else
            piStartPt = FirstDig
        End If
        Access = Mid(mvarStoredString, piStartPt, piEndPt - piStartPt + 1)
    End Function
    Friend Function CRC32(ByRef bArrayIn() As Byte, ByVal lLen As Long, Optional ByVal lcrc As Long = 0) As Long
        ' lcrc is the initial value of the crc. it can be used to extend the crc into a file.

        Dim lCurLoop As Long

        ' Empty input returns -1 and leaves the stored value and text unchanged.
        If lLen = 0 Then CRC32 = -1 : Exit Function

        ' Inverting the start value lets an earlier result be passed back in as lcrc to
        ' continue the checksum over more data.
        CRC32 = lcrc Xor &HFFFFFFFF

        For lCurLoop = 0 To lLen

            ' (CRC32 AND -256) \ 256 and 0x00FFFFFF simulates an unsigned right shift by 8
            ' rather than multiplying by a reciprocal which is necessary because unsigned shifts
            ' are not available

            CRC32 = CLng((CRC32 And -256) \ 256 And &HFFFFFF) Xor crcTable((CRC32 And &HFF) Xor bArrayIn(lCurLoop))
        Next
        CRC32 = CRC32 Xor &HFFFFFFFF
        mvarStoredVal = CRC32
        ' Str reserves a leading character for the sign, a space when the value is not
        ' negative, so digit positions read by Access count that character.
        mvarStoredString = Str(mvarStoredVal)
    End Function
    Private Function BuildTable() As Boolean
        Dim lCtr1 As Long
        Dim lCRC As Long
        Dim lCtr2 As Long
        For lCtr1 = 0 To 255
            lCRC = lCtr1
            For lCtr2 = 0 To 7
                If lCRC And 1 Then
                    ' This halves the value with the top bit cleared, then applies the
                    ' reflected CRC-32 polynomial &HEDB88320.
                    lCRC = CLng((lCRC And -2) \ 2 And &H7FFFFFFF) Xor &HEDB88320
                Else
                    lCRC = CLng((lCRC And -2) \ 2 And &H7FFFFFFF)
                End If
            Next
            crcTable(lCtr1) = lCRC
        Next
        BuildTable = True
    End Function
    Friend Sub New()
        ReDim crcTable(255)
        BuildTable()
    End Sub

End Class
