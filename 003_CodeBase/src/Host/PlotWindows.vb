''' <summary>
''' Stand-ins for windows of the pipe-network program (host program) that GlobalMod keeps a
''' pointer to: the vector plot, the flagged points list, the relative and from-paths F
''' coefficient lists and the positioned chokes list. Nothing in this code base opens them.
''' </summary>
Friend Class CPVecOrPlot
    Inherits Form
End Class

Friend Class FlaggedPoints
    Inherits Form
End Class

Friend Class PathsRelFCoeff
    Inherits Form
End Class

Friend Class PathsFromFCoeff
    Inherits Form
End Class

Friend Class FindAxChokeSpacing
    Inherits Form
End Class
