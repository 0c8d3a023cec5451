Partial Module CPWCOMP

    ''' <summary>
    ''' Sets fluid-independent constants of the engine: the Lee-Kesler equation of state constants
    ''' of the simple fluid (index 1) and the reference fluid n-octane (index 2), and the reference
    ''' fluid's acentric factor.
    ''' </summary>
    Friend Sub SetUp()
        B1(1) = 0.1181193 : B1(2) = 0.2026579
        B2(1) = 0.265728 : B2(2) = 0.331511
        B3(1) = 0.15479 : B3(2) = 0.027655
        B4(1) = 0.030323 : B4(2) = 0.203488
        C1S(1) = 0.0236744 : C1S(2) = 0.0313385
        C2S(1) = 0.0186984 : C2S(2) = 0.0503618
        C3S(1) = 0.0 : C3S(2) = 0.016901
        C4S(1) = 0.042724 : C4S(2) = 0.041577
        D1S(1) = 0.0000155488 : D1S(2) = 0.000048736
        D2S(1) = 0.0000623689 : D2S(2) = 0.00000740336
        BETA(1) = 0.65392 : BETA(2) = 1.226
        Gamma(1) = 0.060167 : Gamma(2) = 0.03754
        OMR = 0.3978
    End Sub

End Module
