Partial Module CPWCOMP

    ''' <summary>
    ''' Sets fluid-independent constants of the engine: the Lee-Kesler equation of state constants
    ''' of the simple fluid (index 1) and the reference fluid n-octane (index 2), the reference
    ''' fluid's acentric factor, the Lee-Kesler vapour pressure, the grids of the Lee-Kesler tables
    ''' and the saturation tables, and the constants of the viscosity and conductivity
    ''' correlations, and the constants of the water reference term (JPL2 > 0).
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

        ' Lee-Kesler vapour pressure, ln PR = f0 + OM * f1: LKA holds f0 (the simple fluid), LKC
        ' f0 + OMR * f1 (the reference fluid).
        LKA0 = 5.92714 : LKA1 = -6.09648 : LKA2 = -1.28862 : LKA3 = 0.169347
        LKC0 = LKA0 + OMR * 15.2518 : LKC1 = LKA1 - OMR * 15.6875
        LKC2 = LKA2 - OMR * 13.4721 : LKC3 = LKA3 + OMR * 0.43577

        ' The reduced temperatures and pressures of the Lee-Kesler tables CP11 to CP16 (JNT rows
        ' of JNP values). ESTABLE needs a first node at or below every TR and PR it meets and a
        ' last one above them: TR up to 1300 K / TC, PR up to PMAX = 20 PC.
        JNT = 43
        JNP = 18
        TTAB(1) = 0.3 : TTAB(2) = 0.35 : TTAB(3) = 0.4 : TTAB(4) = 0.45 : TTAB(5) = 0.5 : TTAB(6) = 0.55 : TTAB(7) = 0.6 : TTAB(8) = 0.65
        TTAB(9) = 0.7 : TTAB(10) = 0.75 : TTAB(11) = 0.8 : TTAB(12) = 0.85 : TTAB(13) = 0.9 : TTAB(14) = 0.93 : TTAB(15) = 0.95 : TTAB(16) = 0.97
        TTAB(17) = 0.98 : TTAB(18) = 0.99 : TTAB(19) = 1.0 : TTAB(20) = 1.01 : TTAB(21) = 1.02 : TTAB(22) = 1.05 : TTAB(23) = 1.1 : TTAB(24) = 1.15
        TTAB(25) = 1.2 : TTAB(26) = 1.3 : TTAB(27) = 1.4 : TTAB(28) = 1.5 : TTAB(29) = 1.6 : TTAB(30) = 1.7 : TTAB(31) = 1.8 : TTAB(32) = 1.9
        TTAB(33) = 2.0 : TTAB(34) = 2.2 : TTAB(35) = 2.4 : TTAB(36) = 2.6 : TTAB(37) = 2.8 : TTAB(38) = 3.0 : TTAB(39) = 3.5 : TTAB(40) = 4.0
        TTAB(41) = 5.0 : TTAB(42) = 7.0 : TTAB(43) = 10.0
        PTAB(1) = 0.0 : PTAB(2) = 0.01 : PTAB(3) = 0.05 : PTAB(4) = 0.1 : PTAB(5) = 0.2 : PTAB(6) = 0.4 : PTAB(7) = 0.6 : PTAB(8) = 0.8
        PTAB(9) = 1.0 : PTAB(10) = 1.2 : PTAB(11) = 1.5 : PTAB(12) = 2.0 : PTAB(13) = 3.0 : PTAB(14) = 5.0 : PTAB(15) = 7.0 : PTAB(16) = 10.0
        PTAB(17) = 15.0 : PTAB(18) = 20.0

        ' Saturated liquid reduced volume and vapour Z of the simple (1) and reference (2) fluids
        ' at the reduced temperatures TRSAT, from the Lee-Kesler equation at the Lee-Kesler
        ' vapour pressure (Tornevia Data/make_data.py prints these lines).
        TRSAT(1) = 0.3 : TRSAT(2) = 0.35 : TRSAT(3) = 0.4 : TRSAT(4) = 0.45 : TRSAT(5) = 0.5 : TRSAT(6) = 0.55 : TRSAT(7) = 0.6 : TRSAT(8) = 0.65
        TRSAT(9) = 0.7 : TRSAT(10) = 0.75 : TRSAT(11) = 0.8 : TRSAT(12) = 0.85 : TRSAT(13) = 0.88 : TRSAT(14) = 0.9 : TRSAT(15) = 0.92 : TRSAT(16) = 0.94
        TRSAT(17) = 0.95 : TRSAT(18) = 0.96 : TRSAT(19) = 0.97 : TRSAT(20) = 0.98 : TRSAT(21) = 0.99 : TRSAT(22) = 1.0
        VLSATS(1, 1) = 0.086925 : VLSATS(1, 2) = 0.091345 : VLSATS(1, 3) = 0.095461 : VLSATS(1, 4) = 0.09942
        VLSATS(1, 5) = 0.10334 : VLSATS(1, 6) = 0.10731 : VLSATS(1, 7) = 0.11145 : VLSATS(1, 8) = 0.11586
        VLSATS(1, 9) = 0.12071 : VLSATS(1, 10) = 0.1262 : VLSATS(1, 11) = 0.13266 : VLSATS(1, 12) = 0.1407
        VLSATS(1, 13) = 0.14677 : VLSATS(1, 14) = 0.15164 : VLSATS(1, 15) = 0.15751 : VLSATS(1, 16) = 0.16493
        VLSATS(1, 17) = 0.16956 : VLSATS(1, 18) = 0.17516 : VLSATS(1, 19) = 0.18226 : VLSATS(1, 20) = 0.19205
        VLSATS(1, 21) = 0.20819 : VLSATS(1, 22) = 0.28335
        ZVSATS(1, 1) = 0.99997 : ZVSATS(1, 2) = 0.9997 : ZVSATS(1, 3) = 0.99854 : ZVSATS(1, 4) = 0.99519
        ZVSATS(1, 5) = 0.98801 : ZVSATS(1, 6) = 0.97542 : ZVSATS(1, 7) = 0.95626 : ZVSATS(1, 8) = 0.92984
        ZVSATS(1, 9) = 0.89582 : ZVSATS(1, 10) = 0.85389 : ZVSATS(1, 11) = 0.80336 : ZVSATS(1, 12) = 0.74249
        ZVSATS(1, 13) = 0.69936 : ZVSATS(1, 14) = 0.66681 : ZVSATS(1, 15) = 0.63013 : ZVSATS(1, 16) = 0.58763
        ZVSATS(1, 17) = 0.56327 : ZVSATS(1, 18) = 0.53595 : ZVSATS(1, 19) = 0.50444 : ZVSATS(1, 20) = 0.4663
        ZVSATS(1, 21) = 0.41517 : ZVSATS(1, 22) = 0.28336
        VLSATS(2, 1) = 0.077289 : VLSATS(2, 2) = 0.078454 : VLSATS(2, 3) = 0.080289 : VLSATS(2, 4) = 0.082612
        VLSATS(2, 5) = 0.085327 : VLSATS(2, 6) = 0.088396 : VLSATS(2, 7) = 0.091827 : VLSATS(2, 8) = 0.095664
        VLSATS(2, 9) = 0.1 : VLSATS(2, 10) = 0.10499 : VLSATS(2, 11) = 0.11091 : VLSATS(2, 12) = 0.11828
        VLSATS(2, 13) = 0.1238 : VLSATS(2, 14) = 0.12821 : VLSATS(2, 15) = 0.13348 : VLSATS(2, 16) = 0.1401
        VLSATS(2, 17) = 0.14418 : VLSATS(2, 18) = 0.14907 : VLSATS(2, 19) = 0.15521 : VLSATS(2, 20) = 0.16355
        VLSATS(2, 21) = 0.17697 : VLSATS(2, 22) = 0.24454
        ZVSATS(2, 1) = 1 : ZVSATS(2, 2) = 1 : ZVSATS(2, 3) = 0.99997 : ZVSATS(2, 4) = 0.99974
        ZVSATS(2, 5) = 0.99862 : ZVSATS(2, 6) = 0.99506 : ZVSATS(2, 7) = 0.98669 : ZVSATS(2, 8) = 0.97077
        ZVSATS(2, 9) = 0.94488 : ZVSATS(2, 10) = 0.90715 : ZVSATS(2, 11) = 0.85604 : ZVSATS(2, 12) = 0.78939
        ZVSATS(2, 13) = 0.74015 : ZVSATS(2, 14) = 0.70231 : ZVSATS(2, 15) = 0.65919 : ZVSATS(2, 16) = 0.60884
        ZVSATS(2, 17) = 0.57987 : ZVSATS(2, 18) = 0.54733 : ZVSATS(2, 19) = 0.50976 : ZVSATS(2, 20) = 0.46422
        ZVSATS(2, 21) = 0.40279 : ZVSATS(2, 22) = 0.24455

        ' Lucas' pressure correction of the liquid viscosity (LMUCALC): A, D and C of TR.
        LMAS(1) = 0.9991 : LMAS(2) = -0.0004674 : LMAS(3) = 1.0523 : LMAS(4) = -0.03877 : LMAS(5) = -1.0513
        LMBS(1) = 0.3257 : LMBS(2) = 1.0039 : LMBS(3) = 2.573 : LMBS(4) = 0.2906 : LMBS(5) = -0.2086
        LMCS(1) = -0.07921 : LMCS(2) = 2.1616 : LMCS(3) = -13.404 : LMCS(4) = 44.1706
        LMCS(5) = -84.8291 : LMCS(6) = 96.1209 : LMCS(7) = -59.8127 : LMCS(8) = 15.6719

        ' Lucas' vapour viscosity: the low-pressure Z1 of TR (ALP, NLP) and the high-pressure
        ' terms above TR = 1 (VMUHPHT).
        ALP(2) = 0.018 : ALP(3) = 0.807 : ALP(4) = -0.357 : ALP(5) = -0.449 : ALP(6) = 0.34 : ALP(7) = -4.058
        NLP = 0.618
        AHPS(1) = 0.001245 : AHPS(2) = 5.1726 : NHP = -0.3286
        BHPS(1) = 1.6553 : BHPS(2) = 1.2723
        CHPS(1) = 0.4489 : CHPS(2) = 3.0578 : MHP = -37.7332
        DHPS(1) = 1.7368 : DHPS(2) = 2.231 : PHP = -7.6351
        FHPS(1) = 0.9425 : FHPS(2) = -0.1853 : QHP = 0.4489

        ' Ely and Hanley's vapour thermal conductivity (VKCALC): the shape factors, and the
        ' density terms of the methane reference (EHB per g/cm3 in W/(m K), EHA in mW/(m K)).
        EHTHS(1) = 0.090569 : EHTHS(2) = -0.862762 : EHTHS(3) = 0.316636 : EHTHS(4) = -0.465684
        EHPHS(1) = 0.394901 : EHPHS(2) = -1.023545 : EHPHS(3) = -0.932813 : EHPHS(4) = -0.754639
        EHB(1) = -0.25276496 / 16.04 : EHB(2) = 0.33432859 / 16.04 : EHB(3) = 1.12 : EHB(4) = 168.0
        EHA(1) = -7.19770845 : EHA(2) = 85.67822264 : EHA(3) = 12.47183086 : EHA(4) = -984.6252086
        EHA(5) = 0.3594685805 : EHA(6) = 69.79841325 : EHA(7) = -872.8833322

        ' The water reference term (WATER, P3SATCALC): water's critical temperature (K) and
        ' pressure (MPa), gas constant (J/(g K)) and acentric factor; Q's inverse temperature
        ' tau = 1000/T at the critical point (TCW) and TDW, the densities (g/cm3) its density
        ' series turn on (RCW in the first column, RDW in the others) and EW of its exponential
        ' terms; the first terms of the series WATER builds up. Q's coefficients AW and the vapour
        ' pressure series FFW are fitted to IAPWS-95, and water's saturated liquid reduced volume
        ' and vapour Z are IAPWS-95's (Tornevia Data/make_data.py prints these lines). D7W and
        ' D8W are AW times the first and second density-derivative factors.
        TQW = 647.096 : PCW = 22.064 : RRW = 0.46151805 : OMW = 0.3443
        TCW = 1000 / TQW : TDW = 2.5 : RCW = 0.634 : RDW = 1.0 : EW = 4.8
        YW(1) = 1 : YW1(2) = 1 : YW2(3) = 2 : TPW(1) = 1 : RQW(1) = 1 : RPW(1, 1) = 1 : RPW(1, 2) = 1
        AW(1, 1) = 1.22728461 : AW(2, 1) = -13.4307385 : AW(3, 1) = 30.4572937 : AW(4, 1) = -35.1430139 : AW(5, 1) = 31.880065
        AW(6, 1) = -20.5864015 : AW(7, 1) = 6.85158683 : AW(8, 1) = 0.471011859 : AW(9, 1) = -43.1171184 : AW(10, 1) = -60.191383
        AW(1, 2) = -126.23263 : AW(2, 2) = 534.164714 : AW(3, 2) = -1144.58922 : AW(4, 2) = 1622.58822 : AW(5, 2) = -1695.51764
        AW(6, 2) = 1395.80209 : AW(7, 2) = -1017.89574 : AW(8, 2) = 675.191637 : AW(9, 2) = 8196.54315 : AW(10, 2) = 6645.98954
        AW(1, 3) = -143.039057 : AW(2, 3) = 632.917275 : AW(3, 3) = -1392.70148 : AW(4, 3) = 2024.45621 : AW(5, 3) = -2185.46571
        AW(6, 3) = 1929.24448 : AW(7, 3) = -1612.45486 : AW(8, 3) = 1060.78937 : AW(9, 3) = 10968.6843 : AW(10, 3) = 6362.30968
        AW(1, 4) = 113.623815 : AW(2, 4) = -462.865107 : AW(3, 4) = 913.772156 : AW(4, 4) = -1147.99816 : AW(5, 4) = 988.763155
        AW(6, 4) = -493.945089 : AW(7, 4) = -91.4752459 : AW(8, 4) = 222.223541 : AW(9, 4) = -3815.94239 : AW(10, 4) = -9983.71026
        AW(1, 5) = 234.980821 : AW(2, 5) = -992.280439 : AW(3, 5) = 2055.55364 : AW(4, 5) = -2765.46825 : AW(5, 5) = 2678.09026
        AW(6, 5) = -1919.90505 : AW(7, 5) = 1025.3966 : AW(8, 5) = -386.070052 : AW(9, 5) = -12063.271 : AW(10, 5) = -16490.9997
        AW(1, 6) = 118.036318 : AW(2, 6) = -500.822419 : AW(3, 6) = 1043.97907 : AW(4, 6) = -1416.03708 : AW(5, 6) = 1388.99934
        AW(6, 6) = -1039.10294 : AW(7, 6) = 604.945426 : AW(8, 6) = -242.655451 : AW(9, 6) = -6356.78098 : AW(10, 6) = -7985.02322
        AW(1, 7) = 19.2420569 : AW(2, 7) = -81.7435582 : AW(3, 7) = 170.661821 : AW(4, 7) = -231.7372 : AW(5, 7) = 228.436645
        AW(6, 7) = -173.412125 : AW(7, 7) = 103.804216 : AW(8, 7) = -38.9943927 : AW(9, 7) = -1048.4012 : AW(10, 7) = -1289.95384
        For I = 1 To 8
            For J = 1 To 7
                D7W(I, J) = (I - 1) * AW(I, J)
                D8W(I, J) = (I - 1) * (I - 2) * AW(I, J)
            Next J
        Next I
        FFW(1) = -742.215177 : FFW(2) = -29.7854236 : FFW(3) = -11.4785429 : FFW(4) = -0.678288634
        FFW(5) = 0.133475905 : FFW(6) = 0.35569784 : FFW(7) = 0.209765728 : FFW(8) = 0.0465685027
        VLSATS(3, 1) = 0.073895 : VLSATS(3, 2) = 0.073895 : VLSATS(3, 3) = 0.073895 : VLSATS(3, 4) = 0.073988
        VLSATS(3, 5) = 0.074791 : VLSATS(3, 6) = 0.076162 : VLSATS(3, 7) = 0.078015 : VLSATS(3, 8) = 0.08036
        VLSATS(3, 9) = 0.083274 : VLSATS(3, 10) = 0.086912 : VLSATS(3, 11) = 0.091559 : VLSATS(3, 12) = 0.097757
        VLSATS(3, 13) = 0.10266 : VLSATS(3, 14) = 0.1067 : VLSATS(3, 15) = 0.11167 : VLSATS(3, 16) = 0.11803
        VLSATS(3, 17) = 0.12203 : VLSATS(3, 18) = 0.12688 : VLSATS(3, 19) = 0.13305 : VLSATS(3, 20) = 0.14159
        VLSATS(3, 21) = 0.15512 : VLSATS(3, 22) = 0.20932
        ZVSATS(3, 1) = 0.99942 : ZVSATS(3, 2) = 0.99942 : ZVSATS(3, 3) = 0.99942 : ZVSATS(3, 4) = 0.99875
        ZVSATS(3, 5) = 0.99604 : ZVSATS(3, 6) = 0.9899 : ZVSATS(3, 7) = 0.97822 : ZVSATS(3, 8) = 0.9588
        ZVSATS(3, 9) = 0.92967 : ZVSATS(3, 10) = 0.88913 : ZVSATS(3, 11) = 0.83536 : ZVSATS(3, 12) = 0.7656
        ZVSATS(3, 13) = 0.71407 : ZVSATS(3, 14) = 0.67454 : ZVSATS(3, 15) = 0.62976 : ZVSATS(3, 16) = 0.57807
        ZVSATS(3, 17) = 0.54878 : ZVSATS(3, 18) = 0.51637 : ZVSATS(3, 19) = 0.47974 : ZVSATS(3, 20) = 0.43665
        ZVSATS(3, 21) = 0.38095 : ZVSATS(3, 22) = 0.25379
    End Sub

End Module
