''' <summary>The fluid dialogs' curve fits: least squares polynomials and the common logarithm.</summary>
Partial Module CommonNumbers

    ''' <summary>
    ''' Least-squares polynomial a0 + a1 x + ... of the given order through the points, from the
    ''' normal equations; Nothing when there are fewer points than constants or they fix no curve.
    ''' </summary>
    Friend Function FitPolynomial(ByVal X As List(Of Double), ByVal Y As List(Of Double), ByVal Order As Integer) As Double()
        Dim N As Integer = Order + 1
        If X.Count < N Then Return Nothing
        Dim A(N - 1, N), Result(N - 1) As Double
        For i As Integer = 0 To X.Count - 1
            For r As Integer = 0 To N - 1
                For c As Integer = 0 To N - 1
                    A(r, c) += X(i) ^ (r + c)
                Next
                A(r, N) += Y(i) * X(i) ^ r
            Next
        Next
        ' Gaussian elimination with partial pivoting.
        For p As Integer = 0 To N - 1
            Dim Best As Integer = p
            For r As Integer = p + 1 To N - 1
                If Math.Abs(A(r, p)) > Math.Abs(A(Best, p)) Then Best = r
            Next
            If A(Best, p) = 0 Then Return Nothing
            For c As Integer = 0 To N
                Dim Swap As Double = A(p, c) : A(p, c) = A(Best, c) : A(Best, c) = Swap
            Next
            For r As Integer = 0 To N - 1
                If r = p Then Continue For
                Dim Factor As Double = A(r, p) / A(p, p)
                For c As Integer = p To N
                    A(r, c) -= Factor * A(p, c)
                Next
            Next
        Next
        For r As Integer = 0 To N - 1
            Result(r) = A(r, N) / A(r, r)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' PolyCurveFit over the points 1 to N of X and Y (index 0 unused): Coeffs(0 to Order) takes
    ''' the constants of the polynomial; left as it is when the points fix no curve.
    ''' </summary>
    Friend Sub PolyCurveFit(ByVal X() As Single, ByVal Y() As Single, ByVal N As Integer, ByVal Order As Integer, ByRef Coeffs() As Single)
        Dim XList As New List(Of Double), YList As New List(Of Double)
        For i As Integer = 1 To N
            XList.Add(X(i)) : YList.Add(Y(i))
        Next
        Dim Result() As Double = FitPolynomial(XList, YList, Order)
        If Result IsNot Nothing Then Coeffs = Array.ConvertAll(Result, Function(c) CSng(c))
    End Sub

    Friend Function log10(ByVal Value As Double) As Double
        Return Math.Log10(Value)
    End Function

End Module
