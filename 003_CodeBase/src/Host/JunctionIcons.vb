''' <summary>
''' Stand-in for the pipe-network program's junction icon chooser (host program), where the user
''' picks another picture for a junction. The icon pictures are the host's; here the junction
''' keeps the icon it has.
''' </summary>
Module JunctionIcons
    Friend Sub ChangeJctIcon(ByVal Picture As PictureBox, ByVal Jct As CJctCommon)
    End Sub
End Module
