''' <summary>
''' Stand-in for the pipe-network program's input window (host program): it keeps the pipe or
''' junction that a dialog's Jump button asks it to open next.
''' </summary>
Friend Class InputForm
    Public JumpToJctIndex As Integer
    Public JumpToPipeIndex As Integer
End Class
