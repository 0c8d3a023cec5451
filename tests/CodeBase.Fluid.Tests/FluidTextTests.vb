''' <summary>
''' The heat transfer correlation lists that the fluid dialogs offer and store by index: each
''' text gives back its index, and the lists are sorted by name.
''' </summary>
Public Class FluidTextTests

    <Fact>
    Public Sub ConvectionModelTextsAndIndexesRoundTrip()
        Assert.Equal("Dittus-Boelter|Gnielinski", GetInternalConvectionComboString())
        Assert.Equal("Forced (Churchill-Bernstein)|Free-Horizontal (Churchill-Chu)|Free-Vertical (Churchill-Chu)", GetExternalConvectionComboString())
        For Each Text As String In GetExternalConvectionComboString().Split("|"c)
            Assert.Equal(Text, GetExternalConvectionModelText(GetExternalConvectionModelIndex(Text)))
        Next
        Assert.Equal(0, GetInternalConvectionModelIndex("Dittus-Boelter"))
        ' Unknown texts: the internal list falls back to Gnielinski, the external one to -1.
        Assert.Equal(1, GetInternalConvectionModelIndex("none"))
        Assert.Equal(-1, GetExternalConvectionModelIndex("none"))
    End Sub

End Class
