' Reading the pipe-network program's files: item counts and lines.
Partial Module ReadMod

    ''' <summary>
    ''' Reads the next line, "Label= N", into Number. ErrFlag 0 when the line starts with Label,
    ''' 1 when it does not or the file ended, 2 when N is no number.
    ''' </summary>
    Friend Sub ReadNumberOfItems(ByVal FileNum As Integer, ByVal Label As String, ByRef Number As Integer, ByRef ErrFlag As Integer, ByVal Unused As Boolean)
        ErrFlag = 1
        If EOF(FileNum) Then Exit Sub
        Dim Line As String = LineInput(FileNum).Trim
        Dim At As Integer = Line.IndexOf("=")
        If At < 0 OrElse Not Line.StartsWith(Label, StringComparison.OrdinalIgnoreCase) Then Exit Sub
        ErrFlag = If(Integer.TryParse(Line.Substring(At + 1).Trim, Number), 0, 2)
    End Sub

    Friend Function NewLineInput(ByVal FileNum As Integer) As String
        Return If(EOF(FileNum), "", LineInput(FileNum))
    End Function

End Module
