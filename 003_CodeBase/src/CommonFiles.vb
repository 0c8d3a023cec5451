''' <summary>File name helpers of the pipe-network program.</summary>
Friend Module CommonFiles

    ''' <summary>
    ''' FileName shortened to at most MaxLength characters for display: the start of the path, "...",
    ''' and its end (the file name is kept whole where it fits).
    ''' </summary>
    Friend Function TrimFileName(ByVal FileName As String, ByVal MaxLength As Integer) As String
        If FileName.Length <= MaxLength Then Return FileName
        Dim Tail As String = FileName.Substring(FileName.LastIndexOfAny({"\"c, "/"c}) + 1)
        If Tail.Length + 4 > MaxLength Then Return "..." & FileName.Substring(FileName.Length - (MaxLength - 3))
        Return FileName.Substring(0, MaxLength - Tail.Length - 4) & "...\" & Tail
    End Function

End Module
