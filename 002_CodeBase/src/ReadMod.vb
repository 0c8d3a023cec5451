Module ReadMod

    ''' <summary>
    ''' Parallel arrays filled by LoadHeadingData. Entries 1 to n hold an upper-cased, trimmed name
    ''' and its trimmed value, and FileDataName(0) holds n as text.
    ''' </summary>
    Friend FileDataName() As String
    Friend FileDataLine() As String

    Friend Sub EraseInputDataArrays()

        Erase FileDataName
        Erase FileDataLine

    End Sub

    ''' <summary>
    ''' On success the file is left positioned just after the heading line. Matching ignores case
    ''' and the line's surrounding spaces, and with allowPartialMatch any line containing the
    ''' heading also matches. A blank heading returns errFlag 3.
    ''' </summary>
    Friend Sub FindHeading(ByVal fileNum As Integer, ByVal heading As String, ByRef errFlag As Integer, Optional ByVal allowPartialMatch As Boolean = False, Optional ByVal Unused As Boolean = False)
        'fileNum = file Number
        'heading = heading to search for
        'errFlag 0=found, 1=not found, 2=error

        Dim foundIt As Integer
        Dim lineStr As String
        Dim lookFor As String

        On Error GoTo ErrorRead
        foundIt = 0
        If Len(Trim$(heading)) = 0 Then
            errFlag = 3
            Exit Sub
        End If

        lookFor = UCase(heading)
        Dim startSeek As Long = Seek(fileNum)
        errFlag = 0

        ' foundIt must stay 0 or -1. Not of any other nonzero value is still nonzero, so a hit
        ' would read as not found below.
        While ((errFlag <> 0) Or foundIt) = 0
            SeekInput(fileNum, startSeek)
            'File could be in middle of area searched so search above - i.e. do not assume structured input
            While Not EOF(fileNum)
                lineStr = LineInput(fileNum)
                If UCase(Trim$(lineStr)) = lookFor Then
                    foundIt = -1
                    Exit While
                ElseIf allowPartialMatch AndAlso InStr(UCase$(lineStr), lookFor) > 0 Then
                    foundIt = -1
                    Exit While
                End If
            End While

            'If not found assume beginning of file incorrectly identified
            'so, try to search from top of file
            If Not foundIt Then
                ' A search that began mid-file gets one more pass from position 1. A failed pass
                ' from the top ends with errFlag 1.
                If startSeek > 1 Then
                    startSeek = 1
                Else
                    errFlag = 1
                    Exit Sub
                End If
            End If

        End While
        Exit Sub

ErrorRead:
        errFlag = 2

    End Sub

    ''' <summary>
    ''' Seek(fileNum, position) on a file open for Input. Mono's VB run-time counts two characters
    ''' for each line end read, so after a last line with a shorter end (or none) the position lies
    ''' past the end, where its Seek fails (it would lengthen the file): the end stands for it.
    ''' </summary>
    Private Sub SeekInput(ByVal fileNum As Integer, ByVal position As Long)
        Seek(fileNum, Math.Min(position, LOF(fileNum) + 1))
    End Sub

    Friend Sub GetInputLine(ByVal varName As String, ByRef lineNum As Long, ByRef dataLine As String, ByRef errLocation As String)
        'varName input = variable name to search for
        'lineNum intent(out) = line number on which found
        'lineNum intent(in) = where to being looking (0=start at top)
        'DataLine intent(out) = data on line
        Dim numLines As Long
        Dim i As Long
        Dim startAt As Long

        On Error GoTo ErrorRead
        ' If the arrays have been erased, this fails into ErrorRead and returns lineNum 0.
        numLines = CLong(FileDataName(0), False)

        startAt = lineNum + 1

        If startAt > numLines Then startAt = 1

        lineNum = 0
        Do
            For i = startAt To numLines
                If FileDataName(i) = UCase(Trim$(varName)) Then
                    lineNum = i
                    Exit For
                End If
            Next i

            If lineNum = 0 And startAt > 1 Then
                startAt = 1
            Else
                Exit Do
            End If
        Loop

        If lineNum = 0 Then
            errLocation = "Can't find variable name " & varName
        Else
            dataLine = Trim$(FileDataLine(lineNum))
        End If
        Exit Sub

ErrorRead:
        lineNum = 0
        errLocation = "Finding " & varName

    End Sub

    ''' <summary>
    ''' errLocation carries the variable name in and is cleared on success. numVals &gt; 0 reads
    ''' exactly that many values from strt and fails if fewer exist. numVals &lt; 0 reads up to
    ''' UBound, stops quietly at the first missing or empty field, and returns the last index
    ''' filled, which equals the count only when strt is 1. numVals 0 reads to UBound and fails on
    ''' any shortfall. Values written before a failure stay in arrName.
    ''' </summary>
    Friend Sub GetIntArray(ByVal dataLine As String, ByVal strt As Integer, ByRef numVals As Integer, ByRef arrName() As Integer, _
        ByRef errFlag As Integer, ByRef errLocation As String)
        'dataLine = data line
        'numVals = number of variables
        'arrName = name of array
        'errFlag = >1 means error

        Dim charInt As String
        Dim iPos As Integer
        Dim i As Integer
        Dim endI As Integer

        charInt = ""

        On Error GoTo ErrorRead
        errFlag = 0
        Dim varName As String
        varName = errLocation

        iPos = 1
        'check to make sure array is big enough
        If numVals > 0 Then
            ' arrName must already reach strt + numVals - 1. A write past UBound lands in
            ' ErrorRead and is reported as a parsing error.
            endI = numVals + strt - 1
        Else
            endI = UBound(arrName)
        End If
        For i = strt To endI
            GetStringData(dataLine, iPos, 0, charInt, errFlag)
            If errFlag <> 0 And numVals < 0 Then
                errLocation = ""
                errFlag = 0
                numVals = i - 1
                Exit Sub
            ElseIf errFlag <> 0 Then
                errFlag = 1
                errLocation = "Not enough data for " & varName
                Exit Sub
            End If

            ' CInt rounds a fractional field, with ties going to even (2.5 gives 2). A non-numeric
            ' field goes to ErrorRead.
            arrName(i) = CInt(charInt)
        Next i
        If numVals < 0 Then numVals = endI
        errLocation = ""
        Exit Sub
ErrorRead:
        errFlag = 1
        errLocation = "Parsing " & varName

        Exit Sub

    End Sub

    ''' <summary>
    ''' Same contract as GetIntArray, with fields stored as trimmed strings and no conversion.
    ''' </summary>
    Friend Sub GetStringArray(ByVal dataLine As String, ByVal strt As Integer, ByRef numVals As Integer, ByRef arrName() As String, ByRef errFlag As Integer, ByRef errLocation As String)
        'dataLine = data line
        'numVals = number of variables
        'arrName = name of array
        'errFlag = >1 means error


        Dim iPos As Integer
        Dim i As Integer
        Dim endI As Integer
        Dim charString As String
        Dim varName As String

        On Error GoTo ErrorRead
        errFlag = 0
        varName = errLocation


        iPos = 1
        'check to make sure array is big enough
        If numVals > 0 Then
            endI = numVals + strt - 1
        Else
            endI = UBound(arrName)
        End If
        charString = ""
        For i = strt To endI
            GetStringData(dataLine, iPos, 0, charString, errFlag)
            If errFlag <> 0 And numVals < 0 Then
                errLocation = ""
                errFlag = 0
                numVals = i - 1
                Exit Sub
            ElseIf errFlag <> 0 Then
                errFlag = 1
                errLocation = "Not enough data for " & varName
                Exit Sub
            End If

            arrName(i) = charString
        Next i
        If numVals < 0 Then numVals = endI
        errLocation = ""
        Exit Sub

ErrorRead:
        errFlag = 1
        errLocation = "Parsing " & varName

    End Sub

    ''' <summary>
    ''' Loads the name=value lines under heading until a line starting with "[" or end of file. If
    ''' the heading is not found, numDataLines is 0 and the arrays hold 26 empty slots.
    ''' </summary>
    Friend Sub LoadHeadingData(ByVal fileNum As Integer, ByVal heading As String, ByRef numDataLines As Long, Optional ByVal allowPartialMatch As Boolean = False)
        Dim lineData As String
        Dim startPos As Long
        Dim subStrPos As Integer
        Dim errFlag As Integer

        On Error GoTo ErrorRead
        numDataLines = 0
        EraseInputDataArrays()
        ReDimInputDataArrays(numDataLines)

        FindHeading(fileNum, heading, errFlag, allowPartialMatch)
        If errFlag > 0 Then Exit Sub
        startPos = Seek(fileNum)
        lineData = LineInput(fileNum)
        ' Only a "[" in the first column ends the section. An indented "[" line is read as data
        ' and dropped unless it has "=".
        Do Until Left$(lineData, 1) = "["
            ' The arrays grow by 25 slots when full, so at 25 lines UBound goes from 25 to 50.
            If numDataLines >= UBound(FileDataName) Then ReDimInputDataArrays(numDataLines)
            subStrPos = InStr(lineData, "=")
            ' Lines with no "=" or with "=" first are skipped. The name ends at the first "=" and
            ' the value keeps any later ones, so "Digits = 6" gives DIGITS and 6.
            If subStrPos > 1 Then
                numDataLines = numDataLines + 1
                FileDataName(numDataLines) = UCase$(Trim$(Left$(lineData, subStrPos - 1)))
                FileDataLine(numDataLines) = Trim$(Right$(lineData, Len(lineData) - subStrPos))
            End If
            ' startPos marks where the next line starts. After the loop the file is seeked back to
            ' the "[" line so the next heading search can find it.
            startPos = Seek(fileNum)
            If EOF(fileNum) Then Exit Do
            lineData = LineInput(fileNum)
        Loop
        ' Str puts a leading space before a non-negative number, as in " 12".
        FileDataName(0) = Str(numDataLines)
        If startPos > 0 Then SeekInput(fileNum, startPos)
        Exit Sub

ErrorRead:
        numDataLines = 0
        Exit Sub

    End Sub

    ''' <summary>
    ''' With numElements 0 the arrays are recreated empty at 0 to 25. Any larger count keeps
    ''' existing entries and adds 25 slots.
    ''' </summary>
    Friend Sub ReDimInputDataArrays(ByVal numElements As Long)

        Dim NewMax As Long

        NewMax = numElements + 25
        If NewMax > 25 Then
            ReDim Preserve FileDataName(NewMax)
            ReDim Preserve FileDataLine(NewMax)
        Else
            ReDim FileDataName(NewMax)
            ReDim FileDataLine(NewMax)
        End If

    End Sub

    ''' <summary>
    ''' Reads a numeric field, then a units field, and both are required. On success errLocation is
    ''' cleared. On any failure, including a missing units field, control falls through into
    ''' ErrorRead, and the message names the incoming errLocation.
    ''' </summary>
    Friend Sub SplitValueAndUnits(ByVal dataLine As String, ByRef value As Double, ByRef units As String, ByRef errLocation As String)
        Dim errFlag As Integer
        Dim iPos As Integer

        On Error GoTo ErrorRead
        errFlag = 0
        iPos = 1

        Call GetSingleData(dataLine, iPos, 0, value, errFlag)

        If errFlag = 0 Then
            Call GetStringData(dataLine, iPos, 0, units, errFlag)
            If errFlag = 0 Then
                errLocation = ""
                Exit Sub
            End If
        End If
ErrorRead:
        errLocation = "Can't determine value and units for " & errLocation

    End Sub

    ''' <summary>
    ''' Reads the field from iPos (0 means 1) up to the separator from GetSepTypeCharacter and
    ''' leaves iPos just past it. Take a 5-character line with the separator at position 3. From
    ''' iPos 1 the call returns characters 1 to 2 and sets iPos to 4. The next call returns 4 to 5
    ''' and sets iPos to 6, and a third gives errFlag 1, which callers treat as the end of the
    ''' fields. A separator at iPos gives an empty field with errFlag -1. returnString is unchanged
    ''' on errFlag 1.
    ''' </summary>
    Friend Sub GetStringData(ByVal wholeLine As String, ByRef iPos As Integer, _
        ByVal separatorType As Integer, ByRef returnString As String, ByRef errFlag As Integer, Optional ByVal trimField As Boolean = True)
        '(separatorType passed = 1 for line of data, 0 for colon line
        'ierrFlag 0 = no returns, 1= iPos problem, 2 other error, -1 End of line
        Dim i As Integer
        Dim whatSeparator As String

        On Error GoTo ErrorRead
        errFlag = 0
        Dim strLen As Integer = Len(wholeLine)

        If iPos = 0 Then
            iPos = 1
        ElseIf iPos < 0 Or iPos > strLen Then
            errFlag = 1
            Exit Sub
        End If

        whatSeparator = GetSepTypeCharacter(separatorType)

        i = InStr(iPos, wholeLine, whatSeparator) 'if i=0 tab not found, If i=1, tab missing field error
        If i = 0 Then
            returnString = Right$(wholeLine, strLen - iPos + 1)
            iPos = strLen + 1
        ElseIf i > iPos Then '  1 <= iPos < strLen
            returnString = Mid$(wholeLine, iPos, i - iPos)
            iPos = i + 1
        Else
            iPos = i + 1
            returnString = ""
            errFlag = -1
        End If
        If trimField Then returnString = Trim$(returnString)
        Exit Sub

ErrorRead:
        errFlag = 2
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same field rules as GetStringData. The conversion runs before iPos moves, so a non-numeric
    ''' field gives errFlag 2 and leaves iPos on that field. returnLong is unchanged on errFlag -1,
    ''' 1 or 2.
    ''' </summary>
    Friend Sub GetLongData(ByVal wholeLine As String, ByRef iPos As Integer, _
        ByVal separatorType As Integer, ByRef returnLong As Long, ByRef errFlag As Integer)
        'separatorType passed = 1 for line of data, 0 for colon line
        'ierrFlag 0 = no returns, 1= iPos problem, 2 other error, -1 End of line
        Dim wrkstr As String
        Dim i As Integer
        Dim whatSeparator As String

        On Error GoTo ErrorRead
        errFlag = 0
        Dim strLen As Integer = Len(wholeLine)
        If iPos = 0 Then
            iPos = 1
        ElseIf iPos < 0 Or iPos > strLen Then
            errFlag = 1
            Exit Sub
        End If

        whatSeparator = GetSepTypeCharacter(separatorType)

        i = InStr(iPos, wholeLine, whatSeparator) 'if i=0 tab not found, if i=1, tab missing field error
        wrkstr = ""
        If i = 0 Then
            wrkstr = Right$(wholeLine, strLen - iPos + 1)
            returnLong = CLng(wrkstr)
            iPos = strLen + 1
        ElseIf i > iPos Then '  1 <= iPos < strLen
            wrkstr = Mid$(wholeLine, iPos, i - iPos)
            returnLong = CLng(wrkstr)
            iPos = i + 1
        Else
            iPos = i + 1
            errFlag = -1
        End If
        Exit Sub

ErrorRead:
        errFlag = 2
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same field rules as GetLongData, and the value is returned as a Double.
    ''' </summary>
    Friend Sub GetSingleData(ByVal wholeLine As String, ByRef iPos As Integer, _
        ByVal separatorType As Integer, ByRef returnSingle As Double, ByRef errFlag As Integer)
        'separatorType passed = 1 for line of data, 0 for colon line
        'ierrFlag 0 = no returns, 1= iPos problem, 2 other error, -1 End of line
        Dim wrkstr As String
        Dim i As Integer
        Dim whatSeparator As String

        On Error GoTo ErrorRead
        errFlag = 0
        Dim strLen As Integer = Len(wholeLine)

        If iPos = 0 Then
            iPos = 1
        ElseIf iPos < 0 Or iPos > strLen Then
            errFlag = 1
            Exit Sub
        End If

        whatSeparator = GetSepTypeCharacter(separatorType)

        i = InStr(iPos, wholeLine, whatSeparator) 'if i=0 tab not found, if i=1, tab missing field error
        wrkstr = ""
        If i = 0 Then
            wrkstr = Right$(wholeLine, strLen - iPos + 1)
            returnSingle = CSingle(wrkstr, True, False)
            iPos = strLen + 1
        ElseIf i > iPos Then '  1 <= iPos < strLen
            wrkstr = Mid$(wholeLine, iPos, i - iPos)
            returnSingle = CSingle(wrkstr, True, False)
            iPos = i + 1
        Else
            iPos = i + 1
            errFlag = -1
        End If
        Exit Sub

ErrorRead:
        errFlag = 2
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same field rules as GetLongData, converting with CInteger.
    ''' </summary>
    Friend Sub GetIntegerData(ByVal wholeLine As String, ByRef iPos As Integer, _
        ByVal separatorType As Integer, ByRef returnInt As Integer, ByRef errFlag As Integer)
        'separatorType passed = 1 for line of data, 0 for colon line
        'ierrFlag 0 = no returns, 1= iPos problem, 2 other error, -1 End of line
        Dim wrkstr As String
        Dim i As Integer
        Dim whatSeparator As String

        On Error GoTo ErrorRead
        errFlag = 0
        Dim strLen As Integer = Len(wholeLine)
        If iPos = 0 Then
            iPos = 1
        ElseIf iPos < 0 Or iPos > strLen Then
            errFlag = 1
            Exit Sub
        End If

        whatSeparator = GetSepTypeCharacter(separatorType)

        i = InStr(iPos, wholeLine, whatSeparator) 'if i=0 tab not found, If i=1, tab missing field error
        wrkstr = ""
        If i = 0 Then
            wrkstr = Right$(wholeLine, strLen - iPos + 1)
            returnInt = CInteger(wrkstr)
            iPos = strLen + 1
        ElseIf i > iPos Then '  1 <= iPos < strLen
            wrkstr = Mid$(wholeLine, iPos, i - iPos)
            returnInt = CInteger(wrkstr)
            iPos = i + 1
        Else
            iPos = i + 1
            errFlag = -1
        End If
        Exit Sub

ErrorRead:
        errFlag = 2
        Exit Sub
    End Sub

End Module
