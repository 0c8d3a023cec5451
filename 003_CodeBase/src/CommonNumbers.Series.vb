''' <summary>Counting, ordering and intersecting the points of a data series.</summary>
Partial Module CommonNumbers

    Friend Sub Incr(ByRef Value As Integer)
        Value += 1
    End Sub

    ''' <summary>
    ''' Orders X(1..Size) from the highest value down and moves the indexes in Order along with
    ''' them, so Order(i) tells where X(i) stood before.
    ''' </summary>
    Friend Sub SortSingleArrayWithIntegerDescending(ByVal X() As Single, ByVal Order() As Integer, ByVal Size As Integer)
        Array.Sort(X, Order, 1, Size)
        Array.Reverse(X, 1, Size)
        Array.Reverse(Order, 1, Size)
    End Sub

    ''' <summary>
    ''' Where the line through (X1, Y1) and (X2, Y2) crosses the line through (X3, Y3) and (X4, Y4);
    ''' parallel lines give the point midway between (X2, Y2) and (X3, Y3).
    ''' </summary>
    Friend Sub InterpolateTwoLineIntersection(ByVal X1 As Single, ByVal X2 As Single, ByVal X3 As Single, ByVal X4 As Single,
                                              ByVal Y1 As Single, ByVal Y2 As Single, ByVal Y3 As Single, ByVal Y4 As Single,
                                              ByRef XCross As Single, ByRef YCross As Single)
        Dim Slope1 As Double = (Y2 - Y1) / (X2 - X1)
        Dim Slope2 As Double = (Y4 - Y3) / (X4 - X3)
        If Slope1 = Slope2 OrElse Double.IsNaN(Slope1 - Slope2) Then
            XCross = (X2 + X3) / 2 : YCross = (Y2 + Y3) / 2
            Exit Sub
        End If
        XCross = CSng((Y3 - Y1 + Slope1 * X1 - Slope2 * X3) / (Slope1 - Slope2))
        YCross = CSng(Y1 + Slope1 * (XCross - X1))
    End Sub

End Module
