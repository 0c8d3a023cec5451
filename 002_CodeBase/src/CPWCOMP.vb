' Computes thermodynamic and transport properties of a pure compound or a mixture from tabulated
' constants, and either formats them for display or returns them in converted units.
' ReadTorneviaDataFiles loads each constant table once into a dictionary keyed by file name.
' PROPREAD then copies the rows for compound IR into module arrays. The interpolation helpers
' TLIQTAB, TVAPTAB, VKGrid and VMUGrid set shared node indices and weights for the current T, and
' the property routines consume them, so a helper must run before the routine that reads its
' weights. Var1Calc drives a state: it sets T and P, PHASEFORM picks the phase, and EOS blends the
' departures of two tabulated fluids and a water reference into H, U, S, CP and CV. All routines
' exchange data through public module fields, so most calls overwrite T, P, TR, PR and the index
' fields as a side effect.
Imports System.IO
Imports System.Math

Partial Module CPWCOMP
    ''' <summary>
    ''' IR is the compound's record number, and every table read offsets by its row length times (IR
    ''' - 1); for example, CP1 rows hold 13 values, so IR = 3 starts after position 26. ICAT is the
    ''' category copied from the CP0 row. Values 14 and 15 take the reduced read and PTLIM2, 16
    ''' takes PTLIM3 and PROPMIXREAD, and values below 14 or equal to 17 take PTLIM1.
    ''' </summary>
    Public IR, ICAT, IRSLC, ICATSLC As Short
    ''' <summary>
    ''' TLO and THI bound the 11-point liquid tables, and DTREF = (THI - TLO) / 10 is their spacing;
    ''' mixture routines reset DTREF for each component they step through. TC, PC and VC are the
    ''' critical constants, R0 is set in PROPREAD, and R = R0 / MW. OM is derived in PROPREAD from
    ''' the vapour-pressure table at 0.7 TC.
    ''' </summary>
    Public TLO, THI, TF, TB, MW, Z, TC, PC, VC, OM, DPM, ZC, ZRA, NRA, DTREF, R, R0, G, PI, NUM As Single
    Public JPL, JPL2 As Short
    Public TMIN, TMAX, TLMAX, TVMAX, PMIN, PMAX, TCVMU, PCVMU, VCVMU, ZCVMU, TCVK, PCVK, VCVK, ZCVK As Single
    ''' <summary>
    ''' These are flags shared along the property path. JSAT is 2 on the saturation line and 1
    ''' elsewhere. JPH is 1 for liquid and 2 for vapour. JPL2 above zero selects the three-fluid
    ''' branches of EOS. IVCRIT and ILCRIT come from CRITCHECK, IMXLIQ says whether a mixture has a
    ''' liquid range, and ITRAP = 1 installs the local error handlers.
    ''' </summary>
    Public ITRAP, IVCRIT, ILCRIT, IPROP, IMXLIQ, JSAT2, ILIQ, JSAT, INDIC, JCLICK, IP3, IR3, JST, JLST, IC15, IC16, IWT, JPRINT, JMIXINDIC, JPH As Short
    Public TR, TR2, TR3, TR4, PR, PR2, PR3 As Single
    ''' <summary>
    ''' TAU = 1000 / TW is set in PTPARAMETERS and is read by every water temperature function.
    ''' </summary>
    Public TAU As Double
    ''' <summary>
    ''' These hold the state and the results in internal units: T in kelvin (degrees R / 1.8) and P
    ''' equal to psia / 0.0001450377. V, Z, H, U, s, CP, CV and BE are rewritten by each EOS call.
    ''' H0, S0, U0, CP0 and CV0 are rewritten by each CP0CALC call.
    ''' </summary>
    Public T, P, TSat, PSat, V, BE, P1SAT, P2SAT, P3SAT, CP, CV, GA, H, U, s, MU, LAM, SG, XFACT, YFACT, CP0, CV0, H0, U0, S0, DELH, DELG, H0ZERO, U0ZERO, S0ZERO As Single
    Public DH, DU As Double
    ''' <summary>
    ''' Fields starting with L hold the liquid results and fields starting with V hold the vapour
    ''' results; the display and query routines read these. DHZERO, DSZERO and DUZERO are reference
    ''' offsets from ZEROPOINT that ESALLPROPS adds to every H and S.
    ''' </summary>
    Public DS, DHZERO, DUZERO, DSZERO, TZERO, PZERO, LRH, LV, LBE, LZ, LCP, LH, LS, LMU, LK, LPRL, VV, VBE, VZ, VCP, VCV, VGA, VH, VU, VS, VMU, VK, VPRL As Single
    Public KKSTR, KK1 As String
    Public L As Single
    Public FM As String
    Public DM As Single
    ''' <summary>
    ''' IG1..IG4 are the four liquid-table nodes. TLIQTAB sets them, but VLSATCALC, ZVSATCALC,
    ''' TSATCALC and the mixture routines also overwrite them. IGG1..IGG4 are the nodes of the 50 to
    ''' 1300 K vapour grid. JFM is the format code that FORMATS returns.
    ''' </summary>
    Public JFM, I1, I2, I3, I4, IG1, IG2, IG3, IG4, IGG1, IGG2, IGG3, IGG4 As Short
    ''' <summary>
    ''' G1..G4 and GG1..GG4 are cubic Lagrange weights for those nodes and sum to 1. DG1..DG4 and
    ''' DGG1..DGG4 are their derivatives with respect to T in kelvin.
    ''' </summary>
    Public GG1, GG2, GG3, GG4, G1, G2, G3, G4, DG1, DG2, DG3, DG4, NLP, NHP, MHP, PHP, QHP As Single
    Public JNUM As Short
    ''' <summary>
    ''' LKA* feeds P1SATCALC and LKC* feeds P2SATCALC. IZERO and JZERO are the first row and first
    ''' column of the 4 x 4 window read from a Kessler table, and JNT and JNP are that table's row
    ''' and column counts, all held as Single.
    ''' </summary>
    Public LKA0, LKA1, LKA2, LKA3, LKB0, LKB1, LKB2, LKB3, LKC0, LKC1, LKC2, LKC3, IZERO, JZERO, JNP, JNT As Single
    ''' <summary>
    ''' These are the compressibilities of the three blended fluids. Suffixes 1 and 2 are the two
    ''' tabulated fluids and 3 is the water reference; L and V mark the liquid or vapour branch, and
    ''' SAT marks the value on the saturation line.
    ''' </summary>
    Public Z1L, Z2L, Z3L, Z1V, Z2V, Z3V, Z1LSAT, Z2LSAT, Z3LSAT, Z1VSAT, Z2VSAT, Z3VSAT As Single
    ''' <summary>
    ''' ES1..ES3 are the blend weights that PROPREAD derives from OM, OMR, OMW and YFACT. They sum
    ''' to 1, and ES3 is 0 unless JPL2 &gt; 0.
    ''' </summary>
    Public V1L, V2L, V3L, V1V, V2V, V3V, ES1, ES2, ES3, OMR, OMW As Single
    Public RRW As Double
    ''' <summary>
    ''' PCW and TQW scale reduced P and T to water conditions in PTPARAMETERS and P3SATCALC; RCW,
    ''' RDW and EW enter the water density functions.
    ''' </summary>
    Public EW, PCW, RCW, TDW, RDW, SC, HC, TQW As Single
    ''' <summary>
    ''' RW is the water density that RPARAMETERS derives from the third fluid's reduced volume.
    ''' </summary>
    Public RW As Double
    Public PW As Single
    Public TW, ERW As Double
    Public TCW As Single
    Public MXNAME, MXFORM As String
    ''' <summary>
    ''' Quality is -1 when no two-phase quality applies and 0 to 1 otherwise. TMXMIN and TMXMAX
    ''' bound the temperatures where every mixture component has its own liquid data.
    ''' </summary>
    Public TLACT, DTACT, TLRED, DTRED, LU, LCV, TMXMAX, TMXMIN, Quality As Single
    Public FileNumCP18, FileNumCP0, NumComponentsInMixture As Integer
    Public AllowCPDiskWrite As Boolean
    ''' <summary>
    ''' Only AFTCalcSpecialProps writes these; AFTGetPropertyResults reads them back.
    ''' </summary>
    Public GammaCoefficient, SonicVelocity, BulkModulus As Single
    Public A, A0, A1, A2, A3, AC, AHP, BHP, CHP, DHP, EHP, FHP, YHP As Single
    Public AJ1, AJ2, AJ3, AJ4, AJ5, AT, AT2 As Double
    Public B, C1, C2, C3, D1, D2, D3, D4, D5, D12, D13, D14, D23, D24, D34, DCP, DCV, EC, DD, DEL, DEL2, DEL3 As Single
    Public DGG1, DGG2, DGG3, DGG4, DN, DT, DTAB, DUM, Dum1, Dum2, DUM3, DUM4, DUM5, DUMA, DUMB, DUMC, E0, OMRAT, PRTR, EE As Single
    ''' <summary>
    ''' ESL* holds the liquid EOS results at the current pressure and ESL*SAT holds them at PSat.
    ''' S2CALCNONSATLIQ uses the differences to shift the correlation values.
    ''' </summary>
    Public ESLBE, ESLCP, ESLCV, ESLH, ESLS, ESLU, ESLV, ESLZ As Single
    Public ESLBESAT, ESLCPSAT, ESLCVSAT, ESLHSAT, ESLSSAT, ESLUSAT, ESLVSAT, ESLZSAT As Single
    ''' <summary>
    ''' Vapour EOS results are copied out here before the next EOS call overwrites V, Z, H, U, s, CP
    ''' and CV.
    ''' </summary>
    Public ESVBE, ESVCP, ESVCV, ESVH, ESVS, ESVU, ESVV, ESVZ, F, FDX As Single
    Public FileNum As Integer
    Public FP, FQ, FP0, FQ0, FRAC, FX, FY As Single
    ''' <summary>
    ''' Var2Calc sets ICALCVAR2 to 1. ITab and JTAB are the table positions found by ESTABLE.
    ''' </summary>
    Public IC, ICALCVAR2, ICRIT, II, IMAX, JMAX, ITab, JTAB, ITR, J2, JCT, JSCALE As Short
    Public K0, L1, L2, L3, L4, LGA, LMA, LMB, LMC, lp, LPR, LPSR, LP1SR, LP2SR, LP3SR, LPS As Single
    Public LR, LT As Double
    Public m, N01, N02, N03, N04, N1, n2, n3, N4, P1, P2, P3, P4, PB, PDEL, TDEL, PR4, PRMU, TRMU, PRSAT, PSR, P1SR, P2SR, P3SR As Single
    Public Q, Q1, Q2, Q3, Q4, Q5 As Double
    Public QP As Single
    Public RW2, RW3 As Double
    Public S1, S2, SS, Sum, SUM1, Sum2, SUM3, T0, T1, T2 As Single
    Public TAU2 As Double
    Public TB0, TB2, T3SAT, TA, TLOR, TR1 As Single
    Public U2, U3, U4, UUU As Double
    Public V1LSAT, V2LSAT, V3LSAT, VL, ZL, ZV, VR, x, XF As Single
    Public XXX As Short
    Public XZ As String
    Public Z1, Z2 As Single

    Public FRMS(10) As String
    Public NAMES(10) As String
    Public CATS(17) As String
    Public SYNS(5) As String
    Public FMS(15) As String
    Public JCTS(17, 120) As Short
    Public ICS(17) As Short
    Public ICMAX(17) As Short
    Public ICLOC(17) As Short
    Public SAT(2) As String
    Public PH(2) As String
    Public RPROP(6) As String
    Public MNAMES(10) As String
    Public MFORMS(10) As String
    Public RLABEL1(2) As String
    Public RLABEL2(2) As String
    Public RLABEL3(2) As String
    Public RLABEL4(2) As String
    Public RLABEL5(6) As String
    Public SRC1(5) As String
    Public SRC2(20) As String
    ''' <summary>
    ''' These are display flags per phase (1 liquid, 2 vapour) and property cell: 0 hides the cell,
    ''' 1 shows the value held in XSV1 with format code JFV1, and 2 marks it as not available.
    ''' </summary>
    Public IXV1(2, 21) As Short
    ''' <summary>
    ''' These are the flags, values and format codes of the saturated-liquid list that Var2Calc
    ''' fills; CONTROL_CP clears the flags.
    ''' </summary>
    Public IXV2(21) As Single
    Public XSV1(2, 21) As Single
    Public XSV2(21) As Single
    Public JFV1(2, 21) As Short
    Public JFV2(21) As Short
    ''' <summary>
    ''' IU(g) picks the chosen unit of group g. Each display routine divides the internal value by
    ''' KU(g, IU(g)). TCON and PCON add offsets for temperature and pressure units after that
    ''' division.
    ''' </summary>
    Public IU(13) As Short
    Public IUMAX(13) As Short
    Public UU(13, 6) As String
    Public KU(13, 6) As Single
    Public TCON(4) As Single
    Public PCON(6) As Single
    ''' <summary>
    ''' Each compound table holds 11 values at T = TLO + (j - 1) * DTREF. PROPREAD fills them, or
    ''' AFTSyncMixtureProperty for a mixture; LHS and LSS are filled only by PROPREAD2.
    ''' </summary>
    Public LRHS(11) As Single
    Public LCPS(11) As Single
    Public LMUS(11) As Single
    Public LKS(11) As Single
    Public LHS(11) As Single
    Public LSS(11) As Single
    Public SGS(11) As Single
    Public PVPS(11) As Single
    Public VCLK(10) As Single
    Public ZCLK(10) As Single
    Public VKS(11) As Single
    Public VMUS(11) As Single
    ''' <summary>
    ''' These are the coefficients of fluids 1 and 2 in LEEKESLER; Gamma and BETA enter its
    ''' exponential term.
    ''' </summary>
    Public B1(2) As Single
    Public B2(2) As Single
    Public B3(2) As Single
    Public B4(2) As Single
    Public C1S(2) As Single
    Public C2S(2) As Single
    Public C3S(2) As Single
    Public C4S(2) As Single
    Public D1S(2) As Single
    Public D2S(2) As Single
    Public BETA(2) As Single
    Public Gamma(2) As Single
    ''' <summary>
    ''' TTAB holds the TR values that label the rows of the Kessler tables, and PTAB holds the PR
    ''' values that label the columns. ESTABLE searches them and ESINTERP interpolates on them.
    ''' </summary>
    Public TTAB(50) As Single
    Public PTAB(35) As Single
    Public LMAS(5) As Single
    Public LMBS(5) As Single
    Public LMCS(8) As Single
    Public LRBS(5) As Single
    Public LRB5S(3) As Single
    Public LRCS(2) As Single
    Public EHTHS(4) As Single
    Public EHPHS(4) As Single
    Public EHA(7) As Single
    Public EHB(4) As Single
    Public EHC(9) As Single
    Public ALP(7) As Single
    Public AHPS(2) As Single
    Public BHPS(2) As Single
    Public CHPS(2) As Single
    Public DHPS(2) As Single
    Public FHPS(2) As Single
    ''' <summary>
    ''' PER(r, i) holds component i's fraction on two bases. MixPerTotalize normalizes one row and
    ''' derives the other through MWMIX, and the mixing rules weight with row 2.
    ''' </summary>
    Public PER(2, 10) As Single
    Public PERTOT(2) As Single
    Public IRS(10) As Short
    ''' <summary>
    ''' These are the constants of each mixture component; MixCalcREAD copies them from the
    ''' single-compound fields after each PROPREAD.
    ''' </summary>
    Public TLOMIX(10) As Single
    Public THIMIX(10) As Single
    Public TBMIX(10) As Single
    Public TCMIX(10) As Single
    Public PCMIX(10) As Single
    Public VCMIX(10) As Single
    Public OMMIX(10) As Single
    Public ZRAMIX(10) As Single
    Public ZCMIX(10) As Single
    Public JCTMIX(10) As Short
    Public MWMIX(10) As Single
    Public THMIX(10) As Single
    Public XFACTMIX(10) As Single
    Public YFACTMIX(10) As Single
    Public JPLMIX(10) As Short
    Public JPL2MIX(10) As Short
    Public CP0S(11) As Single
    Public H0S(11) As Single
    Public S0S(11) As Single
    Public U0S(11) As Single
    ''' <summary>
    ''' These hold component i's liquid properties at 11 temperatures. RED is taken at the mixture's
    ''' reduced temperatures mapped onto the component, and ACT at the mixture's actual
    ''' temperatures. MixCalcTABSETUP fills both.
    ''' </summary>
    Public MXLMURED(10, 11) As Single
    Public MXLKRED(10, 11) As Single
    Public MXLRHRED(10, 11) As Single
    Public MXLCPRED(10, 11) As Single
    Public MXLMUACT(10, 11) As Single
    Public MXLKACT(10, 11) As Single
    Public MXLRHACT(10, 11) As Single
    Public MXLCPACT(10, 11) As Single
    ''' <summary>
    ''' These are the raw 11-point tables of each component, as copied by MixCalcREAD.
    ''' </summary>
    Public MLCP(10, 11) As Single
    Public MLMU(10, 11) As Single
    Public MLRH(10, 11) As Single
    Public MLK(10, 11) As Single
    Public MPVP(10, 11) As Single
    Public MCP0(10, 11) As Single
    Public MH0(10, 11) As Single
    Public MS0(10, 11) As Single
    Public MVK(10, 11) As Single
    Public MVMU(10, 11) As Single
    ''' <summary>
    ''' These are the mixture's 11-point tables. AFTSyncMixtureProperty copies them into the
    ''' single-compound arrays so that the ordinary routines run on the mixture.
    ''' </summary>
    Public MXLCPF(11) As Single
    Public MXLMUF(11) As Single
    Public MXPVPF(11) As Single
    Public MXCP0F(11) As Single
    Public MXH0F(11) As Single
    Public MXS0F(11) As Single
    Public MXLRHF(11) As Single
    Public MXLKF(11) As Single
    Public MXSGF(11) As Single
    ''' <summary>
    ''' These are the water coefficient tables. TPW(1), RQW(1) and RPW(1, k) are the seeds that
    ''' TFUNCTIONS and RFUNCTIONS multiply up into powers.
    ''' </summary>
    Public CW(10) As Single
    Public AW(10, 7) As Single
    Public FFW(8) As Single
    Public TPW(10) As Double
    Public RQW(8) As Double
    Public YW(7) As Double
    Public YW1(7) As Double
    Public YW2(7) As Double
    Public RPW(8, 2) As Double
    Public ZW(8) As Double
    Public ZW1(8) As Double
    Public ZW2(8) As Double
    Public D7W(8, 7) As Single
    Public D8W(8, 7) As Single
    ''' <summary>
    ''' TRSAT holds 22 reduced temperatures along the saturation line. VLSATS and ZVSATS give, for
    ''' each of the three fluids, the reduced liquid volume and the vapour compressibility at those
    ''' points.
    ''' </summary>
    Public TRSAT(22) As Single
    Public VLSATS(3, 22) As Single
    Public ZVSATS(3, 22) As Single
    ''' <summary>
    ''' ILoc(i) is the flat 1-based position where window row i starts in the current Kessler table;
    ''' ARR holds the 4 x 4 values read from there.
    ''' </summary>
    Public ILoc(4) As Short
    Public FT(4) As Single
    Public FPS(4) As Single
    Public ARR(4, 4) As Single
    ''' <summary>
    ''' VR1(k) is the reduced volume of fluid k that EOS hands to LEEKESLER and WATER; VR2..VR7 are
    ''' the powers of VR1 for fluids 1 and 2.
    ''' </summary>
    Public VR1(3) As Single
    Public VR2(2) As Single
    Public VR3(2) As Single
    Public VR4(2) As Single
    Public VR5(2) As Single
    Public VR6(2) As Single
    Public VR7(2) As Single
    Public BBS(2) As Single
    Public CCS(2) As Single
    Public DDS(2) As Single
    Public EES(2) As Single
    Public DBB(2) As Single
    Public DCC(2) As Single
    Public DDD(2) As Single
    Public ZZ(2) As Single
    Public GTERM(2) As Single
    Public ETERM(2) As Single
    Public DFDT(2) As Single
    Public DFDV(2) As Single
    Public DPDV(2) As Single
    Public DPDT(2) As Single
    Public DVDT(2) As Single
    ''' <summary>
    ''' These are the per-fluid departure results: entries 1 and 2 come from LEEKESLER and entry 3
    ''' from the water routines. ESNONPROPS and ESPOLPROPS blend them with ES1..ES3.
    ''' </summary>
    Public ECS(3) As Double
    Public DHS(3) As Double
    Public DUS(3) As Double
    Public DSS(3) As Single
    Public DCPS(3) As Single
    Public DCVS(3) As Single
    ''' <summary>
    ''' MixCalcVAPPROPCALC rebuilds this pairwise weighting matrix for each table point; row and
    ''' column 0 are cleared but not used.
    ''' </summary>
    Public Phi(11, 11) As Single
    Public MXVMUF(11) As Single
    Public MXVKF(11) As Single
    ''' <summary>
    ''' These are the volume fractions of the components at one table point, set in MixCalcLKCALC.
    ''' </summary>
    Public FI(20) As Single
    ''' <summary>
    ''' DataPath is fixed at module initialization from the path object's current path plus a
    ''' trailing backslash. ReadDataFile and the debug writer prepend it to bare file names.
    ''' </summary>
    Public DataPath As String = GlobalMod.PathObj(gTorneviaPath).CurrentPath & "\"

    ''' <summary>
    ''' Loads the tables on the first call only, then runs SetUp. It then sets ICATSLC to 0 and
    ''' IRSLC to 1, and resets JCLICK, JSAT2, JPRINT and JSCALE to their starting values.
    ''' </summary>
    Friend Sub CP_Setup()

        If TorneviaFileData Is Nothing Then
            ReadTorneviaDataFiles()
        End If
        SetUp()
        ICATSLC = 0
        IRSLC = 1
        JCLICK = 1
        JSAT2 = 1
        JPRINT = 1
        JSCALE = 0
    End Sub

    Public Sub TLIQTAB()
        'Computes index for interpolations between constants for TLO to THI at intervals of DTREF
        'from formula T2 = TLO + (I-1)* DTREF + DTREF * DEL.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        ' DUM is the 1-based fractional position of T among the 11 table nodes. For example, TLO =
        ' 100, DTREF = 50 and T = 275 give DUM = 4.5.
        DUM = 1 + (T - TLO) / DTREF
        IG2 = Int(DUM)
        DEL = DUM - IG2
        'IG2 should be between 2 and 9. If not, set to 2 or 9 by pegging.
        If (IG2 > 9) Then
            IG2 = 9
        End If
        ' The lower peg also covers T below TLO. There DUM < 2, so IG2 becomes 2 and DEL goes
        ' below zero, and the cubic extrapolates from nodes 1 to 4.
        If (IG2 < 2) Then
            IG2 = 2
        End If
        ' DEL must be recomputed after pegging so that the weights refer to the pegged nodes.
        ' Without this, a T beyond the table would be interpolated on the wrong four values.
        DEL = DUM - IG2
        IG1 = IG2 - 1
        IG3 = IG2 + 1
        IG4 = IG3 + 1
        ' The four nodes sit at DEL = -1, 0, 1, 2. At DEL = 0.5 the weights come out as -0.0625,
        ' 0.5625, 0.5625, -0.0625, which sum to 1. At DEL = 0 they are 0, 1, 0, 0, so a node
        ' temperature returns the table value exactly.
        DEL2 = DEL * DEL
        DEL3 = DEL2 * DEL
        'Evaluate four basis functions for Lagrange's method
        G1 = (-2 * DEL + 3 * DEL2 - DEL3) / 6
        G2 = (6 - 3 * DEL - 6 * DEL2 + 3 * DEL3) / 6
        G3 = (6 * DEL + 3 * DEL2 - 3 * DEL3) / 6
        G4 = (DEL3 - DEL) / 6
        'Compute derivatives
        DG1 = (-2 + 6 * DEL - 3 * DEL2) / (6 * DTREF)
        ' Each DGk is dGk/dDEL divided by DTREF, so it is a slope per kelvin. Var2CalcBEFORM uses
        ' these to differentiate the density table.
        DG2 = (-3 - 12 * DEL + 9 * DEL2) / (6 * DTREF)
        DG3 = (6 + 6 * DEL - 9 * DEL2) / (6 * DTREF)
        DG4 = (3 * DEL2 - 1) / (6 * DTREF)
        Exit Sub
' The handler branches on the module field x: 3 leaves the sub, 4 retries the failing statement,
' and 5 continues after it. Any other value falls through to End Sub. Most routines below end with
' the same pattern.
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Public Sub PSATCALC()
        'The saturation vapor pressure at temperature T is calculated
        'in this subroutine. It uses liquid indices and correlation
        'G constants - therefore, call TLIQTAB first.
        If ITRAP = 1 Then
            On Error GoTo L0
        Else
            ' Without a trap, a failing statement is skipped, so PSat can keep the value from an
            ' earlier call.
            On Error Resume Next
        End If
        ' Calling TLIQTAB here resets IG1..IG4 and G1..G4 to the current T, replacing whatever
        ' nodes the caller had set.
        TLIQTAB()
        ' The PVPS table holds ln(PSat / PC), so the interpolated value is exponentiated and
        ' scaled by PC.
        LPS = PVPS(IG1) * G1 + PVPS(IG2) * G2 + PVPS(IG3) * G3 +
           PVPS(IG4) * G4
        PSat = PC * Exp(LPS)
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select

    End Sub

    ''' <summary>
    ''' Unlike PROPREAD, this reads no MW, PC or vapour tables and computes no OM or blend weights.
    ''' It serves categories 14 and 15, whose callers use only the liquid values and TC.
    ''' </summary>
    Public Sub PROPREAD2()
        'Reads compound-independent input data unique to normal
        'property display option 1

        If ITRAP = 1 Then
            On Error GoTo L0
        End If

        'Read DTR constants
        Dim Data = TorneviaFileData("CP0.DTR")
        ' CP0 is a table of Short values with 6 entries per compound, so entries 4 and 5 of row IR
        ' are JLST and JST.
        I1 = 6 * (IR - 1)
        JLST = Data(I1 + 4)
        JST = Data(I1 + 5)
        Data = TorneviaFileData("CP1.DTR")
        ' CP1 rows hold 13 values; TLO, THI and TC are entries 2, 3 and 6.
        I1 = 13 * (IR - 1)
        TLO = Data(I1 + 2)
        THI = Data(I1 + 3)
        TC = Data(I1 + 6)
        Data = TorneviaFileData("CP2.DTR")
        I1 = 11 * (IR - 1)
        For j = 1 To 11
            LRHS(j) = Data(I1 + j)
        Next
        Data = TorneviaFileData("CP3.DTR")
        I1 = 11 * (IR - 1)
        For j = 1 To 11
            LCPS(j) = Data(I1 + j)
        Next
        Data = TorneviaFileData("CP5.DTR")
        I1 = 11 * (IR - 1)
        For j = 1 To 11
            LMUS(j) = Data(I1 + j)
        Next
        Data = TorneviaFileData("CP4.DTR")
        I1 = 11 * (IR - 1)
        For j = 1 To 11
            LKS(j) = Data(I1 + j)
        Next
        Data = TorneviaFileData("CP9.DTR")
        I1 = 11 * (IR - 1)
        For j = 1 To 11
            LHS(j) = Data(I1 + j)
        Next
        ' Forcing the first enthalpy node to zero makes the liquid enthalpy read by Var2CalcHFORM
        ' zero at TLO.
        LHS(1) = 0.0#
        Data = TorneviaFileData("CP10.DTR")
        I1 = 11 * (IR - 1)
        For j = 1 To 11
            LSS(j) = Data(I1 + j)
        Next
        LSS(1) = 0.0#
        R0 = 8314.39
        ' Ten intervals give the 11 nodes that the tables hold. TMIN, TMAX and TLMAX are the
        ' limits that AFTLimitsOk checks for this kind of compound.
        DTREF = (THI - TLO) / 10
        TMAX = THI
        TMIN = TLO
        TLMAX = THI
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    ''' <summary>
    ''' With CalcParamsOnly = True the table reads are skipped, and only R, DTREF, OM, YFACT and the
    ''' blend weights are recomputed from the MW, PC, TC and tables already in place.
    ''' AFTInitializeMixture uses this after the mixture tables have been synced.
    ''' </summary>
    Public Sub PROPREAD(Optional CalcParamsOnly As Boolean = False)
        'Reads compound-independent input data
        If ITRAP = 1 Then
            On Error GoTo L5
        End If
        Dim i As Integer
        If CalcParamsOnly <> True Then
            'Read DTR constants
            Dim Data = TorneviaFileData("CP0.DTR")
            ' JCT, JPL and JPL2 come from the same 6-value CP0 row; JPL2 decides later whether EOS
            ' takes the three-fluid branches.
            I1 = 6 * (IR - 1)
            JCT = Data(I1 + 1)
            JPL = Data(I1 + 2)
            JPL2 = Data(I1 + 3)
            JLST = Data(I1 + 4)
            JST = Data(I1 + 5)

            ' ICAT takes the stored category, replacing the value the caller set before
            ' CONTROL_CP.
            ICAT = JCT

            Data = TorneviaFileData("CP1.DTR")
            I1 = 13 * (IR - 1)
            MW = Data(I1 + 1)
            TLO = Data(I1 + 2)
            THI = Data(I1 + 3)
            TF = Data(I1 + 4)
            TB = Data(I1 + 5)
            TC = Data(I1 + 6)
            PC = Data(I1 + 7)
            VC = Data(I1 + 8)
            DPM = Data(I1 + 10)
            ' Dipole values below 0.01 are treated as exactly zero.
            If DPM < 0.01 Then
                DPM = 0.0#
            End If

            Data = TorneviaFileData("CP2.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                LRHS(i) = Data(I1 + i)
            Next i

            Data = TorneviaFileData("CP3.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                LCPS(i) = Data(I1 + i)
            Next i

            Data = TorneviaFileData("CP5.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                LMUS(i) = Data(I1 + i)
            Next i

            Data = TorneviaFileData("CP4.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                LKS(i) = Data(I1 + i)
            Next i

            Data = TorneviaFileData("CP6.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                SGS(i) = Data(I1 + i)
            Next i
            ' The last specific-gravity node is forced to zero.
            SGS(11) = 0.0#

            Data = TorneviaFileData("CP7.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                PVPS(i) = Data(I1 + i)
            Next i

            Data = TorneviaFileData("CP30.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                VMUS(i) = Data(I1 + i)
            Next i

            Data = TorneviaFileData("CP31.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                VKS(i) = Data(I1 + i)
            Next i

            Data = TorneviaFileData("CP8A.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                CP0S(i) = Data(I1 + i)
            Next i

            Data = TorneviaFileData("CP8B.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                H0S(i) = Data(I1 + i)
            Next i

            Data = TorneviaFileData("CP8C.DTR")
            I1 = 11 * (IR - 1)
            For i = 1 To 11
                S0S(i) = Data(I1 + i)
            Next i

            Data = TorneviaFileData("CP8D.DTR")
            ' The CP8D rows hold 10 values: the zero-point references and the DELH and DELG
            ' constants.
            I1 = 10 * (IR - 1)
            TZERO = Data(I1 + 1)
            H0ZERO = Data(I1 + 2)
            S0ZERO = Data(I1 + 3)
            U0ZERO = Data(I1 + 4)
            DHZERO = Data(I1 + 5)
            DSZERO = Data(I1 + 6)
            DUZERO = Data(I1 + 7)
            DELH = Data(I1 + 9)
            DELG = Data(I1 + 10)

        End If
        R0 = 8314.39
        ' R is the specific gas constant. Mixtures reach this line with the MW from MixCalcLKCRIT.
        R = R0 / MW
        DTREF = (THI - TLO) / 10
        ' T is set to 0.7 TC only to sample PSat; the caller's T is not restored.
        T = 0.7 * TC
        PSATCALC()
        ' 0.434294 turns the natural log into log10, so OM = -log10(PSat / PC) - 1 at TR = 0.7.
        ' Example: PSat / PC = 0.05 gives log10 = -1.301 and OM = 0.301.
        OM = -0.434294 * Log(PSat / PC) - 1

        ' TLIQTAB must run again at the new T, because LRHCALC reads the weights it sets.
        T = 0.8 * TC
        TLIQTAB() 'Sets indices for interpolations between constants
        LRHCALC() 'Calculates LRH from the LRHS constants
        LV = 1 / LRH
        ' VR is the reduced liquid volume at 0.8 TC, built from the interpolated density; YFACT
        ' needs it.
        VR = PC * LV * MW / (R0 * TC)

        ' A and B are two correlations for YFACT; the one used depends on the size of OM.
        A = 6.68 - 4.15 * OM + 2.8 * OM * OM - 50 * VR
        B = 5.973 - 2.464 * OM - 45.05 * VR

        ' The threshold is applied to the magnitude of OM, so a large negative OM also selects A.
        If Abs(OM) > 0.344 Then
            YFACT = A
        Else
            YFACT = B
        End If

        If JPL2 = 0 Then
            ' Two-fluid case: ES2 is OM as a fraction of OMR. For example, OM at a quarter of OMR
            ' gives ES2 = 0.25 and ES1 = 0.75.
            ES2 = OM / OMR
            ES1 = 1 - ES2
            ES3 = 0.0#
        Else
            ' Three-fluid case: YFACT becomes the water weight, and ES2 is reduced by YFACT * OMW
            ' / OMR, so that ES1 + ES2 + ES3 is still 1.
            ES3 = YFACT
            ES2 = OM / OMR - YFACT * OMW / OMR
            ES1 = 1 - ES2 - ES3
        End If

        If CalcParamsOnly <> True Then

            ' ZC is the critical compressibility, taking VC per unit mass times MW.
            ZC = PC * VC * MW / (R0 * TC)

            ' The vapour viscosity and conductivity critical constants default to the compound's
            ' own critical values; PROPMIXREAD replaces them for category 16.
            TCVMU = TC
            PCVMU = PC
            VCVMU = VC
            ZCVMU = ZC

            TCVK = TC
            PCVK = PC
            VCVK = VC
            ZCVK = ZC
            ' Each category sets its own T and P limits, and PTLIM1 and PTLIM3 also overwrite T
            ' and PSat.
            If ICAT < 14 Or ICAT = 17 Then
                PTLIM1()
            End If
            If ICAT = 14 Or ICAT = 15 Then
                PTLIM2()
            End If
            If ICAT = 16 Then
                PTLIM3()
            End If

            ' JMIXINDIC = 1 while MixCalcREAD loops over components, so the CP21 constants are
            ' read only for a standalone category-16 compound.
            If ICAT = 16 And JMIXINDIC = 0 Then
                PROPMIXREAD()
                Exit Sub
            End If
        End If
        Exit Sub
L5:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Public Sub CONTROL_CP()
        'Controls reads, resets of input variables, etc.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        Dim i As Integer, j As Integer

        ' Categories 14 and 15 get only the liquid data that PROPREAD2 reads; every other category
        ' gets the full read.
        If ICAT = 14 Or ICAT = 15 Then
            PROPREAD2()
        Else
            PROPREAD()
        End If

        IPROP = 1

        ' This clears all 21 flags of the saturated-liquid list, so no cell from a previous
        ' compound stays visible.
        For i = 1 To 21
            For j = 1 To 2
                IXV1(j, i) = 0
            Next j
            IXV2(i) = 0.0#
        Next i

        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select

    End Sub

    Public Sub FORMATS()
        'This Subroutine checks the variable:
        'DM to make sure that if it is displayed as a number in scientific
        'notation the exponent is between 10 and -2, inclusive.
        'Whenever DM is out of range, the appropriate change is
        'made in a variable JFM.  The variable JFM determines the
        'FMT statement to be used to display the number DM and
        'is returned to the main program.  Different JFM's determine
        'which format and how many positions after decimal point etc.
        'JFM=1 means 0 to 999.99
        'JFM=2 means 0 to 99.999
        'JFM=3 means 0 to 9.9999
        'JFM=4 means 0.000 to .99999
        'JFM=5 means .00000 to .099999
        'JFM=6 means .0000 to .00999999 (exponential)
        'JFM=7 means .000 to .000999999 (exponential)

        If ITRAP = 1 Then
            On Error GoTo L0
        Else
            On Error Resume Next
        End If

        ' The sign is dropped so that negative values get the format of their magnitude. The
        ' caller's XSV value keeps its sign, because only DM is changed.
        DM = Math.Abs(DM)

        ' Zero has no logarithm, so it takes format 2 directly.
        If DM = 0.0# Then
            JFM = 2
            Exit Sub
        End If
        ' DN is floor(3 - log10(DM)). For example, DM = 50 gives 1.30, so DN = 1 and JFM = 2. A DN
        ' outside 0..7 falls back to JFM = 1.
        DN = Int(3.0 - 0.4342946 * Log(DM))
        If DN < 0 Or DN > 7 Then
            DN = 0.0#
        End If
        ' More examples: DM = 0.005 gives 5.30, so DN = 5 and JFM = 4. DM = 2000 gives -0.30,
        ' which floors to -1, so DN falls back to 0 and JFM = 1.
        Select Case DN
            Case 0.0#
                JFM = 1
                Exit Sub
            Case 1.0#, 2.0#, 3.0#
                JFM = 2
                Exit Sub
            Case 4.0#
                JFM = 3
                Exit Sub
            Case 5.0#
                JFM = 4
                Exit Sub
            Case 6.0#
                JFM = 5
                Exit Sub
            Case 7.0#
                JFM = 6
                Exit Sub
            Case 8.0#
                JFM = 7
                Exit Sub
        End Select

L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub CP0CALC()
        'Calculates CP0, H0, S0, and U0
        'which are functions of GG's.  Calls TVAPTAB first.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If

        ' TVAPTAB sets IGG1..IGG4 and GG1..GG4 on the fixed 50 to 1300 K grid; the ideal-gas
        ' tables are spaced on that grid, not on TLO..THI.
        TVAPTAB()
        CP0 = CP0S(IGG1) * GG1 + CP0S(IGG2) * GG2 + CP0S(IGG3) * GG3 + CP0S(IGG4) * GG4
        H0 = H0S(IGG1) * GG1 + H0S(IGG2) * GG2 + H0S(IGG3) * GG3 + H0S(IGG4) * GG4
        S0 = S0S(IGG1) * GG1 + S0S(IGG2) * GG2 + S0S(IGG3) * GG3 + S0S(IGG4) * GG4
        ' CV0 = CP0 - R and U0 = H0 - R * T hold for an ideal gas; EOS later adds departures to
        ' these.
        CV0 = CP0 - R
        ' Subtracting the reference values makes H0 and S0 zero at TZERO. ZEROPOINT clears H0ZERO
        ' and S0ZERO before its own call so that it can capture the raw values.
        H0 = H0 - H0ZERO
        S0 = S0 - S0ZERO
        U0 = H0 - R * T
        ' GA is the ideal-gas heat-capacity ratio.
        GA = CP0 / CV0

        Exit Sub

L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    ''' <summary>
    ''' Drives one state calculation from psia and degrees R. SpecialProperties = -1 forces a
    ''' saturated state; any other value gives the single-phase path. The order matters: CP0CALC
    ''' must precede EOS, because ESALLPROPS adds H0, S0, CP0 and CV0 to the departures.
    ''' </summary>
    Friend Sub Var1Calc(ByVal Pressure As Single, ByVal Temperature As Single, Optional ByVal SpecialProperties As Integer = 0)
        'Calculates the variable 1 properties (pressure in psia, temperature in deg. R)
        'and writes them directly to the module variables.
        T = Temperature / 1.8
        ' Dividing psia by 0.0001450377 gives the internal pressure unit used by PC, PSat and
        ' PMIN.
        P = Pressure / 0.0001450377
        If SpecialProperties = -1 Then
            'Force the calculation of saturated properties
            JSAT = 2
            JSAT2 = 2
            ' TSATCALC reads PR, so PR must be set before it is called.
            PR = P / PC
            TR = T / TC
            'Determine which is on the saturation boundary
            If Pressure > 0.0# Then
                'Use the pressure, return the temperature on the saturation boundary
                TSATCALC()
                ' When both inputs are positive, the pressure wins and the given temperature is
                ' replaced by TSat.
                T = TSat
            ElseIf Temperature > 0.0# Then
                'Use the temperature to find the pressure on the saturation boundary
                PSATCALC()
                ' If neither input is positive, T and P are used unchanged, but JSAT2 = 2 still
                ' selects the saturated display.
                P = PSat
            End If
        Else
            JSAT = 1
            JSAT2 = 1
        End If
        ' The flags of cells 7 to 21 are cleared so that only the properties computed for this
        ' state are shown.
        S2NULLPROPS() 'Empty the arrays
        TR = T / TC
        PR = P / PC
        ' Above TC there is no vapour-pressure curve. TLIQTAB and PSATCALC are skipped, so PSat
        ' keeps its previous value.
        If (T < TC) Then
            TLIQTAB()
            PSATCALC()
        End If
        ' CP0CALC must run before EOS, because ESALLPROPS adds its H0, S0, CP0 and CV0 to the
        ' departures.
        CP0CALC()
        PHASEFORM()
        ' JSAT2 = 2 computes both saturated phases; otherwise the single phase chosen by PHASEFORM
        ' is computed.
        If JSAT2 = 2 Then
            S2CALCSAT()
        Else
            S2CALCNONSAT()
        End If
    End Sub

    Friend Sub Var2Calc(ByVal Temperature As Single)
        'Calculates the variable 2 (saturated liquid) properties at the given temperature in deg. R
        'and writes them directly to the module variables.
        T = Temperature / 1.8
        ' Quality = -1 marks the state as having no two-phase quality.
        Quality = -1
        ' Every Var2Calc step reads the G and DG weights set here, and TLIQTAB is not called again
        ' in between.
        TLIQTAB()
        ' The order matters: VFORM sets LRH, which BEFORM divides by. CPFORM, MUFORM and KFORM set
        ' LCP, LMU and LK, which PRLFORM combines.
        Var2CalcVFORM()
        Var2CalcBEFORM()
        Var2CalcCPFORM()
        Var2CalcHFORM()
        Var2CalcSFORM()
        Var2CalcMUFORM()
        Var2CalcKFORM()
        Var2CalcPRLFORM()
        Var2CalcTLOFORM()
        Var2CalcTHIFORM()
        ' ICALCVAR2 = 1 marks the saturated-liquid list as filled.
        ICALCVAR2 = 1 'Variable 2 is in use
    End Sub

    Public Sub CRITCHECK()
        'Critical point checks, flags set to 1 if critical point.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        IVCRIT = 0
        ILCRIT = 0
        ' TDEL and PDEL are the distances from the critical point in reduced units. Example: TR =
        ' 1.005 gives TDEL = 0.005, inside the 0.01 band.
        TDEL = Math.Abs(TR - 1)
        PDEL = Math.Abs(PR - 1)
        ' On the saturation line, temperature alone decides whether the state is critical; off the
        ' line, pressure must also be within 1%.
        If JSAT = 2 And TDEL < 0.01 Then
            IVCRIT = 1
        End If
        If JSAT = 1 And TDEL < 0.01 And PDEL < 0.01 Then
            IVCRIT = 1
        End If
        ' The liquid flag depends on temperature only. When it is set, LCPCALC, the heat capacity
        ' part of LEEKESLER and SPHEAT are skipped, and the display routines mark those cells 2.
        If TDEL < 0.01 Then
            ILCRIT = 1
        End If
        Exit Sub

L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    ''' <summary>
    ''' Chooses between the two-fluid and three-fluid (JPL2 &gt; 0) paths and, for each, between
    ''' saturated, table-lookup and shifted-pressure branches. Each branch must leave VR1 filled
    ''' before LEEKESLER, and must leave PR equal to P / PC when it ends, because the later routines
    ''' read PR.
    ''' </summary>
    Public Sub EOS()
        'Decides which equation of state is used depending on
        'present state.  Options include:
        'Vapor liquid Kessler,
        'Vapor liquid polar Kessler,
        'Liquid Kessler,
        'Liquid polar Kessler,
        'Vapor Kessler,
        'Vapor polar Kessler.
        'Variables Set: Z, V, BE, CP, CV, H, U, S
        If ITRAP = 1 Then
            On Error GoTo L7
        End If
        ' Saturated states skip the table lookups and take volumes straight from the
        ' saturation-line tables.
        If JSAT = 2 Then GoTo LS1
        ' Vapour goes to L1; liquid continues here.
        If JPH = 2 Then GoTo L1
        ' P1SAT is the saturation pressure of fluid 1 at this TR, computed from the LKA constants.
        Call P1SATCALC(P1SAT)
        P1SR = P1SAT / PC
        ' A liquid below fluid 1's own saturation pressure would land in that fluid's vapour
        ' region of the table, so L2 takes fluid 1 from its saturated line instead.
        If PR < P1SR Then GoTo L2
        INDIC = 0
        ' INDIC only mirrors JPL2 > 0, here and in every branch below.
        If JPL2 > 0 Then INDIC = 1
        If INDIC = 1 Then GoTo L3
        'Simple liquid Kessler equation case
        ESTABLE()
        ' A corner of zero is lifted to 1 so that the 4 x 4 window starts inside the 1-based
        ' table.
        If IZERO = 0.0# Then IZERO = 1.0#
        If JZERO = 0.0# Then JZERO = 1.0#
        'Adjust JZERO if found outside of tables
        If JZERO > JNP - 3 Then JZERO = JNP - 3
        ' JZERO is capped at JNP - 3 so that JZERO + 3 stays within the JNP columns. ARR is
        ' overwritten by each ESREAD, so each read must directly precede the ESINTERP that uses
        ' it.
        ESREAD("CP14.DTR")
        ESINTERP(V1L)
        ESREAD("CP15.DTR")
        ESINTERP(V2L)
        ' For a liquid the tables give reduced volumes, and Z = VR * PR / TR.
        Z1L = V1L * PR / TR
        Z2L = V2L * PR / TR
        VR1(1) = V1L
        VR1(2) = V2L
        ' LEEKESLER turns VR1 into departures for fluids 1 and 2, and ESNONPROPS blends them with
        ' ES1 and ES2.
        Call LEEKESLER()
        Call ESNONPROPS()
        Exit Sub
L3:
        'Polar liquid Kessler equation case
        ESTABLE()
        ' The three-fluid liquid table path caps only JZERO; IZERO comes from ESTABLE unchanged.
        If JZERO > JNP - 3 Then JZERO = JNP - 3
        ESREAD("CP14.DTR")
        ESINTERP(V1L)
        ESREAD("CP15.DTR")
        ESINTERP(V2L)
        ESREAD("CP16.DTR")
        ESINTERP(V3L)
        VR1(1) = V1L
        VR1(2) = V2L
        VR1(3) = V3L
        Call LEEKESLER()
        ' WATER fills the third entry of each departure array before ESPOLPROPS blends all three.
        Call WATER()
        Call ESPOLPROPS()
        Exit Sub

' Fluid 1 is taken from its saturated-liquid line. Fluid 2 is read from its table at a shifted
' pressure, so that each fluid sits at a comparable distance from its own saturation curve.
L2:
        'Liquid below the P1SAT pressure
        INDIC = 0
        If JPL2 > 0 Then INDIC = 1
        If INDIC = 1 Then GoTo L4
        ' P2SAT is fluid 2's saturation pressure from the LKC constants.
        Call P2SATCALC(P2SAT)
        P2SR = P2SAT / PC
        PSR = PSat / PC
        ' VLSATCALC overwrites IG1..IG4 with saturation-line nodes. Any later liquid-table
        ' interpolation must call TLIQTAB again, as S2CALCSAT does.
        Call VLSATCALC(1, V1LSAT)
        V1L = V1LSAT
        Z1L = V1L * PR / TR
        LP1SR = Log(P1SR)
        LP2SR = Log(P2SR)
        LPSR = Log(PSR)
        LPR = Log(PR)
        ' The shift keeps ln PR' - ln P1SR = (ln PR - ln P1SR) * OMR / OM. Example: OM = OMR
        ' leaves PR unchanged, and OM = OMR / 2 doubles the log distance. OM = 0 would divide by
        ' zero, so fluid 2's saturation pressure is used instead.
        If OM <> 0.0# Then
            DUM = LP1SR + (LPR - LP1SR) * OMR / OM
        Else
            DUM = LP2SR
        End If
        ' PR is replaced only for the table lookup; ESTABLE and ESINTERP read it from the module.
        PR = Exp(DUM)
        ESTABLE()
        ESREAD("CP15.DTR")
        ESINTERP(V2L)
        ' Restoring PR is required, because LEEKESLER and ESNONPROPS compute Z and departures from
        ' the real PR.
        PR = P / PC
        VR1(1) = V1L
        VR1(2) = V2L
        Call LEEKESLER()
        Call ESNONPROPS()
        Exit Sub

L4:
        'Polar liquid below the P1SAT pressure
        Call P2SATCALC(P2SAT)
        ' P3SR is scaled by PCW rather than PC, because P3SATCALC returns water's saturation
        ' pressure.
        P2SR = P2SAT / PC
        Call P3SATCALC(P3SAT)
        P3SR = P3SAT / PCW
        PSR = PSat / PC
        Call VLSATCALC(1, V1LSAT)
        V1L = V1LSAT
        Z1L = V1L * PR / TR
        LPR = Log(PR)
        LPSR = Log(PSR)
        LP1SR = Log(P1SR)
        LP2SR = Log(P2SR)
        LP3SR = Log(P3SR)
        If OM <> 0.0# Then
            DUM = LP1SR + (LPR - LP1SR) * OMR / OM
        Else
            DUM = LP2SR
        End If
        PR = Exp(DUM)
        ESTABLE()
        ESREAD("CP15.DTR")
        ESINTERP(V2L)
        ' The water fluid is looked up at its own shifted pressure, using OMW in place of OMR.
        If OM <> 0.0# Then
            DUM = LP1SR + (LPR - LP1SR) * OMW / OM
        Else
            DUM = LP3SR
        End If
        PR = Exp(DUM)
        ESTABLE()
        ESREAD("CP16.DTR")
        ESINTERP(V3L)
        ' PR returns to the real value before the departures are computed.
        PR = P / PC
        VR1(1) = V1L
        VR1(2) = V2L
        VR1(3) = V3L
        Call LEEKESLER()
        Call WATER()
        Call ESPOLPROPS()
        Exit Sub

L1:
        ' Supercritical temperatures have no saturation curve, so they always take the direct
        ' vapour table lookup.
        If TR >= 1 Then GoTo L5
        Call P2SATCALC(P2SAT)
        P2SR = P2SAT / PC
        ' A vapour above fluid 2's saturation pressure would fall in that fluid's liquid region,
        ' so L8 takes fluid 2 from its saturated-vapour line.
        If PR > P2SR Then GoTo L8
L5:
        INDIC = 0
        If JPL2 > 0 Then INDIC = 1
        If INDIC = 1 Then GoTo L6
        'Simple vapor Kessler equation case
        ESTABLE()
        ' Vapour tables cap both corners so that the window stays within JNT rows and JNP columns.
        If JZERO > JNP - 3 Then JZERO = JNP - 3
        If IZERO > JNT - 3 Then IZERO = JNT - 3
        ESREAD("CP11.DTR")
        ESINTERP(Z1V)
        ESREAD("CP12.DTR")
        ESINTERP(Z2V)
        ' The vapour tables give compressibility, and the reduced volume is Z * TR / PR.
        V1V = Z1V * TR / PR
        V2V = Z2V * TR / PR
        VR1(1) = V1V
        VR1(2) = V2V
        Call LEEKESLER()
        Call ESNONPROPS()
        Exit Sub
L6:
        'Polar vapor Kessler equation case
        ESTABLE()
        If IZERO > JNT - 3 Then IZERO = JNT - 3
        If JZERO > JNP - 3 Then JZERO = JNP - 3
        ESREAD("CP11.DTR")
        ESINTERP(Z1V)
        ESREAD("CP12.DTR")
        ESINTERP(Z2V)
        ESREAD("CP13.DTR")
        ESINTERP(Z3V)
        V1V = Z1V * TR / PR
        V2V = Z2V * TR / PR
        V3V = Z3V * TR / PR
        VR1(1) = V1V
        VR1(2) = V2V
        VR1(3) = V3V
        Call LEEKESLER()
        Call WATER()
        Call ESPOLPROPS()
        Exit Sub

L8:
        'Vapor above the P2SAT pressure
        INDIC = 0
        ' Fluid 2 comes from its saturated-vapour line here, and fluid 1 from its table at a
        ' shifted pressure.
        If JPL2 > 0 Then INDIC = 1
        If INDIC = 1 Then GoTo L9
        Call P1SATCALC(P1SAT)
        P1SR = P1SAT / PC
        PSR = PSat / PC
        ' ZVSATCALC also overwrites IG1..IG4 with saturation-line nodes.
        Call ZVSATCALC(2, Z2VSAT)
        Z2V = Z2VSAT
        V2V = Z2V * TR / PR
        LPR = Log(PR)
        LPSR = Log(PSR)
        LP1SR = Log(P1SR)
        LP2SR = Log(P2SR)
        ' The shift is ln PR' = ln P2SR + (ln PR - ln P2SR) * OMR / (OMR - OM). When OM equals OMR
        ' the denominator would be zero, so fluid 1's saturation pressure is used.
        If OM <> OMR Then
            DUM = LP2SR + (LPR - LP2SR) * OMR / (OMR - OM)
        Else
            DUM = LP1SR
        End If
        PR = Exp(DUM)
        ESTABLE()
        ESREAD("CP11.DTR")
        ESINTERP(Z1V)
        ' PR is restored before V1V is formed, so the volume uses the real reduced pressure.
        PR = P / PC
        V1V = Z1V * TR / PR
        VR1(1) = V1V
        VR1(2) = V2V
        Call LEEKESLER()
        Call ESNONPROPS()
        Exit Sub

L9:
        'Polar vapor above the P2SAT pressure
        Call P1SATCALC(P1SAT)
        P1SR = P1SAT / PC
        Call P3SATCALC(P3SAT)
        ' As in L4, the water saturation pressure is reduced with PCW.
        P3SR = P3SAT / PCW
        PSR = PSat / PC
        Call ZVSATCALC(2, Z2VSAT)
        Z2V = Z2VSAT
        V2V = Z2V * TR / PR
        LPR = Log(PR)
        LPSR = Log(PSR)
        LP1SR = Log(P1SR)
        LP2SR = Log(P2SR)
        LP3SR = Log(P3SR)
        If OM <> OMR Then
            DUM = LP2SR + (LPR - LP2SR) * OMR / (OMR - OM)
        Else
            DUM = LP1SR
        End If
        PR = Exp(DUM)
        ESTABLE()
        ESREAD("CP11.DTR")
        ESINTERP(Z1V)
        ' The water fluid's shift uses (OMW - OMR) / (OM - OMR). The guard on OM <> OMR covers
        ' that denominator too.
        If OM <> OMR Then
            DUM = LP2SR + (LPR - LP2SR) * (OMW - OMR) / (OM - OMR)
        Else
            DUM = LP3SR
        End If
        PR = Exp(DUM)
        ESTABLE()
        ESREAD("CP13.DTR")
        ESINTERP(Z3V)
        PR = P / PC
        V1V = Z1V * TR / PR
        V3V = Z3V * TR / PR
        VR1(1) = V1V
        VR1(2) = V2V
        VR1(3) = V3V
        Call LEEKESLER()
        Call WATER()
        Call ESPOLPROPS()
        Exit Sub

LS1:
        'Saturated cases
        If JPH = 2 Then GoTo LS3
        ' On the saturation line, volumes come from the VLSATS and ZVSATS tables at TR, with no
        ' table-window search.
        INDIC = 0
        If JPL2 > 0 Then INDIC = 1
        If INDIC = 1 Then GoTo LS2
        'Simple saturated liquid
        Call VLSATCALC(1, V1LSAT)
        ' Row 2 of VLSATS is fluid 2's saturated-liquid volume. Both calls overwrite IG1..IG4.
        Call VLSATCALC(2, V2LSAT)
        V1L = V1LSAT
        V2L = V2LSAT
        Z1L = V1L * PR / TR
        Z2L = V2L * PR / TR
        VR1(1) = V1L
        VR1(2) = V2L
        Call LEEKESLER()
        Call ESNONPROPS()
        Exit Sub
LS2:
        'Polar saturated liquid
        Call VLSATCALC(1, V1LSAT)
        ' The three-fluid version adds row 3, the water reference's saturated-liquid volume.
        Call VLSATCALC(2, V2LSAT)
        Call VLSATCALC(3, V3LSAT)
        V1L = V1LSAT
        V2L = V2LSAT
        V3L = V3LSAT
        Z1L = V1L * PR / TR
        Z2L = V2L * PR / TR
        Z3L = V3L * PR / TR
        VR1(1) = V1L
        VR1(2) = V2L
        VR1(3) = V3L
        Call LEEKESLER()
        Call WATER()
        Call ESPOLPROPS()
        Exit Sub
LS3:
        INDIC = 0
        If JPL2 > 0 Then INDIC = 1
        If INDIC <> 0 Then GoTo LS4
        'Simple saturated vapor
        Call ZVSATCALC(1, Z1VSAT)
        ' Row 2 of ZVSATS gives fluid 2's saturated-vapour compressibility, and the volumes follow
        ' as Z * TR / PR.
        Call ZVSATCALC(2, Z2VSAT)
        Z1V = Z1VSAT
        Z2V = Z2VSAT
        V1V = Z1V * TR / PR
        V2V = Z2V * TR / PR
        VR1(1) = V1V
        VR1(2) = V2V
        Call LEEKESLER()
        Call ESNONPROPS()
        Exit Sub
LS4:
        'Polar saturated vapor
        Call ZVSATCALC(1, Z1VSAT)
        ' The water reference's saturated-vapour compressibility is row 3 of ZVSATS.
        Call ZVSATCALC(2, Z2VSAT)
        Call ZVSATCALC(3, Z3VSAT)
        Z1V = Z1VSAT
        Z2V = Z2VSAT
        Z3V = Z3VSAT
        V1V = Z1V * TR / PR
        V2V = Z2V * TR / PR
        V3V = Z3V * TR / PR
        VR1(1) = V1V
        VR1(2) = V2V
        VR1(3) = V3V
        Call LEEKESLER()
        Call WATER()
        Call ESPOLPROPS()
        Exit Sub

L7:

        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select

    End Sub

    ''' <summary>
    ''' The result goes to the ByRef parameter A, which hides the module field A, so the caller's
    ''' variable receives it. ESTABLE must have set IZERO and JZERO, and ESREAD must have filled ARR
    ''' from the same window. The routine overwrites the shared fields I1..I4, J2, D*, N*, FT and
    ''' FPS.
    ''' </summary>
    Friend Sub ESINTERP(ByRef A As Single)
        'Use 4-point, 2-D Lagrange interpolation scheme.
        'NOTE: ESREAD subroutine must be used before ESINTERP
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        ' J1, J3 and J4 are untyped locals and J2 is the module Short. All of them hold whole
        ' numbers here.
        Dim J1, J3, J4
        I1 = IZERO
        I2 = I1 + 1
        I3 = I2 + 1
        I4 = I3 + 1
        ' Dk is the product of node k's gaps to the other three nodes, with signs arranged so that
        ' each weight is exactly 1 at its own node.
        D12 = TTAB(I1) - TTAB(I2)
        D13 = TTAB(I1) - TTAB(I3)
        D14 = TTAB(I1) - TTAB(I4)
        D23 = TTAB(I2) - TTAB(I3)
        D24 = TTAB(I2) - TTAB(I4)
        D34 = TTAB(I3) - TTAB(I4)
        D1 = D12 * D13 * D14
        D2 = -D12 * D23 * D24
        D3 = D13 * D23 * D34
        D4 = -D14 * D24 * D34
        ' N0k is the distance of TR from node k, and Nk is the product of the other three
        ' distances, so FT(k) = Nk / Dk is 1 at node k and 0 at the others. Example: TR equal to
        ' TTAB(I2) makes N02 zero, so FT(1), FT(3) and FT(4) vanish and FT(2) = 1.
        N01 = TR - TTAB(I1)
        N02 = TR - TTAB(I2)
        N03 = TR - TTAB(I3)
        N04 = TR - TTAB(I4)
        N1 = N02 * N03 * N04
        N2 = N01 * N03 * N04
        N3 = N01 * N02 * N04
        N4 = N01 * N02 * N03
        FT(1) = N1 / D1
        FT(2) = N2 / D2
        FT(3) = N3 / D3
        FT(4) = N4 / D4

        J1 = JZERO
        J2 = J1 + 1
        J3 = J2 + 1
        J4 = J3 + 1
        D12 = PTAB(J1) - PTAB(J2)
        D13 = PTAB(J1) - PTAB(J3)
        D14 = PTAB(J1) - PTAB(J4)
        D23 = PTAB(J2) - PTAB(J3)
        D24 = PTAB(J2) - PTAB(J4)
        D34 = PTAB(J3) - PTAB(J4)
        D1 = D12 * D13 * D14
        D2 = -D12 * D23 * D24
        D3 = D13 * D23 * D34
        D4 = -D14 * D24 * D34
        ' The same weights are built along PR over PTAB(JZERO..JZERO + 3).
        N01 = PR - PTAB(J1)
        N02 = PR - PTAB(J2)
        N03 = PR - PTAB(J3)
        N04 = PR - PTAB(J4)
        N1 = N02 * N03 * N04
        N2 = N01 * N03 * N04
        N3 = N01 * N02 * N04
        N4 = N01 * N02 * N03
        FPS(1) = N1 / D1
        FPS(2) = N2 / D2
        FPS(3) = N3 / D3
        FPS(4) = N4 / D4
        A = 0.0
        ' The double sum combines the two sets of one-dimensional weights. At a table point such
        ' as TR = TTAB(I2), PR = PTAB(J3), it returns ARR(2, 3) exactly.
        For I = 1 To 4
            For J = 1 To 4
                A = A + FT(I) * FPS(J) * ARR(I, J)
            Next J
        Next I
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub ESREAD(ByVal file As String)
        'Reads the 16 table values around IZERO, JZERO (using JNP)
        'into the 4X4 array ARR for the Kessler tables.

        If ITRAP = 1 Then
            On Error GoTo L0
        End If

        ' The table must already be in the dictionary. A name missing from it raises
        ' KeyNotFoundException.
        Dim Data = TorneviaFileData(file)

        ' Tables are stored row by row, with JNP values per TR row, from position 1. Example: JNP
        ' = 10, IZERO = 2 and JZERO = 3 give ILoc(1) = 13, so ARR(1, 1..4) = Data(13..16) and
        ' ARR(2, 1) = Data(23).
        ILoc(1) = JNP * (IZERO - 1) + JZERO
        ILoc(2) = ILoc(1) + JNP
        ILoc(3) = ILoc(2) + JNP
        ILoc(4) = ILoc(3) + JNP

        For I = 1 To 4
            For J = 1 To 4
                II = ILoc(I) + J - 1
                ARR(I, J) = Data(II)
            Next J
        Next I

        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select

    End Sub

    Friend Sub LCPCALC()
        'Computes the specific heat of the liquid using GCP's with
        'LCPS constants.  Call TLIQTAB before this subroutine.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        ' At the critical point LCP is left at its previous value.
        If ILCRIT = 1 Then Exit Sub
        LCP = LCPS(IG1) * G1 + LCPS(IG2) * G2 + LCPS(IG3) * G3 + LCPS(IG4) * G4
        ' The table stores LCP * (1 - TR), which is why the value is divided by (1 - TR) here.
        ' Example: TR = 0.9 multiplies the interpolated value by 10. The factor grows without
        ' bound as TR nears 1, which the critical flag above guards against.
        LCP = LCP / (1 - T / TC)
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub LKCALC()
        'Computes the thermal conductivity of the liquid using GCP's
        'with LKS constants.  Call TLIQTAB before this subroutine.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        LK = LKS(IG1) * G1 + LKS(IG2) * G2 + LKS(IG3) * G3 + LKS(IG4) * G4
        ' TR, PR and PRSAT are rewritten from T, P and PSat as a side effect.
        PRSAT = PSat / PC
        TR = T / TC
        PR = P / PC
        ' The table value is scaled by a pressure factor that is 0.98 at PR = 0. Example: TR = 0.8
        ' and PR = 1 give 0.9858 + 0.0156, so LK rises by about 0.1%.
        Dum1 = 0.98 + 0.0079 * PR * Math.Pow(TR, 1.4)
        Dum2 = 0.63 * Math.Pow(TR, 1.2) * (PR / (30 + PR))
        LK = LK * (Dum1 + Dum2)
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub LMUCALC()
        'Finds the liquid viscosity at T from the LMUS constants,
        'then corrects it for pressures away from PSAT.
        'Call TLIQTAB and LRHCALC before this subroutine.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If

        ' This uses its own two-point index, not IG1..IG4. I1 is pegged to 1..10 so that I2 = I1 +
        ' 1 stays within the 11 nodes, and beyond the table the fit extrapolates.
        DUM = 1 + (T - TLO) / DTREF
        I1 = Int(DUM)
        If I1 < 1 Then I1 = 1
        If I1 > 10 Then I1 = 10
        I2 = I1 + 1
        T1 = TLO + (I1 - 1) * DTREF
        T2 = T1 + DTREF
        ' ln LMU = A + B / T is fitted through the two bracketing nodes. Example: LMUS values 2
        ' and 1 at 300 K and 350 K give B = 1455.6 and A = -4.159, which returns 2 again at T =
        ' 300.
        B = (Log(LMUS(I1) / LMUS(I2))) / ((1 / T1) - (1 / T2))
        A = Log(LMUS(I1)) - (B / T1)
        LMU = Exp(A + B / T)
        ' At the critical temperature only the saturated-line value is kept.
        If ILCRIT = 1 Then Exit Sub
        ' Within 0.1 PC of PSat the pressure correction is skipped and the saturated-line
        ' viscosity is used.
        If Math.Abs(P - PSat) < 0.1 * PC Then Exit Sub
        TR = T / TC
        ' TR = 1 is nudged to 0.99 for liquid or 1.01 for vapour, because LMB raises (LMBS(2) -
        ' TR^LMBS(3)) to a power.
        If TR = 1 And JPH = 1 Then TR = 0.99
        If TR = 1 And JPH = 2 Then TR = 1.01
        LMA = LMAS(1) + LMAS(2) / (LMAS(3) * Math.Pow(TR, LMAS(4)) + LMAS(5))
        LMB = LMBS(1) / Math.Pow((LMBS(2) - Math.Pow(TR, LMBS(3))), LMBS(4)) + LMBS(5)
        LMC = 0.0#
        For i = 1 To 8
            LMC = LMC + LMCS(i) * Math.Pow(TR, (i - 1))
        Next i
        ' F is the reduced distance of P from PSat. LMU is multiplied by (1 + LMB * (F /
        ' 2.118)^LMA) and divided by (1 + OM * LMC * F), with LMC a polynomial of degree 7 in TR.
        F = (P - PSat) / PC
        Dum1 = 1 + LMB * (Math.Pow((F / 2.118), LMA))
        Dum2 = 1 + OM * LMC * F
        LMU = LMU * Dum1 / Dum2
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub LRHCALC()
        'Computes the liquid density of a pure component at an input temperature.
        'Call subroutine TLIQTAB first.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        ' This reads the weights TLIQTAB set; with stale weights it returns the density at the
        ' earlier temperature.
        LRH = LRHS(IG1) * G1 + LRHS(IG2) * G2 + LRHS(IG3) * G3 + LRHS(IG4) * G4
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select

    End Sub

    Friend Sub P1SATCALC(ByRef P1SAT As Single)
        'Calculates the saturation pressure from the LKA constants
        'at the reduced temperature TR.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        ' ln(P1SAT / PC) = LKA0 + LKA1 / TR + LKA2 ln TR + LKA3 TR^6; at TR = 1 this reduces to
        ' LKA0 + LKA1 + LKA3. The module LPR is overwritten, and EOS recomputes it afterwards.
        LPR = LKA0 + LKA1 / TR + LKA2 * Math.Log(TR) + LKA3 * Math.Pow(TR, 6.0#)
        P1SAT = PC * Math.Exp(LPR)
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub P2SATCALC(ByRef P2SAT As Single)
        'Calculates the saturation pressure from the LKC constants
        'at the reduced temperature TR.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        ' This is the same form as P1SATCALC with the LKC constants, giving fluid 2's curve.
        LPR = LKC0 + LKC1 / TR + LKC2 * Log(TR) + LKC3 * Math.Pow(TR, 6.0#)
        P2SAT = PC * Exp(LPR)
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub P3SATCALC(ByRef P3SAT As Single)
        'This subroutine is used for saturation pressures
        'involving water, using the FFW constants.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If

        ' TW is the water temperature at the same reduced temperature. The module field D1 is
        ' reused as the series variable.
        TW = TR * TQW
        D1 = 0.65 - 0.01 * (TW - 273.15)
        DD = 1.0#
        SS = 0.0#
        ' The sum is FFW(1) + FFW(2) D1 + ... + FFW(8) D1^7, with DD carrying the running power.
        For i = 1 To 8
            SS = SS + DD * FFW(i)
            DD = DD * D1
        Next
        ' At TW = TQW the factor (TQW - TW) is zero, so P3SAT = PCW at TR = 1.
        SS = SS * (TQW - TW) / (100.0# * TW)
        P3SAT = PCW * Exp(SS)
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub SGCALC()
        'Computes the liquid specific gravity of a compound.
        'Call TLIQTAB before this subroutine.

        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        SG = SGS(IG1) * G1 + SGS(IG2) * G2 + SGS(IG3) * G3 + SGS(IG4) * G4
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub TSATCALC()
        'Computes the saturation temperature at a known
        'reduced pressure PR and exits with the saturation temperature, TSAT.

        If ITRAP = 1 Then
            On Error GoTo L0
        End If

        ' The local A, B, C and FX hide the module fields of the same names. The Newton variable
        ' x, however, is the module field, so it keeps the final iterate, and the error handlers
        ' read it.
        Dim A, B, C, FX
        Dim LogPR
        Dim Index As Short

        LogPR = System.Math.Log(PR)

        ' Outside the table range no inversion is tried: below the first node TSat is TLO, and at
        ' or above the last node it is TC.
        If LogPR <= PVPS(1) Then
            TSat = TLO
            Exit Sub
        ElseIf LogPR >= PVPS(11) Then
            TSat = TC
            Exit Sub
        End If
        ' This finds the interval whose lower node is at or below ln PR and whose upper node is
        ' above it. The pegging below keeps the four-node stencil inside 1..11.
        For Index = 1 To 11
            If LogPR >= PVPS(Index) And LogPR < PVPS(Index + 1) Then Exit For
        Next
        ' IG1..IG4 are replaced here too, so callers that rely on TLIQTAB's nodes must call it
        ' again.
        IG2 = Index
        If IG2 > 9 Then IG2 = 9
        If IG2 < 2 Then IG2 = 2

        L2 = PVPS(IG2)
        L1 = PVPS(IG2 - 1)
        L3 = PVPS(IG2 + 1)
        L4 = PVPS(IG2 + 2)

        L = LogPR

        ' A + B x + C x^2 + DD x^3 is the same cubic Lagrange fit that PSATCALC evaluates, written
        ' in powers of x and shifted by ln PR. Its root is the fractional position of TSat past
        ' node IG2.
        A = L2 - L
        B = -L1 / 3 - L2 / 2 + L3 - L4 / 6
        C = L1 / 2 - L2 + L3 / 2
        DD = -L1 / 6 + L2 / 2 - L3 / 2 + L4 / 6
        ' The starting guess is linear between the two bracketing nodes, and ten Newton steps
        ' refine it with no convergence test.
        x = (L - L2) / (L3 - L2)
        For I = 1 To 10
            F = A + B * x + C * x * x + DD * x * x * x
            FX = B + 2 * C * x + 3 * DD * x * x
            x = x - F / FX
        Next I
        ' Example: IG2 = 4 and x = 0.5 give TSat = TLO + 3.5 * DTREF. TR is then set to match
        ' TSat.
        TSat = TLO + DTREF * (x + IG2 - 1)
        TR = TSat / TC
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub VKCALC()
        'Computes vapor phase thermal conductivity, using
        'four point Lagrange interpolation plus a density correction.
        'Call CP0CALC before calling this subroutine.

        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        ' The local DUM5 hides the module field of the same name.
        Dim TrK, PrK, VMOL, VMOLC, CVRV, DM0, Tr1, DM01, FO1, FO2, Eostc, Eopc, VLOW, DUM7, DUM5, DUM6, DUM8, DUM9, DUM10
        VKGrid() 'Establish current interval for VK interpolation
        ' The dilute-gas value comes from the VKS table on the 50 to 1300 K grid. The correction
        ' below depends on V, so EOS must already have run for this vapour state.
        VK = GG1 * VKS(IGG1) + GG2 * VKS(IGG2) + GG3 * VKS(IGG3) + GG4 * VKS(IGG4)
        TrK = T / TCVK
        PrK = P / PCVK

        'Step 1.) Compute the correction factor FO1
        VMOL = 1000.0# * MW * V
        ' Volumes are scaled to molar form. DM0 is the volume relative to the critical value,
        ' clamped to 0.5..2 and with Tr1 capped at 2 before entering the correlations.
        VMOLC = 1000.0# * MW * VCVK
        CVRV = MW / 1000.0# * CV0
        DM0 = VMOL / VMOLC
        If TrK > 2 Then Tr1 = 2 Else Tr1 = TrK
        DM01 = DM0
        If DM0 < 0.5 Then DM01 = 0.5
        If DM0 > 2 Then DM01 = 2
        Dum1 = (EHTHS(3) + (EHTHS(4) / Tr1)) * (DM01 - 0.5)
        Dum2 = EHTHS(1) + (EHTHS(2) * Math.Log(Tr1))
        ' FO1 and FO2 both equal 1 when OM = 0.011, so the correction then reduces to its base
        ' terms.
        FO1 = 1.0# + ((OM - 0.011) * (Dum1 + Dum2))

        'Step 2.) Compute the polarity factor FO2
        Dum1 = 0.288 / ZC
        Dum2 = EHPHS(3) * (DM01 + EHPHS(4)) * Math.Log(Tr1)
        DUM3 = EHPHS(1) * (DM01 + EHPHS(2))
        DUM4 = (OM - 0.011)
        ' FO2 also scales with 0.288 / ZC.
        FO2 = (1 + DUM4 * (Dum2 + DUM3)) * Dum1

        'Step 3.) Low density terms
        Eostc = TCVK * FO1 / 190.4
        ' Eostc and Eopc are the scaled temperature and volume at which the correlation terms are
        ' evaluated.
        Eopc = VMOLC * FO2 / 99.2
        T0 = T / Eostc
        VLOW = 16.04 * Eopc / VMOL
        DUM7 = 0
        For i = 1 To 9
            DUM7 = DUM7 + EHC(i) * Math.Pow(T0, (i - 4) / 3.0#)
        Next i
        Dum1 = EHB(3) - Math.Log(T0 / EHB(4))
        DUM5 = (EHB(1) + (EHB(2) * Dum1 * Dum1)) * VLOW
        L1 = EHA(1) + (EHA(2) / T0)
        L2 = EHA(3) + (EHA(4) / T0 ^ 1.5)
        L3 = (6.1843 * VLOW) - 1
        L4 = EHA(5) + (EHA(6) / T0) + (EHA(7) / (T0 * T0))
        Dum1 = (L2 * VLOW ^ 0.1) + (L3 * L4 * Math.Sqrt(VLOW))
        ' DUM5 and DUM6 are the density terms; multiplied by DUM8 they give the increment added to
        ' the dilute-gas VK.
        DUM6 = Math.Exp(L1) * (Math.Exp(Dum1) - 1.0#) / 1000.0#
        'Step 4.) Find DUM8
        DUM8 = Eopc ^ (-0.66667) * Math.Sqrt(16.04 * Eostc / MW)
        'Step 5.) Find DUM9
        DUM9 = DUM7 * DUM8 * MW / 16.04
        'Step 6.) Get VK
        DUM10 = (DUM5 + DUM6) * DUM8
        ' Only the density increment DUM10 is added to VK.
        VK = VK + DUM10
        Exit Sub

L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select

    End Sub

    Friend Sub VLSATCALC(ByVal ILIQ As Short, ByRef VLSAT As Single)
        '4-point Lagrangian interpolation for the calculation of
        'VLSAT on the saturation line, using the VLSATS table.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        ' The local V1..V4 hide nothing in the module, but P1..P4, N0*, N*, D* and TR1..TR4 are
        ' module fields and are overwritten.
        Dim V1, V2, V3, V4

        ' ITR ends one below the first TRSAT at or above TR. Example: if TRSAT(5) is the first
        ' such value, ITR = 4 and the nodes are 3..6, with TR between nodes 4 and 5.
        For i = 1 To 22
            If TR <= TRSAT(i) Then
                ITR = i - 1
                Exit For
            End If
        Next i
        ' Pegging to 2..20 keeps IG4 = ITR + 2 within the 22 TRSAT points.
        If ITR < 2 Then ITR = 2
        If ITR > 20 Then ITR = 20
        ' These assignments replace the liquid-table nodes with saturation-line nodes, so TLIQTAB
        ' must run again before LRHCALC and the similar routines.
        IG2 = ITR
        IG1 = IG2 - 1
        IG3 = IG2 + 1
        IG4 = IG3 + 1
        TR1 = TRSAT(IG1)
        TR2 = TRSAT(IG2)
        TR3 = TRSAT(IG3)
        TR4 = TRSAT(IG4)
        V1 = VLSATS(ILIQ, IG1)
        V2 = VLSATS(ILIQ, IG2)
        V3 = VLSATS(ILIQ, IG3)
        V4 = VLSATS(ILIQ, IG4)
        N01 = TR - TR1
        N02 = TR - TR2
        N03 = TR - TR3
        N04 = TR - TR4
        N1 = N02 * N03 * N04
        N2 = N01 * N03 * N04
        N3 = N01 * N02 * N04
        N4 = N01 * N02 * N03
        D12 = TR1 - TR2
        D13 = TR1 - TR3
        D14 = TR1 - TR4
        D23 = TR2 - TR3
        D24 = TR2 - TR4
        D34 = TR3 - TR4
        D1 = D12 * D13 * D14
        D2 = -D12 * D23 * D24
        D3 = D13 * D23 * D34
        D4 = -D14 * D24 * D34
        ' P1..P4 are Lagrange weights in TR, and they sum to 1.
        P1 = N1 / D1
        P2 = N2 / D2
        P3 = N3 / D3
        P4 = N4 / D4
        'Sum
        VLSAT = P1 * V1 + P2 * V2 + P3 * V3 + P4 * V4
        Exit Sub

L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub VMUCALC()
        'Computes viscosity for vapor phase.

        If ITRAP = 1 Then
            On Error GoTo L0
        Else
            On Error Resume Next
        End If

        ' The node setup is repeated here, so VMUCALC does not depend on an earlier TVAPTAB call.
        VMUGrid() 'Establish current interval for VMU interpolation
        VMU = GG1 * VMUS(IGG1) + GG2 * VMUS(IGG2) + GG3 * VMUS(IGG3) + GG4 * VMUS(IGG4)
        ' Above 200000 in internal pressure units, VMUHP scales the dilute-gas value; below that
        ' the table value is returned as is.
        If P > 200000.0 Then VMUHP()

        Exit Sub

L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub ZEROPOINT()
        'Sets the zero-point enthalpy and entropy references.
        'TZERO is TLO, or 273.15 K when TLO is lower.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If

        ' The reference temperature is the larger of TLO and 273.15 K.
        If TLO > 273.15 Then
            TZERO = TLO
        Else
            TZERO = 273.15
        End If

        'Calculate S0ZERO, H0ZERO, U0ZERO. These values are
        'subtracted from H0 for absolute enthalpy reference states.

        T = TZERO
        ' The liquid weights are set only below TC, where a liquid table applies.
        If (T < TC) Then TLIQTAB()
        ' The offsets are zeroed first so that CP0CALC returns raw values, which are then stored
        ' as the offsets. Every later CP0CALC call subtracts them, which makes H0 and S0 zero at
        ' TZERO.
        H0ZERO = 0.0#
        S0ZERO = 0.0#
        CP0CALC() 'Computes CP0,H0,S0,etc.
        H0ZERO = H0
        S0ZERO = S0
        U0ZERO = U0

        ' H0, S0 and U0 are cleared so that the EOS calls below yield departures only.
        H0 = 0.0
        S0 = 0.0
        U0 = 0.0

        ' A compound whose TC is below 273.15 K cannot be liquid at TZERO, so it takes the vapour
        ' reference at 1 atm.
        If (TC < 273.15) Then GoTo LSV0

        T = TZERO
        If (T < TC) Then TLIQTAB()
        PSATCALC() 'Computes PSAT
        P = PSat
        ' PZERO = PSat makes the R ln(P / PZERO) term in ESALLPROPS zero at the reference state.
        PZERO = PSat
        TR = TZERO / TC
        PR = PSat / PC
        ' This is the saturated liquid at TZERO, which sets the liquid-side reference.
        JSAT = 2
        JPH = 1
        Call EOS()
        ' The offsets are the negatives of the reference departures. ESALLPROPS computes H = R TC
        ' DH + H0 + DHZERO, so H and S come out as zero at this state.
        DHZERO = -R * TC * DH
        DUZERO = -R * TC * DU
        DSZERO = -R * DS

        Exit Sub
'Vapor reference at 1 atm
LSV0:
        T = TZERO
        ' 101325 is 1 atm, so the pressure term of the entropy is zero there.
        P = 101325.0#
        PZERO = P
        TR = TZERO / TC
        PR = PZERO / PC
        JSAT = 1
        JPH = 2
        Call EOS()
        DHZERO = -R * TC * DH
        DUZERO = -R * TC * DU
        DSZERO = -R * DS

        Exit Sub

L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub ZVSATCALC(ByVal ILIQ As Short, ByRef ZVSAT As Single)
        '4-point Lagrangian interpolation for the calculation of
        'ZVSAT on the saturation line, using the ZVSATS table.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If
        ' This is the same nodes-and-weights scheme as VLSATCALC, reading ZVSATS. It overwrites
        ' IG1..IG4 and the same shared scratch fields.
        Dim V1, V2, V3, V4

        For i = 1 To 22
            If TR <= TRSAT(i) Then
                ITR = i - 1
                Exit For
            End If
        Next i
        If ITR < 2 Then ITR = 2
        If ITR > 20 Then ITR = 20
        IG2 = ITR
        IG1 = IG2 - 1
        IG3 = IG2 + 1
        IG4 = IG3 + 1
        TR1 = TRSAT(IG1)
        TR2 = TRSAT(IG2)
        TR3 = TRSAT(IG3)
        TR4 = TRSAT(IG4)
        V1 = ZVSATS(ILIQ, IG1)
        V2 = ZVSATS(ILIQ, IG2)
        V3 = ZVSATS(ILIQ, IG3)
        V4 = ZVSATS(ILIQ, IG4)
        N01 = TR - TR1
        N02 = TR - TR2
        N03 = TR - TR3
        N04 = TR - TR4
        N1 = N02 * N03 * N04
        N2 = N01 * N03 * N04
        N3 = N01 * N02 * N04
        N4 = N01 * N02 * N03
        D12 = TR1 - TR2
        D13 = TR1 - TR3
        D14 = TR1 - TR4
        D23 = TR2 - TR3
        D24 = TR2 - TR4
        D34 = TR3 - TR4
        D1 = D12 * D13 * D14
        D2 = -D12 * D23 * D24
        D3 = D13 * D23 * D34
        D4 = -D14 * D24 * D34
        P1 = N1 / D1
        P2 = N2 / D2
        P3 = N3 / D3
        P4 = N4 / D4
        'Sum
        ZVSAT = P1 * V1 + P2 * V2 + P3 * V3 + P4 * V4
        Exit Sub

L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select
    End Sub

    Friend Sub AFTInitialize(ByVal LocalIR As Integer, ByVal IsLDB As Boolean)

        'Compute thermodynamic functions used in other property calculations. Also read compound independent input data.

        'Initiate properties
        IR = LocalIR
        ' The limits and criticals are cleared so that values from a previous compound cannot pass
        ' the checks in AFTLimitsOk.
        TMAX = 0.0#
        TMIN = 0.0#
        TC = 0.0#
        PMAX = 0.0#
        PMIN = 0.0#
        PC = 0.0#
        ' Quality = -1 makes the calculation-flags query report single-phase codes until
        ' AFTSetQuality is called.
        Quality = -1

        If IsLDB = True Then
            ' ICAT = 14 routes CONTROL_CP to PROPREAD2, and no zero point is computed for this
            ' kind of compound.
            ICAT = 14
            JSAT2 = 1
            Call CONTROL_CP()
        Else
            ' ICAT = 0 ensures the full PROPREAD; PROPREAD then replaces ICAT with the stored
            ' category. ZEROPOINT needs that full read, because it uses MW, R and the EOS data.
            ICAT = 0
            CONTROL_CP()
            ZEROPOINT()
        End If

    End Sub

    ''' <summary>
    ''' Returns -999 when no case matches the property type or the Phase code. The Phase codes are
    ''' those of the calculation-flags query. Codes 0, 3 and 5 read the liquid fields, codes 1, 4, 6
    ''' and -3 read the vapour fields, and code 2 blends the two as L - Quality * (L - V). Example:
    ''' Quality 0.25, LH = 100 and VH = 500 give 200.
    ''' </summary>
    Friend Function AFTGetPropertyResults(ByVal propertyType As Integer, Optional ByVal Phase As Integer = 0, Optional ByVal IsLDB As Boolean = False) As Single
        'Get property value from Tornevia

        AFTGetPropertyResults = -999

        Select Case propertyType

            ' This query calls PSATCALC, which resets PSat and the liquid nodes to the current T.
            Case enumPropertyType.atpDCalculationFlags '11
                If IsLDB = True Then 'LDB has no phase related properties
                    AFTGetPropertyResults = 3
                Else
                    Call PSATCALC()
                    If T < TC And P < PC Then
                        ' A Quality within 1e-7 of 0 or 1 reports saturated liquid or saturated
                        ' vapour rather than two-phase.
                        If Quality >= 0 And Quality <= 1 Then
                            If Quality <= 0.0000001 Then
                                AFTGetPropertyResults = 0 'Saturated liquid
                            ElseIf Quality >= 0.9999999 Then
                                AFTGetPropertyResults = 1 'Saturated vapor
                            Else
                                AFTGetPropertyResults = 2 'Two phases
                            End If
                        ElseIf P < PSat Then
                            ' Without a quality, code 4 means below PSat and code 3 means above
                            ' it. A pressure exactly equal to PSat leaves -999.
                            AFTGetPropertyResults = 4
                        ElseIf P > PSat Then
                            AFTGetPropertyResults = 3
                        End If
                    ElseIf T >= TC And P <= PC Then
                        ' At T = TC with P <= PC, code 6 is chosen before code 5 is tested.
                        AFTGetPropertyResults = 6
                    ElseIf T <= TC And P >= PC Then
                        AFTGetPropertyResults = 5
                    Else
                        ' Code -3 remains for T and P both above the critical point.
                        AFTGetPropertyResults = -3 'Property not available for this calculation option
                    End If
                End If

            Case enumPropertyType.atpDPressure '1

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    AFTGetPropertyResults = P * 0.0001450377
                End If

            Case enumPropertyType.atpDTemperature '2

                AFTGetPropertyResults = T * 1.8

            Case enumPropertyType.atpDSpecificVolume '4

                If IsLDB = True Then
                    AFTGetPropertyResults = (1 / LV) * 0.06242796548856326
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = (1 / LV) * 0.06242796548856326
                        Case 1, 4, 6
                            AFTGetPropertyResults = (1 / VV) * 0.06242796548856326
                        Case -3
                            AFTGetPropertyResults = (1 / VV) * 0.06242796548856326
                        Case 2
                            ' Specific volume in the two-phase case is the reciprocal of the
                            ' blended LV, with the same factor as the single-phase cases.
                            AFTGetPropertyResults = 1.0# / ((LV - (Quality * (LV - VV))) / 0.06242796548856326)
                    End Select
                End If

            Case enumPropertyType.atpDDensity '5

                If IsLDB = True Then
                    AFTGetPropertyResults = LV / 0.06242796548856326
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = LV / 0.06242796548856326
                        Case 1, 4, 6
                            AFTGetPropertyResults = VV / 0.06242796548856326
                        Case -3
                            AFTGetPropertyResults = VV / 0.06242796548856326
                        Case 2
                            AFTGetPropertyResults = (LV - (Quality * (LV - VV))) / 0.06242796548856326
                    End Select
                End If

            Case enumPropertyType.atpDEnthalpy '3

                If IsLDB = True Then
                    AFTGetPropertyResults = LH * 0.0004302144629716736
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = LH * 0.0004302144629716736
                        Case 1, 4, 6
                            AFTGetPropertyResults = VH * 0.0004302144629716736
                        Case -3
                            AFTGetPropertyResults = VH * 0.0004302144629716736
                        Case 2
                            AFTGetPropertyResults = (LH - (Quality * (LH - VH))) * 0.0004302144629716736
                    End Select
                End If

            Case enumPropertyType.atpDInternalEnergy '7

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = LU * 0.0004302144629716736
                        Case 1, 4, 6
                            AFTGetPropertyResults = VU * 0.0004302144629716736
                        Case -3
                            AFTGetPropertyResults = VU * 0.0004302144629716736
                        Case 2
                            AFTGetPropertyResults = (LU - (Quality * (LU - VU))) * 0.0004302144629716736
                    End Select
                End If

            Case enumPropertyType.atpDEntropy '6

                If IsLDB = True Then
                    AFTGetPropertyResults = LS * 0.0002390080349842631
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = LS * 0.0002390080349842631
                        Case 1, 4, 6
                            AFTGetPropertyResults = VS * 0.0002390080349842631
                        Case -3
                            AFTGetPropertyResults = VS * 0.0002390080349842631
                        Case 2
                            AFTGetPropertyResults = (LS - (Quality * (LS - VS))) * 0.0002390080349842631
                    End Select
                End If

            Case enumPropertyType.atpDQuality '8

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = 0
                        Case 1, 4, 6
                            AFTGetPropertyResults = 100
                        Case -3
                            AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                        Case 2
                            AFTGetPropertyResults = ((Quality * 100))
                    End Select
                End If

            Case enumPropertyType.atpDSatVapPressure '23

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    Select Case Phase
                        Case 0, 1, 2, 3, 4, 6
                            AFTGetPropertyResults = PSat * 0.0001450377
                        Case -3, 5
                            AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                    End Select
                End If

            Case enumPropertyType.atpDCompressibilityFactor '19

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    Select Case Phase
                        Case 0, 2, 3, 5
                            AFTGetPropertyResults = Z
                        Case -3, 1, 4, 6
                            AFTGetPropertyResults = Z
                    End Select
                End If

            Case enumPropertyType.atpDCp '14

                If IsLDB = True Then
                    AFTGetPropertyResults = CP * 0.0002390080349842631
                    ' The reduced data path may leave CP at 0, and then the liquid LCP is reported
                    ' instead.
                    If CP = 0 And LCP > 0 Then
                        AFTGetPropertyResults = LCP * 0.0002390080349842631
                    End If
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = LCP * 0.0002390080349842631
                        Case 1, 4, 6
                            AFTGetPropertyResults = VCP * 0.0002390080349842631
                        Case -3
                            AFTGetPropertyResults = VCP * 0.0002390080349842631
                        Case 2
                            AFTGetPropertyResults = (LCP - (Quality * (LCP - VCP))) * 0.0002390080349842631
                    End Select
                End If

            Case enumPropertyType.atpDCv '15

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = LCV * 0.0002390080349842631
                        Case 1, 4, 6
                            AFTGetPropertyResults = VCV * 0.0002390080349842631
                        Case -3
                            AFTGetPropertyResults = VCV * 0.0002390080349842631
                        Case 2
                            AFTGetPropertyResults = (LCV - (Quality * (LCV - VCV))) * 0.0002390080349842631
                    End Select
                End If

            Case enumPropertyType.atpDViscosity '13

                If IsLDB = True Then
                    AFTGetPropertyResults = LMU * 0.6719690688969898
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = LMU * 0.6719690688969898
                        Case 1, 4, 6
                            AFTGetPropertyResults = VMU * 0.6719690688969898
                        Case -3
                            ' For code -3 the vapour value is preferred. The liquid value is the
                            ' fallback, and if both are nonpositive the result is -999.
                            If VMU > 0 Then
                                AFTGetPropertyResults = VMU * 0.6719690688969898
                            ElseIf LMU > 0 Then
                                AFTGetPropertyResults = LMU * 0.6719690688969898
                            End If
                        Case 2
                            AFTGetPropertyResults = (LMU - (Quality * (LMU - VMU))) * 0.6719690688969898
                    End Select
                End If

            Case enumPropertyType.atpDThermalConductivity '12
                If IsLDB = True Then
                    AFTGetPropertyResults = LK * 0.5781760768583655
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = LK * 0.5781760768583655
                        Case 1, 4, 6
                            AFTGetPropertyResults = VK * 0.5781760768583655
                        Case -3
                            If VK > 0 Then
                                AFTGetPropertyResults = VK * 0.5781760768583655
                            ElseIf LK > 0 Then
                                AFTGetPropertyResults = LK * 0.5781760768583655
                            End If
                        Case 2
                            'Saturated line
                            AFTGetPropertyResults = (LK - (Quality * (LK - VK))) * 0.5781760768583655
                    End Select
                End If

            Case enumPropertyType.atpDSoundVelocity '16

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    Select Case Phase
                        Case 2
                            AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                        Case Else
                            AFTGetPropertyResults = SonicVelocity * 3.28084
                    End Select
                End If

            Case enumPropertyType.atpDKappa '17

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    Select Case Phase
                        Case 0, 2, 3, 5
                            AFTGetPropertyResults = GammaCoefficient
                        Case -3, 1, 4, 6
                            AFTGetPropertyResults = GammaCoefficient
                    End Select
                End If

            Case enumPropertyType.atpDBulkModulus '21

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    Select Case Phase
                        Case 2
                            AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                        Case Else
                            AFTGetPropertyResults = BulkModulus * 0.0001450377
                    End Select
                End If

            Case enumPropertyType.atpDSpecificGravity '27

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    Select Case Phase
                        Case 0, 3, 5 'Liquid
                            AFTGetPropertyResults = SG * 1000
                        Case -3, 1, 4, 6
                            AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                        Case 2
                            AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                    End Select
                End If

            Case enumPropertyType.atpDPrandtlNumber '28

                If IsLDB = True Then
                    AFTGetPropertyResults = LBE / 1.8
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = LBE / 1.8
                        Case 1, 4, 6
                            AFTGetPropertyResults = VBE / 1.8
                        Case -3
                            AFTGetPropertyResults = VBE / 1.8
                        Case 2
                            AFTGetPropertyResults = ((LBE - (Quality * (LBE - VBE))) / 1.8)
                    End Select
                End If

            Case enumPropertyType.atpDPrdl_therm '18

                If IsLDB = True Then
                    AFTGetPropertyResults = (LMU * LCP / LK)
                Else
                    Select Case Phase
                        Case 0, 3, 5
                            AFTGetPropertyResults = (LMU * LCP / LK)
                        Case 1, 4, 6
                            AFTGetPropertyResults = (VMU * VCP / VK)
                        Case -3
                            AFTGetPropertyResults = VMU * VCP / VK
                        Case 2
                            AFTGetPropertyResults = ((LMU * LCP / LK) - (Quality * ((LMU * LCP / LK) - (VMU * VCP / VK))))
                    End Select
                End If

            Case enumPropertyType.atpDMolecularWeight '29

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    AFTGetPropertyResults = MW
                End If

            Case enumPropertyType.atpDCriticalPressure '30

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    AFTGetPropertyResults = PC * 0.0001450377
                End If

            Case enumPropertyType.atpDCriticalTemperature '31

                AFTGetPropertyResults = TC * 1.8

            Case enumPropertyType.atpDCriticalViscosity '20

                If IsLDB = True Then
                    AFTGetPropertyResults = LMU * LV * 1000000
                Else
                    Select Case Phase
                        Case 0, 3, 5 'Liquid
                            AFTGetPropertyResults = LMU * LV * 1000000
                        Case 1, 4, 6
                            AFTGetPropertyResults = VMU * VV * 1000000
                        Case -3
                            AFTGetPropertyResults = VMU * VV * 1000000
                        Case 2
                            AFTGetPropertyResults = ((LMU * LV) - (Quality * ((LMU * LV) - (VMU * VV)))) * 1000000
                    End Select
                End If

            Case enumPropertyType.atpDDegreesSuperheat '26

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    ' TSATCALC works from the current module PR and overwrites TR, IG1..IG4 and x
                    ' before the superheat is formed.
                    TSATCALC()
                    Select Case Phase
                        Case 0, 1, 2, 3, 4, 5
                            AFTGetPropertyResults = (T - TSat) * 1.8
                        Case -3, 6
                            AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                    End Select
                End If

            Case enumPropertyType.atpDSatVapTemp '22

                If IsLDB = True Then
                    AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                Else
                    ' As for the superheat, TSat comes from the current PR, and TR is rewritten.
                    TSATCALC()
                    Select Case Phase
                        Case 0, 1, 2, 3, 4, 5
                            AFTGetPropertyResults = TSat * 1.8
                        Case -3, 6
                            AFTGetPropertyResults = Common.GetSpecialOutputFlags(3, False)
                    End Select
                End If

        End Select

    End Function

    Public Sub AFTSetQuality(ByVal x As Single)
        Quality = x
    End Sub

    Friend Sub AFTInitializeMixture()

        'This Subroutine Reads Compound-independent Input Data For Mixtures
        'Initiate properties
        If ITRAP = 1 Then
            On Error GoTo L0
        End If

        ' Clearing the limits stops a failed setup from leaving the previous fluid's range in
        ' force.
        TMAX = 0.0#
        TMIN = 0.0#
        TC = 0.0#
        PMAX = 0.0#
        PMIN = 0.0#
        PC = 0.0#
        Quality = -1

        ' The component list is the first-level children of the first project-fluids tree node.
        ' Each child's Name gives IR, and its Tag gives the percentage.
        Dim node As TreeNode
        For i = 1 To 2
            PERTOT(i) = 0.0#
            For j = 1 To 10
                PER(i, j) = 0.0#
            Next j
        Next i

        'Component percents
        NumComponentsInMixture = MainForm.TVW_ProjectFluids.Nodes(0).Nodes.Count
        node = MainForm.TVW_ProjectFluids.Nodes(0)
        ' Tree children are indexed from 0 while the arrays start at 1; the arrays allow at most
        ' 10 components.
        For i = 1 To NumComponentsInMixture
            IRS(i) = Fluid.SysPropGetIR(node.Nodes(i - 1).Name)
            ' The same number goes into both rows; MixPerTotalize keeps the row that IWT selects
            ' and rebuilds the other.
            PER(1, i) = Common.CSingle(CStr(node.Nodes(i - 1).Tag), False, False)
            PER(2, i) = Common.CSingle(CStr(node.Nodes(i - 1).Tag), False, False)
        Next i

        IMAX = NumComponentsInMixture
        ' The basis selects which PER row MixPerTotalize normalizes first.
        IWT = GlobalMod.MixtureBasis

        ' The order matters. READ overwrites the single-compound fields once per component. MOLE
        ' fixes the fractions that every later rule weights with. LKCRIT sets the mixture TC, PC
        ' and MW that LIMITS and the vapour rules read.
        Call MixCalcREAD()
        Call MixCalcMOLE()
        Call MixCalcLKCRIT()
        Call MixCalcLIMITS()
        Call MixCalcVAPPROPCALC()
        ' The liquid tables exist only when MixCalcLIMITS found a liquid range. When IMXLIQ is 0,
        ' the sync is skipped, and the single-compound tables keep what the last MixCalcREAD pass
        ' left.
        If IMXLIQ = 1 Then
            Call MixCalcTABSETUP()
            Call MixCalcLIQPROPCALC()
            Call AFTSyncMixtureProperty()
        End If
        ' CalcParamsOnly = True recomputes R, OM and the blend weights from the mixture's MW, TC,
        ' PC and synced PVPS and LRHS, without reading any compound rows.
        Call PROPREAD(True) 'Set generic variables

        ' The zero point has to follow PROPREAD, because it needs R and the blend weights.
        Call ZEROPOINT() 'Compute thermodynamic functions used in other property calculations
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select

    End Sub

    Public Sub MixPerTotalize()
        'Totalizes PER(1,) and PER(2,) values, normalizes
        'the mixture percents and calculates the other basis.
        If ITRAP = 1 Then
            On Error GoTo L0
        End If

        JMAX = NumComponentsInMixture
        'IWT=1 means process mole % case.
        'IWT=2 means process weight % case.
        Select Case IWT
            Case 1
                'Totalize mole % and normalize to 1
                PERTOT(1) = 0.0#
                ' Row 1 is summed and scaled to sum to 1. A total of zero leaves both rows
                ' untouched, which avoids dividing by zero.
                For J = 1 To JMAX
                    PERTOT(1) = PERTOT(1) + PER(1, J)
                Next J
                If PERTOT(1) = 0.0# Then Exit Sub
                For K = 1 To JMAX
                    PER(1, K) = PER(1, K) / PERTOT(1)
                Next K
                PERTOT(1) = 1.0#
                For K = 1 To JMAX
                    ' Row 2 is row 1 divided by the component weight and then renormalized.
                    ' Example: row 1 = 0.5 and 0.5 with MWMIX = 10 and 40 gives 0.05 and 0.0125,
                    ' then 0.8 and 0.2. A component with MWMIX = 0 keeps its old row-2 value.
                    If MWMIX(K) <> 0.0# Then PER(2, K) = PER(1, K) / MWMIX(K)
                Next K
                'Totalize and normalize second basis values
                'such that PERTOT(2)=1
                PERTOT(2) = 0.0#
                For J = 1 To JMAX
                    PERTOT(2) = PERTOT(2) + PER(2, J)
                Next J
                For K = 1 To JMAX
                    PER(2, K) = PER(2, K) / PERTOT(2)
                Next K
                PERTOT(2) = 1.0#
                Exit Sub
            Case 2

                'Totalize weight % and normalize to 1
                PERTOT(2) = 0.0#
                ' Case 2 runs in the reverse direction: row 2 is normalized first.
                For J = 1 To JMAX
                    PERTOT(2) = PERTOT(2) + PER(2, J)
                Next J
                If PERTOT(2) = 0.0# Then Exit Sub
                For K = 1 To JMAX
                    PER(2, K) = PER(2, K) / PERTOT(2)
                Next K
                PERTOT(2) = 1.0#
                For K = 1 To JMAX
                    ' Row 1 is row 2 times the weight, renormalized. Example: 0.8 and 0.2 with
                    ' MWMIX = 10 and 40 gives 8 and 8, then 0.5 and 0.5, which reverses the first
                    ' case.
                    PER(1, K) = PER(2, K) * MWMIX(K)
                Next K
                'Totalize and renormalize such that PERTOT(1)=1
                PERTOT(1) = 0.0#
                For J = 1 To JMAX
                    PERTOT(1) = PERTOT(1) + PER(1, J)
                Next J
                For K = 1 To JMAX
                    PER(1, K) = PER(1, K) / PERTOT(1)
                Next K
                PERTOT(1) = 1.0#
                Exit Sub
            Case Else  'If neither 1 or 2 do nothing
                Exit Sub
        End Select
        Exit Sub
L0:
        Select Case x
            Case 3
                Exit Sub
            Case 4
                Resume
            Case 5
                Resume Next
        End Select

    End Sub

    Friend Function AFTLimitsOk(ByVal IsLDB As Boolean, ByVal Saturation As Boolean, ByRef ErrorMessage As String) As Boolean
        ' In EXE_Mode, errors in the checks are skipped.
        If EXE_Mode = True Then On Error Resume Next
        ErrorMessage = ""

        ' The reduced data path has no pressure range, so it is checked only against TMIN and TC.
        If IsLDB = True Then
            If T <= TMIN Then
                ErrorMessage = "Temperature is below minimum of " & CStr(TMIN * 1.8) & " Deg. R."
            ElseIf T > TC Then
                ErrorMessage = "Temperature is above maximum of " & CStr(TC * 1.8) & " Deg. R."
            End If
        Else
            ' Temperature must lie in (TMIN, TVMAX]. A saturated request also needs T <= TC. At
            ' most one temperature message is produced.
            If T <= TMIN Then
                ErrorMessage = "Temperature is below minimum of " & CStr(TMIN * 1.8) & " Deg. R."
            ElseIf T > TVMAX Then
                ErrorMessage = "Temperature is above maximum of " & CStr(TVMAX * 1.8) & " Deg. R."
            ElseIf T > TC And Saturation = True Then
                ErrorMessage = "Temperature is above critical temperature of " & CStr(TC * 1.8) & " Deg. R."
            End If

            ' Pressure must lie in (PMIN, PMAX], and P <= PC when saturated. Its message is
            ' appended after any temperature message.
            If P <= PMIN Then
                ErrorMessage = ErrorMessage & " Pressure is below minimum of " & CStr(PMIN * 0.0001450377) & " psia."
            ElseIf P > PMAX Then
                ErrorMessage = ErrorMessage & " Pressure is above maximum of " & CStr(PMAX * 0.0001450377) & " psia."
            ElseIf P > PC And Saturation = True Then
                ErrorMessage = ErrorMessage & " Pressure is above critical pressure of " & CStr(PC * 0.0001450377) & " psia."
            End If
        End If

        ' The result depends only on whether any message was produced.
        If Len(ErrorMessage) > 0 Then
            AFTLimitsOk = False
        Else
            AFTLimitsOk = True
        End If

    End Function

    Friend Sub AFTCalcSpecialProps(Optional ByVal Phase As Integer = 0, Optional ByVal IsLDB As Boolean = False)
        'Calculate the special property results:
        'gamma coefficient, bulk modulus and sonic velocity.
        'The pressure is offset on both sides of the current state and the
        'change of specific volume is used to approximate the derivative.
        'This should be called last as it recalculates the other properties.

        If IsLDB = True Or Phase = 2 Then 'No phase related properties
            ' No derivative is taken for the reduced path or for two-phase states, and all three
            ' outputs get the flag value.
            GammaCoefficient = Common.GetSpecialOutputFlags(3, False)
            SonicVelocity = Common.GetSpecialOutputFlags(3, False)
            BulkModulus = Common.GetSpecialOutputFlags(3, False)
        Else
            ' The internal pressure is saved because BulkModulus is built from it at the end. The
            ' probes below rewrite P.
            Dim Pressure As Single = P
            Dim Density As Single
            Dim Adjusted As Boolean

            ' The probe pressures are in psia and degrees R, the units Var1Calc takes.
            Dim PressureCheck As Single = AFTGetPropertyResults(enumPropertyType.atpDPressure, Phase, IsLDB)
            Dim SpecificVolumeCheck As Single
            Dim TemperatureCheck As Single = AFTGetPropertyResults(enumPropertyType.atpDTemperature, Phase, IsLDB)
            SpecificVolumeCheck = AFTGetPropertyResults(enumPropertyType.atpDSpecificVolume, Phase, IsLDB)
            ' The density is derived from the value returned as specific volume.
            Density = SpecificVolumeCheck / 0.06242796548856326
            Dim BoilingPressure As Single = AFTGetPropertyResults(enumPropertyType.atpDSatVapPressure, Phase, False)
            Dim UpperPressure As Single
            Dim LowePressure As Single
            Dim PressureOffset As Single
            Dim PressureThreshold As Single
            ' Below PSat the state is vapour, so the probes stay between PMIN and PSat, starting
            ' at an offset of 0.01 psia and asking for a 1% volume change. Above PSat they stay
            ' between PSat and PMAX, starting at 1 psia and asking for 0.2%.
            If (PressureCheck < BoilingPressure) Then
                'Going along gas coexistence curve
                LowePressure = (PMIN * 0.0001450377#)
                UpperPressure = BoilingPressure
                PressureOffset = 0.01
                PressureThreshold = 0.01
            Else
                'Going along liquid coexistence curve
                LowePressure = BoilingPressure
                UpperPressure = (PMAX * 0.0001450377)
                PressureOffset = 1
                PressureThreshold = 0.002
            End If

            Dim UpperSpecificVolume As Single
            Dim LowerSpecificVolume As Single
            Dim validCheck As Integer

            Adjusted = False
            ' delta is the width of the allowed pressure window, and OffDelta is the margin kept
            ' from its ends.
            Dim delta = (UpperPressure - LowePressure)
            Dim OffDelta As Single = 0.01

            Dim TopPressureIntv As Single
            Dim LowerPressureIntv As Single
            ' Up to 11 tries double the offset, so the step grows from the start value to 1024
            ' times it. The loop stops at the first pair whose relative volume change meets the
            ' threshold.
            For i = 0 To 10
                TopPressureIntv = PressureCheck + PressureOffset
                LowerPressureIntv = PressureCheck - PressureOffset
                ' An offset wider than the whole window uses the window minus the margins and ends
                ' the search after this try.
                If (PressureOffset > delta) Then
                    LowerPressureIntv = LowePressure + OffDelta
                    TopPressureIntv = UpperPressure - OffDelta
                    Adjusted = True
                End If
                ' A pair that would cross a window end is slid inward, keeping its width of twice
                ' the offset.
                If (LowerPressureIntv < LowePressure) Then
                    LowerPressureIntv = LowePressure + OffDelta
                    TopPressureIntv = LowerPressureIntv + (2 * PressureOffset)
                End If
                If (TopPressureIntv > UpperPressure) Then
                    TopPressureIntv = UpperPressure - OffDelta
                    LowerPressureIntv = TopPressureIntv - (2 * PressureOffset)
                End If

                ' Quality is cleared so that the flags query returns a single-phase code, which
                ' then picks the liquid or vapour volume of each probe.
                Call AFTSetQuality(-1)
                ' Each Var1Calc overwrites the whole module state, which is why the original state
                ' is recalculated before Cp and Cv are read.
                Call Var1Calc(TopPressureIntv, TemperatureCheck)
                validCheck = AFTGetPropertyResults(enumPropertyType.atpDCalculationFlags, 0, False)
                UpperSpecificVolume = AFTGetPropertyResults(enumPropertyType.atpDSpecificVolume, validCheck, IsLDB)
                Call AFTSetQuality(-1)
                Call Var1Calc(LowerPressureIntv, TemperatureCheck)
                validCheck = AFTGetPropertyResults(enumPropertyType.atpDCalculationFlags, 0, False)
                LowerSpecificVolume = AFTGetPropertyResults(enumPropertyType.atpDSpecificVolume, validCheck, IsLDB)

                'Make sure a fair threshold has been met.
                If ((UpperSpecificVolume - LowerSpecificVolume) / UpperSpecificVolume) >= PressureThreshold Or Adjusted = True Then Exit For

                PressureOffset = 2 * PressureOffset
            Next

            ' The final pair is kept for the difference quotient.
            UpperPressure = TopPressureIntv
            LowePressure = LowerPressureIntv

            'Reset to the original state
            Call Var1Calc(PressureCheck, TemperatureCheck)

            ' GammaCoefficient = (v / p) * dp/dv * Cp / Cv, with dp/dv taken from the two probes.
            ' The Cp and Cv come from the restored original state.
            GammaCoefficient = SpecificVolumeCheck / PressureCheck _
            * (UpperPressure - LowePressure) / (UpperSpecificVolume - LowerSpecificVolume) _
            * AFTGetPropertyResults(enumPropertyType.atpDCp, Phase, IsLDB) / AFTGetPropertyResults(enumPropertyType.atpDCv, Phase, IsLDB)

            ' BulkModulus uses the internal pressure saved at entry. SonicVelocity is the square
            ' root of BulkModulus over the derived density.
            BulkModulus = GammaCoefficient * Pressure
            SonicVelocity = Math.Sqrt(BulkModulus / Density)

        End If
    End Sub

    Private Sub AFTDebug_WriteFileToText(ByVal fileName As String, ByVal recordLength As Integer, Optional ByVal valsInRow As Integer = 1)
        'Accepts a binary file (.brf or .dtr) and writes the contents to a .txt file that has the same name, with an additional extension .txt
        'Optional Param: specify number of values to write in each row.

        Dim theFile As Integer = FreeFile()
        ' Records are read in binary mode with the given record length, and each FileGet reads one
        ' Single.
        FileOpen(theFile, DataPath & fileName, OpenMode.Binary, OpenAccess.Read, OpenShare.LockWrite, recordLength)

        Dim RowData As New List(Of String)
        Dim TotalData As New List(Of List(Of String))
        Dim Data As Single

        ' Values are grouped into rows of valsInRow, and a row is written only once it is full, so
        ' leftover values at the end are not written.
        While EOF(theFile) = False
            FileGet(theFile, Data)
            RowData.Add(Data.ToString)
            If RowData.Count >= valsInRow Then
                TotalData.Add(RowData)
                RowData = New List(Of String)()
            End If
        End While
        FileClose(theFile)

        ' The text file goes to fileName plus .txt relative to the current directory, not
        ' DataPath.
        Using file As StreamWriter = New StreamWriter(fileName & ".txt")
            For Each line In TotalData
                file.WriteLine(String.Join(",", line))
            Next
        End Using
    End Sub

    Public Sub AFTSyncMixtureProperty()
        'Moves the mixture values to the corresponding single compound variables so that
        'the mixture calculations use the mixture constants.
        For i = 1 To 11
            ' Ten tables are replaced; SGS, LHS and LSS keep their previous contents.
            LCPS(i) = MXLCPF(i)
            LMUS(i) = MXLMUF(i)
            LRHS(i) = MXLRHF(i)
            LKS(i) = MXLKF(i)
            VKS(i) = MXVKF(i)
            VMUS(i) = MXVMUF(i)
            PVPS(i) = MXPVPF(i)
            CP0S(i) = MXCP0F(i)
            H0S(i) = MXH0F(i)
            S0S(i) = MXS0F(i)
        Next
    End Sub

    Public Sub PTLIM1()
        'Sets P and T limits for organic fluids.
        TVMAX = 1300.0#
        ' The vapour limit is 1300 K unless TC is higher.
        TLMAX = TC
        If TLMAX > TVMAX Then TVMAX = TLMAX
        ' The pressure ceiling is 20 times the critical pressure.
        PMAX = 20 * PC
        TMIN = TLO
        ' T is moved to TLO to sample PSat there, and the caller's T is not restored.
        T = TLO
        If T < TC Then TLIQTAB()
        PSATCALC()
        ' PMIN is the vapour pressure at TLO, capped at 100 internal pressure units.
        PMIN = PSat
        If PMIN > 100.0# Then
            PMIN = 100.0#
        End If
    End Sub

    Public Sub PTLIM2()
        'Sets P and T limits for electrolyte data
        TMAX = THI
        ' Only the temperature range is set; the pressure limits stay as AFTInitialize cleared
        ' them.
        TMIN = TLO
    End Sub

    Public Sub PTLIM3()
        'Set P and T limits for polar substances
        TVMAX = 1300.0#
        ' Unlike PTLIM1, the liquid limit here is THI rather than TC.
        TLMAX = THI
        If TVMAX < TLMAX Then TVMAX = TLMAX
        PMAX = 20 * PC
        TMIN = TLO
        T = TLO
        If T < TC Then TLIQTAB()
        PSATCALC()
        PMIN = PSat
        If PMIN > 100.0# Then PMIN = 100.0#
    End Sub

    Public Sub PROPMIXREAD()
        'Reads the critical constants used later by the vapor viscosity
        'and conductivity calculations.
        ' CP21 is read on first use, by a polar fluid (category 16), the only kind that needs it;
        ' a database without such fluids need not hold the file.
        If Not TorneviaFileData.ContainsKey("CP21.DTR") Then
            ' The table is added to the same dictionary, so later calls reuse it.
            TorneviaFileData.Add("CP21.DTR", ReadDataFile("CP21.DTR", 4, GetType(Single)))
        End If
        Dim Data = TorneviaFileData("CP21.DTR")
        ' CP21 rows hold 20 values, and the row number is IR - IC16. Example: IR = IC16 + 2 gives
        ' I1 = 20, so TCVMU = Data(25).
        I1 = 20 * ((IR - IC16) - 1)
        TCVMU = Data(I1 + 5)
        PCVMU = Data(I1 + 6)
        VCVMU = Data(I1 + 7)
        ZCVMU = Data(I1 + 8)
        TCVK = Data(I1 + 9)
        PCVK = Data(I1 + 10)
        VCVK = Data(I1 + 11)
        ZCVK = Data(I1 + 12)
    End Sub

    Public Sub TVAPTAB()
        'Computes index for interpolation between constants for 50 K to 1300 K
        'at intervals of DTAB
        TA = 50.0#
        ' DTAB = 125 K, so the nodes sit at 50, 175, 300, ..., 1300 K.
        DTAB = (1300 - TA) / 10
        ' Example: T = 300 gives DUM = 3, so IGG2 = 3, DEL = 0, GG2 = 1 and the other weights 0,
        ' which returns the node value exactly.
        DUM = 1 + (T - TA) / DTAB
        IGG2 = Int(DUM)
        DEL = DUM - IGG2
        ' Pegging to 2..9 keeps IGG4 at most 11; outside 175..1175 K the cubic extrapolates from
        ' the end nodes.
        If IGG2 > 9 Then IGG2 = 9
        If IGG2 < 2 Then IGG2 = 2
        DEL = DUM - IGG2
        IGG1 = IGG2 - 1
        IGG3 = IGG2 + 1
        IGG4 = IGG3 + 1
        DEL2 = DEL * DEL
        DEL3 = DEL2 * DEL
        GG1 = (-2 * DEL + 3 * DEL2 - DEL3) / 6
        GG2 = (6 - 3 * DEL - 6 * DEL2 + 3 * DEL3) / 6
        GG3 = (6 * DEL + 3 * DEL2 - 3 * DEL3) / 6
        GG4 = (DEL3 - DEL) / 6
        'Also Compute Derivatives
        DGG1 = (-2 + 6 * DEL - 3 * DEL2) / (6 * DTAB)
        ' The derivatives are per kelvin, because each is divided by DTAB.
        DGG2 = (-3 - 12 * DEL + 9 * DEL2) / (6 * DTAB)
        DGG3 = (6 + 6 * DEL - 9 * DEL2) / (6 * DTAB)
        DGG4 = (3 * DEL2 - 1) / (6 * DTAB)
    End Sub

    Public Sub S2NULLPROPS()
        'Empty the display flags of properties 7 to 21
        For i = 7 To 21
            ' Both phase columns are cleared for cells 7 to 21.
            For j = 1 To 2
                IXV1(j, i) = 0
            Next
        Next
    End Sub

    Public Sub PHASEFORM()
        'Sets the phase flag: JPH=2 if T>TC or vapor, JPH=1 for compressed liquid,
        'and flags that PVP needs to be displayed.
        IXV1(1, 8) = 0
        ' Above TC the state is always treated as vapour, with no PSat comparison.
        If T > TC Then
            JPH = 2
            IXV1(1, 8) = 1
            Exit Sub
        End If
        ' TSat is set to T and then left unused here. PSATCALC resets the liquid nodes to T.
        TSat = T
        PSATCALC()
        ' A pressure exactly at PSat counts as vapour.
        If P > PSat Then
            JPH = 1 '(compressed liquid)
        Else
            JPH = 2 '(vapor)
        End If
        ' Cell 8 is shown in both branches.
        IXV1(1, 8) = 1
    End Sub

    Public Sub S2CALCSAT()
        'Saturated case: both liquid and vapor saturation properties
        'are calculated.

        '1.) Saturated liquid props
        TR = T / TC
        ' The liquid side is evaluated at PSat, because the state lies on the saturation line.
        PR = PSat / PC
        JSAT = 2
        JPH = 1
        ' CRITCHECK sets the flags that suppress heat capacities at the critical point.
        Call CRITCHECK()
        Call EOS()
        ' V, BE, Z, CP, CV, H, U and s are copied out before the vapour EOS overwrites them.
        ESLV = V
        ESLBE = BE
        ESLZ = Z
        ESLCP = CP
        ESLCV = CV
        ESLH = H
        ESLU = U
        ESLS = s
        ' TLIQTAB must run again, because the saturated EOS branch replaced IG1..IG4 with
        ' saturation-line nodes.
        TLIQTAB()
        LRHCALC()
        LMUCALC()
        LCPCALC()
        LKCALC()
        SGCALC()
        ' The liquid volume comes from the density correlation, not from the EOS.
        LV = 1 / LRH
        Call LVFORM()
        LBE = ESLBE
        Call LBEFORM()
        LZ = ESLZ
        Call LZFORM()
        ' LCV keeps the EOS ratio of CP to CV applied to the correlation LCP.
        LGA = ESLCP / ESLCV
        LCV = LCP / LGA
        Call LCPFORM()
        LH = ESLH
        LS = ESLS
        LU = ESLU
        Call LTHERMALFORM()
        Call LMUFORM()
        Call LKFORM()
        Call LPRLFORM()
        Call PVPFORM()
        Call SGFORM()
        '2.) Saturated vapor props
        TR = T / TC
        ' The vapour side uses P / PC. For a saturated state Var1Calc has set either P = PSat or T
        ' = TSat, so the two sides match.
        PR = P / PC
        JSAT = 2
        JPH = 2
        Call EOS()
        ESVV = V
        ESVBE = BE
        ESVZ = Z
        ESVCP = CP
        ESVCV = CV
        ESVH = H
        ESVU = U
        ESVS = s
        ' VKCALC must follow the vapour EOS, because it reads the V that EOS just set.
        VMUCALC()
        VKCALC()
        VV = ESVV
        Call VVFORM()
        VBE = ESVBE
        Call VBEFORM()
        VZ = ESVZ
        Call VZFORM()
        VCP = ESVCP
        VCV = ESVCV
        VGA = VCP / VCV
        Call VCPFORM()
        VH = ESVH
        VU = ESVU
        VS = ESVS
        Call VTHERMALFORM()
        Call VMUFORM()
        Call VKFORM()
        Call VPRLFORM()
        ' The latent heat is the vapour minus the liquid enthalpy at the same T.
        LAM = VH - LH
        Call LAMFORM()
    End Sub

    Public Sub S2CALCNONSAT()
        'Property display for the general (non-saturated) case.
        'JPH=2 is the vapor case, otherwise the liquid case.

        If JPH = 2 Then
            Call S2CALCNONSATVAP()
        Else
            Call S2CALCNONSATLIQ()
        End If
    End Sub

    Public Sub S2CALCNONSATLIQ()
        'Liquid properties for the non-saturated case.

        If JLST = 0 Then
            'No liquid data
            S2NOLIQWARN()
            ' Without liquid data every liquid cell is marked not available, and no EOS is run.
            Exit Sub
        End If

        TR = T / TC
        PR = P / PC
        ' The critical check uses the actual pressure, before PR is moved to PSat.
        Call CRITCHECK()
        '1.) Saturated values at PSAT
        TR = T / TC
        ' The first EOS pass at PSat gives the baseline for the pressure corrections below.
        PR = PSat / PC
        JSAT = 1
        JPH = 1
        PRSAT = PR
        ' JSAT = 1 with PR at PSat takes the table branches of EOS, not the saturated-line ones.
        Call EOS()
        ESLVSAT = V
        ESLBESAT = BE
        ESLZSAT = Z
        ESLCPSAT = CP
        ESLCVSAT = CV
        ESLHSAT = H
        ESLUSAT = U
        ESLSSAT = s
        '2.) Values at P
        TR = T / TC
        PR = P / PC
        JSAT = 1
        JPH = 1
        Call EOS()
        ESLV = V
        ESLBE = BE
        ESLZ = Z
        ESLCP = CP
        ESLCV = CV
        ESLH = H
        ESLU = U
        ESLS = s
        ' TLIQTAB is repeated because the EOS branches can replace IG1..IG4.
        TLIQTAB()
        LRHCALC()
        LCPCALC()
        LMUCALC()
        LKCALC()
        SGCALC()
        LV = 1 / LRH
        ' The correlation volume is at saturation, and it is reduced by the EOS compression from
        ' PSat to P when that compression is positive. Example: EOS volumes of 1.00e-3 at PSat and
        ' 0.98e-3 at P reduce LV by 0.02e-3.
        DUM = ESLVSAT - ESLV
        If DUM > 0.0# Then LV = LV - DUM
        Call LVFORM()
        LBE = ESLBE
        Call LBEFORM()
        ' LZ is recomputed from the corrected volume instead of taken from the EOS.
        LZ = P * LV * MW / (R0 * T)
        Call LZFORM()
        ' Below 50 K the heat capacity keeps its correlation value.
        If T < 50.0# Then GoTo LSVNON1

        ' LCP is shifted by the EOS change in CP between PSat and P.
        LCP = LCP - ESLCPSAT + ESLCP

LSVNON1:
        LGA = ESLCP / ESLCV
        LCV = LCP / LGA
        Call LCPFORM()
        LH = ESLH
        LS = ESLS
        LU = ESLU
        Call LTHERMALFORM()
        Call LMUFORM()
        Call LKFORM()
        Call LPRLFORM()
        Call PVPFORM()
        Call SGFORM()
    End Sub

    Public Sub S2CALCNONSATVAP()
        'Vapor properties for the non-saturated case, used for both
        'the supercritical fluid and the superheated cases.
        TR = T / TC
        PR = P / PC
        JSAT = 1
        JPH = 2
        ' A single EOS pass gives the vapour; superheated and supercritical states share this
        ' path.
        Call CRITCHECK()
        Call EOS()
        ESVV = V
        ESVBE = BE
        ESVZ = Z
        ESVCP = CP
        ESVCV = CV
        ESVH = H
        ESVU = U
        ESVS = s
        'Get other vapor properties
        VMUCALC()
        ' VKCALC depends on the V that EOS has just set, and on CV0 from CP0CALC.
        VKCALC()
        VV = ESVV
        Call VVFORM()
        VBE = ESVBE
        Call VBEFORM()
        VZ = ESVZ
        Call VZFORM()
        VCP = ESVCP
        VCV = ESVCV
        VGA = VCP / VCV
        Call VCPFORM()
        VH = ESVH
        VU = ESVU
        VS = ESVS
        Call VTHERMALFORM()
        Call VMUFORM()
        Call VKFORM()
        Call PVPFORM()
        Call VPRLFORM()
    End Sub

    Public Sub S2NOLIQWARN()
        'Flags the liquid properties as not available.
        S2NALIQPROPS()
    End Sub

    Public Sub S2NALIQPROPS()
        ' Marking the liquid cells 2 shows them as not available rather than hiding them.
        For i = 7 To 21
            IXV1(1, i) = 2
        Next i
    End Sub

    Public Sub LVFORM()
        'Sets value and FORMATS for LV and writes in cell ch(1,9).
        XSV1(1, 9) = LV / KU(4, IU(4))
        ' FORMATS reads DM and changes it, so DM is loaded just before each call. The unit factor
        ' group 4 is shared with VV.
        DM = XSV1(1, 9)
        Call FORMATS()
        JFV1(1, 9) = JFM
        IXV1(1, 9) = 1
    End Sub

    Public Sub LBEFORM()
        'Sets value and FORMATS for LBE and writes in cell ch(1,10).
        XSV1(1, 10) = LBE / KU(11, IU(11))
        DM = XSV1(1, 10)
        Call FORMATS()
        JFV1(1, 10) = JFM
        IXV1(1, 10) = 1
    End Sub

    Public Sub LZFORM()
        'Sets value and FORMATS for LZ and writes in cell ch(1,11).
        XSV1(1, 11) = LZ
        DM = XSV1(1, 11)
        Call FORMATS()
        JFV1(1, 11) = JFM
        IXV1(1, 11) = 1
    End Sub

    Public Sub LCPFORM()
        'Sets values and FORMATS for the liquid CP and CV
        'and writes in cells ch(1,12) and ch(1,13).
        If ILCRIT = 1 Then
            ' At the critical point both heat capacity cells are marked not available.
            IXV1(1, 12) = 2
            IXV1(1, 13) = 2
            Exit Sub
        End If
        XSV1(1, 12) = LCP / KU(7, IU(7))
        DM = XSV1(1, 12)
        Call FORMATS()
        JFV1(1, 12) = JFM
        IXV1(1, 12) = 1
        ' Below 50 K only CV is withheld; CP is still shown.
        If T < 50.0# Then GoTo LSVCP1

        XSV1(1, 13) = LCV / KU(7, IU(7))
        DM = XSV1(1, 13)
        Call FORMATS()
        JFV1(1, 13) = JFM
        IXV1(1, 13) = 1
        Exit Sub
LSVCP1:   'Not available at low (<50 K) temperatures
        IXV1(1, 13) = 2
    End Sub

    Public Sub LTHERMALFORM()
        'Sets values and FORMATS for LH, LU and LS
        'and writes in cells ch(1,14), ch(1,15) and ch(1,17).
        If T < 50.0# Then GoTo LSVTHERM1
        '1.) Get LH.
        XSV1(1, 14) = LH / KU(9, IU(9))
        DM = XSV1(1, 14)
        Call FORMATS()
        JFV1(1, 14) = JFM
        IXV1(1, 14) = 1
        '2.) Get LU.
        XSV1(1, 15) = LU / KU(9, IU(9))
        DM = XSV1(1, 15)
        Call FORMATS()
        JFV1(1, 15) = JFM
        IXV1(1, 15) = 1
        '3.) Get LS.
        XSV1(1, 17) = LS / KU(10, IU(10))
        DM = XSV1(1, 17)
        Call FORMATS()
        JFV1(1, 17) = JFM
        IXV1(1, 17) = 1
        Exit Sub
' Below 50 K all three thermal cells are marked not available.
LSVTHERM1:
        IXV1(1, 14) = 2
        IXV1(1, 17) = 2
        IXV1(1, 15) = 2
    End Sub

    Public Sub LMUFORM()
        'Sets value and FORMATS for LMU
        'and writes in cell ch(1,18)
        XSV1(1, 18) = LMU / KU(5, IU(5))
        DM = XSV1(1, 18)
        Call FORMATS()
        JFV1(1, 18) = JFM
        IXV1(1, 18) = 1
    End Sub

    Public Sub LKFORM()
        'Sets value and FORMATS for LK
        'and writes in cell ch(1,19)
        XSV1(1, 19) = LK / KU(6, IU(6))
        DM = XSV1(1, 19)
        Call FORMATS()
        JFV1(1, 19) = JFM
        IXV1(1, 19) = 1
    End Sub

    Public Sub LPRLFORM()
        'Prandtl Number
        'Sets value and FORMATS for LPRL and writes in cell ch(1,20).
        If ILCRIT = 1 Then
            ' The Prandtl number is withheld at the critical point, where LCP is not recomputed.
            IXV1(1, 20) = 2
            Exit Sub
        End If
        ' LPRL = LCP * LMU / LK has no unit factor applied.
        LPRL = LCP * LMU / LK
        XSV1(1, 20) = LPRL
        DM = XSV1(1, 20)
        Call FORMATS()
        JFV1(1, 20) = JFM
        IXV1(1, 20) = 1
    End Sub

    Public Sub PVPFORM()
        'Sets value, PCON and FORMATS for PVP
        'and writes in cells ch(1,7) and ch(2,7).
        If T > TC Then
            ' Above TC the vapour-pressure cells are hidden (flag 0), not marked unavailable.
            IXV1(1, 7) = 0
            IXV1(2, 7) = 0
            Exit Sub
        End If
        ' The PCON offset is added after dividing by the unit factor, and the same value fills
        ' both phase columns.
        XSV1(1, 7) = PSat / KU(2, IU(2)) + PCON(IU(2))
        XSV1(2, 7) = XSV1(1, 7)
        DM = XSV1(1, 7)
        Call FORMATS()
        JFV1(1, 7) = JFM
        JFV1(2, 7) = JFV1(1, 7)
        IXV1(1, 7) = 1
        IXV1(2, 7) = 1
    End Sub

    Public Sub LAMFORM()
        'Sets value and FORMATS for LAM and writes in cell ch(2,16).
        If T < 50.0# Then GoTo LSVLAM

        ' The latent heat is divided by the unit factor of group 8; below 50 K the cell is marked
        ' unavailable.
        XSV1(2, 16) = LAM / KU(8, IU(8))
        DM = XSV1(2, 16)
        Call FORMATS()
        JFV1(2, 16) = JFM
        IXV1(2, 16) = 1
        Exit Sub
LSVLAM:
        IXV1(2, 16) = 2
    End Sub

    Public Sub SGFORM()
        'Sets value and FORMATS for SG
        'and writes in cell ch(1,21)
        XSV1(1, 21) = SG / KU(12, IU(12))
        DM = XSV1(1, 21)
        Call FORMATS()
        JFV1(1, 21) = JFM
        IXV1(1, 21) = 1
    End Sub

    Public Sub VVFORM()
        ' This follows the LVFORM pattern for the vapour column.
        XSV1(2, 9) = VV / KU(4, IU(4))
        DM = XSV1(2, 9)
        Call FORMATS()
        JFV1(2, 9) = JFM
        IXV1(2, 9) = 1
    End Sub

    Public Sub VBEFORM()
        'Sets value and FORMATS for VBE and writes in cell ch(2,10).
        XSV1(2, 10) = VBE / KU(11, IU(11))
        DM = XSV1(2, 10)
        Call FORMATS()
        JFV1(2, 10) = JFM
        IXV1(2, 10) = 1
    End Sub

    Public Sub VZFORM()
        ' Z is written without any unit division.
        XSV1(2, 11) = VZ
        DM = XSV1(2, 11)
        Call FORMATS()
        JFV1(2, 11) = JFM
        IXV1(2, 11) = 1
    End Sub

    Public Sub VCPFORM()
        'Sets values and FORMATS for the vapor CP and CV,
        'writing in cells ch(2,12) and ch(2,13) respectively.
        If IVCRIT = 1 Then
            IXV1(2, 12) = 2
            IXV1(2, 13) = 2
            Exit Sub
        End If
        ' Below 50 K both vapour heat capacity cells are marked unavailable. Otherwise both are
        ' written before their flags are set.
        If T < 50.0# Then GoTo LSVCP3
        XSV1(2, 12) = VCP / KU(7, IU(7))
        DM = XSV1(2, 12)
        Call FORMATS()
        JFV1(2, 12) = JFM
        XSV1(2, 13) = VCV / KU(7, IU(7))
        DM = XSV1(2, 13)
        Call FORMATS()
        JFV1(2, 13) = JFM
        IXV1(2, 12) = 1
        IXV1(2, 13) = 1
        Exit Sub
LSVCP3:
        IXV1(2, 12) = 2
        IXV1(2, 13) = 2
    End Sub

    Public Sub VTHERMALFORM()
        'Sets values and FORMATS for VH, VU and VS
        'and writes in cells ch(2,14), ch(2,15) and ch(2,17).
        If T < 50.0# Then GoTo LSVTHERM3
        '1.) Get VH.
        XSV1(2, 14) = VH / KU(9, IU(9))
        DM = XSV1(2, 14)
        Call FORMATS()
        JFV1(2, 14) = JFM
        '2.) Get VU.
        XSV1(2, 15) = VU / KU(9, IU(9))
        DM = XSV1(2, 15)
        Call FORMATS()
        JFV1(2, 15) = JFM
        '3.) Get VS.
        XSV1(2, 17) = VS / KU(10, IU(10))
        DM = XSV1(2, 17)
        Call FORMATS()
        JFV1(2, 17) = JFM
        IXV1(2, 14) = 1
        IXV1(2, 15) = 1
        IXV1(2, 17) = 1
        Exit Sub
LSVTHERM3:
        IXV1(2, 14) = 2
        IXV1(2, 15) = 2
        IXV1(2, 17) = 2
    End Sub

    Public Sub VTHERMALSET()
        ' The flag value is taken from the shared field DUM, converted to Short, for cells 9 to 15
        ' and 17.
        For i = 9 To 15
            IXV1(2, i) = DUM
        Next i
        IXV1(2, 17) = DUM
    End Sub

    Public Sub VMUFORM()
        XSV1(2, 18) = VMU / KU(5, IU(5))
        DM = XSV1(2, 18)
        Call FORMATS()
        JFV1(2, 18) = JFM
        IXV1(2, 18) = 1
    End Sub

    Public Sub VKFORM()
        'Sets value and FORMATS for VK
        'and writes in cell ch(2,19)
        XSV1(2, 19) = VK / KU(6, IU(6))
        DM = XSV1(2, 19)
        Call FORMATS()
        JFV1(2, 19) = JFM
        IXV1(2, 19) = 1
    End Sub

    Public Sub VPRLFORM()
        'Prandtl Number
        'Sets value and FORMATS for VPRL and writes in cell ch(2,20).
        If IVCRIT = 1 Then
            IXV1(2, 20) = 2
            Exit Sub
        End If
        ' VPRL = VCP * VMU / VK, withheld near the critical point by the IVCRIT test above.
        VPRL = VCP * VMU / VK
        XSV1(2, 20) = VPRL
        DM = XSV1(2, 20)
        Call FORMATS()
        JFV1(2, 20) = JFM
        IXV1(2, 20) = 1
    End Sub

    Public Sub VMISSFORM()
        ' Vapour has no specific gravity cell. The latent heat cell is marked unavailable only in
        ' non-saturated mode.
        IXV1(2, 21) = 2
        If JSAT2 = 1 Then IXV1(2, 16) = 2
    End Sub

    Public Sub V1CWARNING()
    End Sub

    '(Liquid Property Variables for Variable Number 2)
    Public Sub Var2CalcVFORM()

        ' The weights come from the TLIQTAB call in Var2Calc. LRH is kept in the module field,
        ' because Var2CalcBEFORM divides by it.
        LRH = LRHS(IG1) * G1 + LRHS(IG2) * G2 + LRHS(IG3) * G3 + LRHS(IG4) * G4
        LV = 1 / LRH
        XSV2(2) = LV / KU(4, IU(4))
        DM = XSV2(2)
        Call FORMATS()
        JFV2(2) = JFM
        IXV2(2) = 1.0#
    End Sub

    Public Sub Var2CalcBEFORM()
        ' DUM is dLRH/dT from the DG weights, so LBE = -(1 / LRH) dLRH/dT. Example: a density
        ' falling 1% per kelvin gives LBE = 0.01.
        DUM = LRHS(IG1) * DG1 + LRHS(IG2) * DG2 + LRHS(IG3) * DG3 + LRHS(IG4) * DG4
        LBE = -DUM / LRH
        XSV2(3) = LBE / KU(11, IU(11))
        DM = XSV2(3)
        Call FORMATS()
        JFV2(3) = JFM
        IXV2(3) = 1.0#
    End Sub

    Public Sub Var2CalcCPFORM()
        LCP = LCPS(IG1) * G1 + LCPS(IG2) * G2 + LCPS(IG3) * G3 + LCPS(IG4) * G4
        ' The table holds LCP * (1 - TR), as in LCPCALC, but there is no critical check here.
        LCP = LCP / (1 - T / TC)
        XSV2(4) = LCP / KU(7, IU(7))
        DM = XSV2(4)
        Call FORMATS()
        JFV2(4) = JFM
        IXV2(4) = 1.0#
    End Sub

    Public Sub Var2CalcHFORM()
        ' LHS(1) was set to zero by PROPREAD2, so LH is zero at TLO.
        LH = LHS(IG1) * G1 + LHS(IG2) * G2 + LHS(IG3) * G3 + LHS(IG4) * G4
        XSV2(5) = LH / KU(9, IU(9))
        DM = XSV2(5)
        Call FORMATS()
        JFV2(5) = JFM
        IXV2(5) = 1.0#
    End Sub

    Public Sub Var2CalcSFORM()
        ' LSS(1) was likewise zeroed, so LS is zero at TLO.
        LS = LSS(IG1) * G1 + LSS(IG2) * G2 + LSS(IG3) * G3 + LSS(IG4) * G4
        XSV2(6) = LS / KU(10, IU(10))
        DM = XSV2(6)
        Call FORMATS()
        JFV2(6) = JFM
        IXV2(6) = 1.0#
    End Sub

    Public Sub Var2CalcMUFORM()
        ' This is the same two-node fit as in LMUCALC, without the pressure correction.
        DUM = 1 + (T - TLO) / DTREF
        I1 = Int(DUM)
        If I1 < 1 Then I1 = 1
        If I1 > 10 Then I1 = 10
        I2 = I1 + 1
        T1 = TLO + (I1 - 1) * DTREF
        T2 = T1 + DTREF
        B = (Log(LMUS(I1) / LMUS(I2))) / ((1 / T1) - (1 / T2))
        A = Log(LMUS(I1)) - (B / T1)
        LMU = Exp(A + B / T)
        XSV2(7) = LMU / KU(5, IU(5))
        DM = XSV2(7)
        Call FORMATS()
        JFV2(7) = JFM
        IXV2(7) = 1.0#
    End Sub

    Public Sub Var2CalcKFORM()
        ' This is the table value, without the pressure factor that LKCALC applies.
        LK = LKS(IG1) * G1 + LKS(IG2) * G2 + LKS(IG3) * G3 + LKS(IG4) * G4
        XSV2(8) = LK / KU(6, IU(6))
        DM = XSV2(8)
        Call FORMATS()
        JFV2(8) = JFM
        IXV2(8) = 1.0#
    End Sub

    Public Sub Var2CalcPRLFORM()
        ' This uses the LCP, LMU and LK set by the three routines before it in Var2Calc.
        LPRL = LCP * LMU / LK
        XSV2(9) = LPRL
        DM = XSV2(9)
        Call FORMATS()
        JFV2(9) = JFM
        IXV2(9) = 1.0#
    End Sub

    Public Sub Var2CalcTLOFORM()
        ' TLO is converted like any temperature, divided by the unit factor and shifted by TCON.
        XSV2(10) = TLO / KU(1, IU(1)) + TCON(IU(1))
        DM = XSV2(10)
        Call FORMATS()
        JFV2(10) = JFM
        IXV2(10) = 1.0#
    End Sub

    Public Sub Var2CalcTHIFORM()
        XSV2(11) = THI / KU(1, IU(1)) + TCON(IU(1))
        DM = XSV2(11)
        Call FORMATS()
        JFV2(11) = JFM
        IXV2(11) = 1.0#
    End Sub

    Public Sub ESTABLE()
        'Finds the i and j interval numbers for the Kessler tables.
        'NOTE: JNP and JNT must be preset to the number
        'of lines in each table.
        For i As Single = 1 To JNT
            ' ITab ends one below the first TTAB above TR. The loop counters are Single.
            If TR < TTAB(i) Then
                ITab = (i - 1)
                Exit For
            End If
        Next i
        ' JTAB is found the same way along PTAB.
        For j As Single = 1 To JNP
            If PR < PTAB(j) Then
                JTAB = (j - 1)
                Exit For
            End If
        Next j
        'Set IZERO and JZERO
        IZERO = ITab - 1
        ' The window starts one row before ITab, so TR lies between its second and third nodes.
        ' Example: TR between TTAB(5) and TTAB(6) gives ITab = 5 and IZERO = 4, so rows 4 to 7 are
        ' read. A start of zero is lifted to 1.
        If IZERO = 0.0# Then IZERO = 1.0#
        JZERO = JTAB - 1
        If JZERO = 0.0# Then JZERO = 1.0#
    End Sub

    Public Sub ESNONPROPS()
        'Combines the simple fluid and reference fluid Kessler results
        Select Case JPH
            ' The liquid blends reduced volumes and the vapour blends compressibilities, matching
            ' what the tables hold for each phase.
            Case 1
                VL = ES1 * V1L + ES2 * V2L
                ZL = VL * PR / TR
                ' V = R0 TC VR / (MW PC) turns the blended reduced volume into a specific volume.
                V = ((R0 * TC) * VL) / (MW * PC)
                Z = ZL
            Case 2
                ZV = ES1 * Z1V + ES2 * Z2V
                VV = ZV * TR / PR
                V = ((R0 * TC) * VV) / (MW * PC)
                Z = ZV
        End Select
        ' The departures are blended with the same weights as the volumes.
        DH = ES1 * DHS(1) + ES2 * DHS(2)
        DU = ES1 * DUS(1) + ES2 * DUS(2)
        DS = ES1 * DSS(1) + ES2 * DSS(2)
        DCV = ES1 * DCVS(1) + ES2 * DCVS(2)
        DCP = ES1 * DCPS(1) + ES2 * DCPS(2)
        EC = ES1 * ECS(1) + ES2 * ECS(2)
        Call ESALLPROPS()
    End Sub

    Public Sub ESPOLPROPS()
        'Combines the simple fluid, reference fluid and water results
        Select Case JPH
            Case 1
                ' This is the three-fluid version, with the water reference weighted by ES3.
                VL = ES1 * V1L + ES2 * V2L + ES3 * V3L
                ZL = VL * PR / TR
                V = ((R0 * TC) * VL) / (MW * PC)
                Z = ZL
            Case 2
                ZV = ES1 * Z1V + ES2 * Z2V + ES3 * Z3V
                VV = ZV * TR / PR
                V = ((R0 * TC) * VV) / (MW * PC)
                Z = ZV
        End Select
        ' Each departure array needs its third entry filled by WATER or WATER0 before this runs.
        DH = ES1 * DHS(1) + ES2 * DHS(2) + ES3 * DHS(3)
        DU = ES1 * DUS(1) + ES2 * DUS(2) + ES3 * DUS(3)
        DS = ES1 * DSS(1) + ES2 * DSS(2) + ES3 * DSS(3)
        DCV = ES1 * DCVS(1) + ES2 * DCVS(2) + ES3 * DCVS(3)
        DCP = ES1 * DCPS(1) + ES2 * DCPS(2) + ES3 * DCPS(3)
        EC = ES1 * ECS(1) + ES2 * ECS(2) + ES3 * ECS(3)
        Call ESALLPROPS()
    End Sub

    Public Sub ESALLPROPS()
        'Calculates H, U, S, CV, CP and BE from the departure functions
        H = R * TC * DH + H0 + DHZERO
        ' U = H - P V, using the V set by ESNONPROPS or ESPOLPROPS. H itself is R TC DH + H0 +
        ' DHZERO.
        U = H - P * V
        ' The pressure term makes S zero at the ZEROPOINT state, where P = PZERO and the
        ' departures cancel DSZERO.
        S = R * DS + S0 + DSZERO - R * Math.Log(P / PZERO)
        CV = R * DCV + CV0
        CP = R * DCP + CP0
        ' BE = EC / TC turns the reduced expansivity into a per-kelvin value.
        BE = EC / TC
    End Sub

    Public Sub LEEKESLER()
        'Calculates the enthalpy, entropy and heat capacity departures
        'for the Kessler equation of state calculations.
        'Outputs Values: DHS, DUS, DSS, DCPS, DCVS, ECS
        If VR1(1) > 10000 Or VR1(2) > 10000 Then
            ' Above a reduced volume of 10000 the fluid is treated as ideal and the departures are
            ' zeroed.
            LEEKESLER0()
            Exit Sub
        End If
        ' The powers of TR and PR are computed once for the loops below.
        TR2 = TR * TR
        TR3 = TR2 * TR
        TR4 = TR3 * TR
        PR2 = PR * PR
        PR3 = PR2 * PR
        PR4 = PR3 * PR
        E0 = 0.001
        OMRAT = OM / OMR
        PRTR = PR / TR
        For I = 1 To 2
            ' For fluids 1 and 2, BBS, CCS and DDS are the temperature functions of the
            ' virial-like terms. DBB, DCC and DDD are their TR derivatives with the signs
            ' absorbed.
            BBS(I) = B1(I) - B2(I) / TR - B3(I) / TR2 - B4(I) / TR3
            CCS(I) = C1S(I) - C2S(I) / TR + C3S(I) / TR3
            DDS(I) = D1S(I) + D2S(I) / TR
            DBB(I) = B2(I) / TR2 + 2 * B3(I) / TR3 + 3 * B4(I) / TR4
            DCC(I) = C2S(I) / TR2 - 3 * C3S(I) / TR4
            DDD(I) = -D2S(I) / TR2
        Next
        For I = 1 To 2
            VR2(I) = VR1(I) * VR1(I)
            VR3(I) = VR2(I) * VR1(I)
            VR4(I) = VR3(I) * VR1(I)
            VR5(I) = VR4(I) * VR1(I)
            VR6(I) = VR5(I) * VR1(I)
            VR7(I) = VR6(I) * VR1(I)
            ' GTERM = Gamma / VR^2 feeds the exponential term ETERM = exp(-GTERM). ZZ is the
            ' compressibility PR VR / TR.
            GTERM(I) = Gamma(I) / VR2(I)
            ETERM(I) = System.Math.Exp(-GTERM(I))
            ZZ(I) = PRTR * VR1(I)
        Next
        For I = 1 To 2
            ' EES is the integrated exponential term, shared by the enthalpy, entropy and heat
            ' capacity departures.
            EES(I) = C4S(I) / (2 * TR3 * Gamma(I))
            DUM = BETA(I) + 1 + GTERM(I)
            EES(I) = (EES(I)) * (BETA(I) + 1 - DUM * ETERM(I))
        Next
        'Derivatives
        For I = 1 To 2
            ' DFDV and DFDT are the volume and temperature derivatives of the state function; DPDV
            ' and DPDT follow from them by the factor TR / VR.
            DFDV(I) = -BBS(I) / VR2(I) - 2 * CCS(I) / VR3(I) - 5 * DDS(I) / VR6(I)
            DUM = 2 * C4S(I) * (-BETA(I) + GTERM(I) * (-2 + BETA(I) + GTERM(I)))
            DUM = (DUM * ETERM(I)) / (TR3 * VR3(I))
            DFDV(I) = DFDV(I) + DUM - PRTR
        Next
        For I = 1 To 2
            DFDT(I) = DBB(I) / VR1(I) + DCC(I) / VR2(I) + DDD(I) / VR5(I)
            DUM = (3 * C4S(I) * (BETA(I) + GTERM(I)) * ETERM(I)) / (TR4 * VR2(I))
            DFDT(I) = (DFDT(I) - DUM) + PR * VR1(I) / TR2
        Next

        For I = 1 To 2
            DPDV(I) = TR * DFDV(I) / VR1(I)
            DPDT(I) = TR * DFDT(I) / VR1(I)
        Next I

        '1.)
        For I = 1 To 2
            ' DVDT = -(dF/dT) / (dF/dV), and ECS is its ratio to VR, the reduced expansivity that
            ' ESALLPROPS divides by TC.
            DVDT(I) = -DFDT(I) / DFDV(I)
            ECS(I) = (DVDT(I) / VR1(I))
        Next
        '2.) Enthalpy and entropy departures
        For I = 1 To 2
            DHS(I) = ZZ(I) - 1 - TR * DBB(I) / VR1(I) - TR * DCC(I) / (2 * VR2(I))
            DHS(I) = DHS(I) - TR * DDD(I) / (5 * VR5(I)) + 3 * EES(I)
            ' DHS is scaled by TR, and the same scaling is applied to the water departures.
            DHS(I) = TR * DHS(I)
        Next

        For I = 1 To 2
            ' DUS is DHS less the TR (Z - 1) term that separates enthalpy from internal energy.
            DUS(I) = DHS(I) - TR * (ZZ(I) - 1)
        Next
        '3.)
        For I = 1 To 2
            ' DSS starts from ln Z and subtracts the density terms.
            DSS(I) = (Math.Log(ZZ(I)) - (BBS(I) + TR * DBB(I)) / VR1(I))
            DSS(I) = (DSS(I) - (CCS(I) + TR * DCC(I)) / (2 * VR2(I)))
            DSS(I) = DSS(I) - D1S(I) / (5 * VR5(I)) + 2 * EES(I)
        Next

        'Next Calculate specific heats.
        If ICRIT = 1 Then
            ' At a critical flag the heat capacity departures keep their previous values.
            Exit Sub
        End If
        If JPH = 1 And ILCRIT = 1 Then Exit Sub
        If JPH = 2 And IVCRIT = 1 Then Exit Sub
        For I = 1 To 2
            ' DCPS = DCVS - 1 - TR (dP/dT)^2 / (dP/dV), the standard link between the two heat
            ' capacities.
            DCVS(I) = 2 * (B3(I) + 3 * B4(I) / TR) / (TR2 * VR1(I))
            DCVS(I) = (DCVS(I) - 3 * C3S(I) / (TR3 * VR2(I))) - 6 * EES(I)
            DCPS(I) = DCVS(I) - 1 - TR * DPDT(I) * DPDT(I) / DPDV(I)
        Next
    End Sub

    Public Sub LEEKESLER0()
        'Dimensionless volumes above 10000: the departures are set to zero.
        E0 = 0.001
        OMRAT = OM / OMR
        PRTR = PR / TR
        For I = 1 To 2
            ZZ(I) = 1.0#
        Next

        For I = 1 To 2
            ' ECS = 1 / TR is the ideal-gas value: ESALLPROPS then gives BE = (1 / TR) / TC = 1 /
            ' T.
            ECS(I) = 1 / TR
        Next
        For I = 1 To 2
            DHS(I) = 0.0#
        Next
        For I = 1 To 2
            DUS(I) = 0.0#
        Next
        For I = 1 To 2
            DSS(I) = 0.0#
        Next

        'Next Calculate specific heats.
        If ICRIT = 1 Then
            Exit Sub
        End If

        For I = 1 To 2
            DCVS(I) = 0.0#
            DCPS(I) = 0.0#
        Next
    End Sub

    Public Sub WATER()
        'Water reference fluid departures for the polar cases.
        If VR1(3) > 10000 Then
            ' Above a reduced volume of 10000 the water departures take their ideal values as
            ' well.
            WATER0()
            Exit Sub
        End If
        ' The order matters: each step reads fields set by the steps before it, and RPARAMETERS
        ' needs VR1(3).
        Call PTPARAMETERS()
        Call TFUNCTIONS()
        Call RPARAMETERS()
        Call RFUNCTIONS()
        Call RTFUNCTIONS()
        Call INTENERGY()
        Call ENTROPY()
        Call ENTHALPY()
        Call SPHEAT()
        Call EXPANSIVITY()
    End Sub

    Public Sub WATER0()
        'Dimensionless volumes above 10000: the water departures are set to zero.
        DUS(3) = 0.0#
        DSS(3) = 0.0#
        DHS(3) = 0.0#
        DCVS(3) = 0.0#
        DCPS(3) = 0.0#
        ' This is the same ideal limit as LEEKESLER0, for entry 3.
        ECS(3) = 1 / TR
    End Sub

    Public Sub VKGrid()
        'Establishes the interpolation interval from TA to 1300 K at intervals of DTAB
        'for the vapor thermal conductivity.
        TA = 50.0#
        ' This is the same node and weight setup as TVAPTAB, without derivatives, and it
        ' overwrites the same IGG and GG fields.
        DTAB = (1300 - TA) / 10
        DUM = 1 + (T - TA) / DTAB
        IGG2 = Int(DUM)
        DEL = DUM - IGG2
        If IGG2 > 9 Then IGG2 = 9
        If IGG2 < 2 Then IGG2 = 2
        DEL = DUM - IGG2
        IGG1 = IGG2 - 1
        IGG3 = IGG2 + 1
        IGG4 = IGG3 + 1
        DEL2 = DEL * DEL
        DEL3 = DEL2 * DEL
        GG1 = (-2 * DEL + 3 * DEL2 - DEL3) / 6
        GG2 = (6 - 3 * DEL - 6 * DEL2 + 3 * DEL3) / 6
        GG3 = (6 * DEL + 3 * DEL2 - 3 * DEL3) / 6
        GG4 = (DEL3 - DEL) / 6
    End Sub

    Public Sub VMUHP()
        'High pressure correction of the vapor viscosity, for the reduced
        'temperature region below 1 (VMUHPLT) or above 1 (VMUHPHT).
        TRMU = T / TCVMU
        ' The reduced state uses the vapour viscosity critical constants, which PROPMIXREAD or the
        ' mixture rules may have set apart from TC and PC.
        PRMU = P / PCVMU
        K0 = Math.Sqrt(MW) * PCVMU ^ 0.6667 / TCVMU ^ 0.166667
        ' DUM is the low-pressure factor before the polarity and compound corrections are applied.
        DUM = ALP(2) + ALP(3) * TRMU ^ NLP + ALP(4) * Math.Exp(ALP(5) * TRMU)
        DUM = DUM + ALP(6) * Math.Exp(ALP(7) * TRMU)
        FP0 = 1
        Dum1 = Math.Abs(0.292 - ZCVMU)
        ' JPL selects the polarity factor FP0. Other values leave FP0 = 1.
        If JPL = 1 Then FP0 = 1 + 30.55 * Dum1 ^ 1.72
        If JPL = 2 Then FP0 = 1 + 30.55 * Dum1 ^ 1.72 * (0.96 + 0.1 * (TRMU - 0.7))
        FQ0 = 1
        ' Only compounds 17 and 37 get the FQ0 factor, and only below a reduced temperature of 12.
        If IR = 17 And TRMU < 12 Then FQ0 = 1.28 * (1 - 0.00385 * (12 - TRMU) ^ (2 / MW))
        If IR = 37 And TRMU < 12 Then FQ0 = 1.17 * (1 - 0.00385 * (12 - TRMU) ^ (2 / MW))
        ' Z1 is the low-pressure reference, and Z2, from the branch chosen below, is the
        ' high-pressure value.
        Z1 = DUM * FP0 * FQ0
        If TRMU > 1 Then
            VMUHPHT()
            Exit Sub
        End If
        VMUHPLT()
    End Sub

    Public Sub VMUHPLT()
        'Calculates Z2 for TR<1.
        m = 3.262 + 14.98 * ((PRMU) ^ 5.508)
        ' The local P3 hides the module field of the same name.
        Dim P3 As Double = 1.39 + 5.746 * PRMU
        Z2 = 0.6 + 0.76 * ((PRMU) ^ m) + (1 - TRMU) * (6.99 * PRMU ^ P3 - 0.6)
        VMUHPCOMMON()
    End Sub

    Public Sub VMUHPHT()
        'Calculates Z2 for TR>1.
        AHP = AHPS(1) / TRMU * Math.Exp(AHPS(2) * Math.Pow(TRMU, NHP))
        BHP = AHP * (BHPS(1) * TRMU - BHPS(2))
        CHP = CHPS(1) / TRMU * Math.Exp(CHPS(2) * Math.Pow(TRMU, MHP))
        DHP = DHPS(1) / TRMU * Math.Exp(DHPS(2) * Math.Pow(TRMU, PHP))
        EHP = 1.3088
        FHP = FHPS(1) * Math.Exp(FHPS(2) * Math.Pow(TRMU, QHP))
        DUMA = AHP * Math.Pow(PRMU, EHP)
        DUMB = BHP * Math.Pow(PRMU, FHP)
        DUMC = CHP * Math.Pow(PRMU, DHP)
        ' Z2 is Z1 scaled by a factor that grows from 1 at zero pressure.
        Z2 = Z1 * (1 + DUMA / (DUMB + 1 / (1 + DUMC)))
        VMUHPCOMMON()
    End Sub

    Public Sub VMUHPCOMMON()
        'Common part of VMUHPLT and VMUHPHT.
        YHP = Z2 / Z1
        'Compute FP
        FP = (1 + (FP0 - 1) / (YHP * YHP * YHP)) / FP0
        'Compute FQ
        FQ = (1 + (FQ0 - 1) * (1 / YHP - 0.007 * Math.Log(YHP) ^ 4)) / FQ0
        ' With FP0 = FQ0 = 1, FP and FQ are 1, and VMU is simply multiplied by Z2 / Z1.
        VMU = VMU * YHP * FP * FQ
    End Sub

    Public Sub VMUGrid()
        'Establishes coeffs. from TA to 1300 K at intervals of DTAB
        TA = 50.0#
        ' This repeats the VKGrid node setup for the viscosity table.
        DTAB = (1300 - TA) / 10
        DUM = 1 + (T - TA) / DTAB
        IGG2 = Int(DUM)
        DEL = DUM - IGG2
        If IGG2 > 9 Then IGG2 = 9
        If IGG2 < 2 Then IGG2 = 2
        DEL = DUM - IGG2
        IGG1 = IGG2 - 1
        IGG3 = IGG2 + 1
        IGG4 = IGG3 + 1
        DEL2 = DEL * DEL
        DEL3 = DEL2 * DEL
        GG1 = (-2 * DEL + 3 * DEL2 - DEL3) / 6
        GG2 = (6 - 3 * DEL - 6 * DEL2 + 3 * DEL3) / 6
        GG3 = (6 * DEL + 3 * DEL2 - 3 * DEL3) / 6
        GG4 = (DEL3 - DEL) / 6
    End Sub

    Public Sub MixCalcORDER()
    End Sub

    Public Sub MixCalcREAD()
        'Reads the constants of each mixture component.
        For I = 1 To IMAX
            ' Each pass overwrites the single-compound fields; after the loop they hold the last
            ' component's values until the mixture rules replace them.
            IR = IRS(I)
            ' JMIXINDIC = 1 stops PROPREAD from reading CP21 for a component.
            JMIXINDIC = 1
            Call PROPREAD()  'Read constants for component I
            JMIXINDIC = 0
            'Save values to arrays with I subscripts
            MWMIX(I) = MW
            TLOMIX(I) = TLO
            THIMIX(I) = THI
            TBMIX(I) = TB
            TCMIX(I) = TC
            PCMIX(I) = PC
            VCMIX(I) = VC
            OMMIX(I) = OM
            ZRAMIX(I) = ZRA
            ZCMIX(I) = ZC
            JCTMIX(I) = JCT
            JPLMIX(I) = JPL
            JPL2MIX(I) = JPL2
            YFACTMIX(I) = YFACT
            XFACTMIX(I) = XFACT
            ' All eleven nodes of each component's tables are kept for the mixing rules.
            For J = 1 To 11
                MLCP(I, J) = LCPS(J)
                MLMU(I, J) = LMUS(J)
                MLRH(I, J) = LRHS(J)
                MLK(I, J) = LKS(J)
                MVK(I, J) = VKS(J)
                MVMU(I, J) = VMUS(J)
                MPVP(I, J) = PVPS(J)
                MCP0(I, J) = CP0S(J)
                MH0(I, J) = H0S(J)
                MS0(I, J) = S0S(J)
            Next J
        Next I
        ' TB and TF are set to 999 as placeholders; MixCalcTBCALC computes TB later when the
        ' mixture has a liquid range.
        TB = 999
        TF = 999
    End Sub

    ''' <summary>
    ''' Normalizes the fractions through MixPerTotalize, on the basis that IWT selects.
    ''' </summary>
    Public Sub MixCalcMOLE()
        'Total the percents and normalize to 1.
        MixPerTotalize()

    End Sub

    Public Sub MixCalcLIMITS()
        'Calculates the limits on temperature for the mixture.
        THI = TC
        ' The mixture's liquid range runs from a fraction-weighted TLO to the mixture TC.
        DUM = 0.0#
        For I = 1 To IMAX
            DUM = DUM + PER(2, I) * TLOMIX(I)
        Next I
        TLO = DUM
        ' TLOR, the reduced lower limit, is what MixCalcTABSETUP maps onto each component.
        TLOR = TLO / TC
        IMXLIQ = 1
        JLST = 1
        ' When the weighted TLO is above TC there is no liquid range, and all liquid setup is
        ' skipped.
        If THI < TLO Then
            IMXLIQ = 0
            JLST = 0
        End If
        'Tmix max is TMXMAX, Tmix min is TMXMIN
        TMXMIN = 0.0#
        TMXMAX = 1000000.0#
        ' TMXMIN is the highest component TLO and TMXMAX the lowest component TC. Example: TLO 100
        ' and 150 with TC 400 and 500 give a window from 150 to 400 K.
        For I = 1 To IMAX
            If TLOMIX(I) > TMXMIN Then TMXMIN = TLOMIX(I)
            If TCMIX(I) < TMXMAX Then TMXMAX = TCMIX(I)
        Next I

    End Sub

    Public Sub MixCalcLKCRIT()
        'Calculate VC, TC, PC, ZC, OM and MW of the mixture using
        'the critical point mixing rules.
        For I = 1 To IMAX
            ' Each component's critical volume is rebuilt from ZC = 0.2905 - 0.085 OM rather than
            ' read from the table.
            ZCLK(I) = 0.2905 - 0.085 * OMMIX(I)
            VCLK(I) = ZCLK(I) * R0 * TCMIX(I) / PCMIX(I)
        Next I
        SUM1 = 0.0#
        Sum2 = 0.0#
        For I = 1 To IMAX
            For J = 1 To IMAX
                ' VC = sum of xi xj (Vi^(1/3) + Vj^(1/3))^3 / 8. For a single component this
                ' reduces to V, because (2 V^(1/3))^3 / 8 = V.
                DUM = (VCLK(I) ^ 0.3333 + VCLK(J) ^ 0.3333)
                Dum1 = DUM ^ 3
                SUM1 = SUM1 + PER(2, I) * PER(2, J) * Dum1
                Dum2 = Math.Sqrt(TCMIX(I) * TCMIX(J))
                Sum2 = Sum2 + PER(2, I) * PER(2, J) * Dum1 * Dum2
            Next J
        Next I
        VC = SUM1 / 8
        ' TC is the pair average of sqrt(Ti Tj) weighted by the same volume terms, so a single
        ' component returns its own TC.
        TC = Sum2 / SUM1
        SUM1 = 0.0#
        Sum2 = 0.0#
        ' OM and MW are plain fraction-weighted sums.
        For I = 1 To IMAX
            SUM1 = SUM1 + PER(2, I) * OMMIX(I)
            Sum2 = Sum2 + PER(2, I) * MWMIX(I)
        Next I
        OM = SUM1
        MW = Sum2
        ZC = 0.2905 - 0.085 * OM
        ' PC follows from ZC, TC and the molar VC.
        PC = R0 * ZC * TC / VC
        ' VC is divided by MW, because the rest of the code uses VC per unit mass.
        VC = VC / MW  '(spec. volume value)
    End Sub

    Public Sub MixCalcVAPPROPCALC()
        Dim k As Integer, L As Integer
        'Calculates the vapor viscosity and conductivity critical constants
        'and the mixture vapor constants.
        SUM1 = 0.0#
        ' The viscosity critical constants are fraction-weighted averages, with the volume made
        ' molar by MWMIX.
        Sum2 = 0.0#
        SUM3 = 0.0#
        For I = 1 To IMAX
            SUM1 = SUM1 + PER(2, I) * TCMIX(I)
            Sum2 = Sum2 + PER(2, I) * ZCMIX(I)
            SUM3 = SUM3 + PER(2, I) * VCMIX(I) * MWMIX(I)
        Next I
        TCVMU = SUM1
        ZCVMU = Sum2
        VCVMU = SUM3
        ' PCVMU is built before VCVMU is divided by MW, so it uses the molar volume.
        PCVMU = R0 * ZCVMU * TCVMU / VCVMU
        VCVMU = VCVMU / MW

        'Viscosity
        For J = 1 To 11
            ' For each of the 11 vapour-grid nodes, the pair matrix is rebuilt from the component
            ' viscosities at that node.
            For k = 0 To 11
                For L = 0 To 11
                    Phi(L, k) = 0.0#
                Next L
            Next k
            For K = 1 To IMAX
                For L = 1 To IMAX
                    Dum1 = 1.0# + Math.Sqrt(MVMU(K, J) / MVMU(L, J)) * (MWMIX(L) / MWMIX(K)) ^ 0.25
                    Dum2 = 8 * (1 + MWMIX(K) / MWMIX(L))
                    ' Phi(K, L) = (1 + sqrt(muK / muL) (ML / MK)^(1/4))^2 / sqrt(8 (1 + MK / ML)).
                    ' On the diagonal this is 4 / 4 = 1.
                    Phi(K, L) = Dum1 * Dum1 / Math.Sqrt(Dum2)
                Next L
            Next K
            MXVMUF(J) = 0.0#
            For K = 1 To IMAX
                Sum = 0.0#
                For L = 1 To IMAX
                    Sum = Sum + PER(2, L) * Phi(K, L)
                Next L
                ' The mixture value is the sum of xK muK divided by the sum of xL Phi(K, L).
                MXVMUF(J) = MXVMUF(J) + PER(2, K) * MVMU(K, J) / Sum
            Next K
            J2 = J
        Next J
        'Conductivity critical constants
        SUM1 = 0.0#
        Sum2 = 0.0#
        ' The conductivity critical constants use the same cube-root volume rule as MixCalcLKCRIT,
        ' with volumes made molar by MWMIX.
        For I = 1 To IMAX
            For J = 1 To IMAX
                Dum1 = Math.Sqrt(TCMIX(I) * TCMIX(J))
                Dum2 = (VCMIX(I) * MWMIX(I)) ^ 0.3333 + (VCMIX(J) * MWMIX(J)) ^ 0.3333
                DUM3 = Dum2 ^ 3
                DUM4 = PER(2, I) * PER(2, J)
                SUM1 = SUM1 + Dum1 * DUM3 * DUM4
                Sum2 = Sum2 + DUM4 * DUM3
            Next J
        Next I
        VCVK = Sum2 / 8
        TCVK = SUM1 / Sum2
        ' ZCVK uses the mixture OM and is then used to build PCVK from the molar VCVK.
        ZCVK = 0.2905 - 0.085 * OM
        PCVK = R0 * ZCVK * TCVK / VCVK
        VCVK = VCVK / MW
        'Conductivity
        For J = 1 To 11
            For L = 0 To 11
                For K = 0 To 11
                    Phi(K, L) = 0.0#
                Next K
            Next L
            ' The conductivity table is mixed with the same pair weighting as the viscosity.
            For K = 1 To IMAX
                For L = 1 To IMAX
                    Dum1 = 1.0# + Math.Sqrt(MVMU(K, J) / MVMU(L, J)) * (MWMIX(L) / MWMIX(K)) ^ 0.25
                    Dum2 = 8 * (1 + MWMIX(K) / MWMIX(L))
                    Phi(K, L) = Dum1 * Dum1 / Math.Sqrt(Dum2)
                Next L
            Next K
            MXVKF(J) = 0.0#
            For K = 1 To IMAX
                Sum = 0.0#
                For L = 1 To IMAX
                    Sum = Sum + PER(2, L) * Phi(K, L)
                Next L
                MXVKF(J) = MXVKF(J) + PER(2, K) * MVK(K, J) / Sum
            Next K
            J2 = J
        Next J
        ' The ln vapour-pressure tables are averaged linearly with the fractions.
        For J = 1 To 11
            Sum = 0.0#
            For I = 1 To IMAX
                Sum = Sum + PER(2, I) * MPVP(I, J)
            Next I
            MXPVPF(J) = Sum
        Next J
        'Ideal gas specific heat constants
        For J = 1 To 11
            Sum = 0.0#
            For I = 1 To IMAX
                Sum = Sum + MCP0(I, J) * PER(2, I) * MWMIX(I)
            Next I
            ' The ideal-gas tables are per unit mass, so each term is weighted by xi Mi and the
            ' sum is divided by the mixture MW.
            MXCP0F(J) = Sum / MW
            J2 = J
        Next J
        'Ideal gas enthalpy constants
        For J = 1 To 11
            Sum = 0.0#
            For I = 1 To IMAX
                Sum = Sum + MH0(I, J) * PER(2, I) * MWMIX(I)
            Next I
            MXH0F(J) = Sum / MW
            J2 = J
        Next J
        'Ideal gas entropy constants
        For J = 1 To 11
            Sum = 0.0#
            For I = 1 To IMAX
                Sum = Sum + MS0(I, J) * PER(2, I) * MWMIX(I)
            Next I
            MXS0F(J) = Sum / MW
            J2 = J
        Next J
    End Sub

    Public Sub MixCalcTABSETUP()
        'Calculates the liquid properties of each component at reduced
        'temperatures (RED) and at the actual mixture temperatures (ACT).
        For I = 1 To IMAX
            ' DTREF is set per component, because MixCalcTPROPS places T on that component's own
            ' table.
            DTREF = (TCMIX(I) - TLOMIX(I)) / 10
            ' The RED pass maps the mixture's reduced range onto the component. Example: TLOR =
            ' 0.5 and TCi = 400 give temperatures 200 to 400 K in steps of 20.
            TLRED = TLOR * TCMIX(I)
            DTRED = (TCMIX(I) - TLRED) / 10
            For J = 1 To 11
                T = DTRED * (J - 1) + TLRED
                MixCalcTPROPS(I)
                LK = MLK(I, IG1) * G1 + MLK(I, IG2) * G2
                LK = LK + MLK(I, IG3) * G3 + MLK(I, IG4) * G4
                MXLKRED(I, J) = LK
                LRH = MLRH(I, IG1) * G1 + MLRH(I, IG2) * G2
                LRH = LRH + MLRH(I, IG3) * G3 + MLRH(I, IG4) * G4
                MXLRHRED(I, J) = LRH
                LCP = MLCP(I, IG1) * G1 + MLCP(I, IG2) * G2
                LCP = LCP + MLCP(I, IG3) * G3 + MLCP(I, IG4) * G4
                MXLCPRED(I, J) = LCP
                ' The viscosity uses the two-node ln mu = A + B / T fit, as in LMUCALC, on the
                ' component's own nodes.
                DUM = 1 + (T - TLOMIX(I)) / DTREF
                I1 = Int(DUM)
                If I1 < 1 Then I1 = 1
                If I1 > 10 Then I1 = 10
                I2 = I1 + 1
                T1 = TLOMIX(I) + (I1 - 1) * DTREF
                T2 = T1 + DTREF
                B = (Math.Log(MLMU(I, I1) / MLMU(I, I2))) / ((1 / T1) - (1 / T2))
                A = Math.Log(MLMU(I, I1)) - (B / T1)
                LMU = Math.Exp(A + B / T)
                MXLMURED(I, J) = LMU
            Next J
        Next I
        'Actual properties as they exist for that
        'component within that mixture.
        For I = 1 To IMAX
            DTREF = (TCMIX(I) - TLOMIX(I)) / 10
            ' The ACT pass uses the mixture's actual temperatures TLO to TC for every component,
            ' so values beyond a component's table are extrapolated.
            TLACT = TLO
            DTACT = (TC - TLACT) / 10
            For J = 1 To 11
                T = DTACT * (J - 1) + TLACT
                MixCalcTPROPS(I)
                LK = MLK(I, IG1) * G1 + MLK(I, IG2) * G2
                LK = LK + MLK(I, IG3) * G3 + MLK(I, IG4) * G4
                MXLKACT(I, J) = LK
                LRH = MLRH(I, IG1) * G1 + MLRH(I, IG2) * G2
                LRH = LRH + MLRH(I, IG3) * G3 + MLRH(I, IG4) * G4
                MXLRHACT(I, J) = LRH
                LCP = MLCP(I, IG1) * G1 + MLCP(I, IG2) * G2
                LCP = LCP + MLCP(I, IG3) * G3 + MLCP(I, IG4) * G4
                MXLCPACT(I, J) = LCP
                DUM = 1 + (T - TLOMIX(I)) / DTREF
                I1 = Int(DUM)
                If I1 < 1 Then I1 = 1
                If I1 > 10 Then I1 = 10
                I2 = I1 + 1
                T1 = TLOMIX(I) + (I1 - 1) * DTREF
                T2 = T1 + DTREF
                B = (Math.Log(MLMU(I, I1) / MLMU(I, I2))) / ((1 / T1) - (1 / T2))
                A = Math.Log(MLMU(I, I1)) - (B / T1)
                LMU = Math.Exp(A + B / T)
                MXLMUACT(I, J) = LMU
            Next J
        Next I
    End Sub

    Public Sub MixCalcLIQPROPCALC()
        'Liquid property calculations for the mixture
        Call MixCalcLKCALC()
        ' The order matters: LKCALC needs the ACT densities, and YFACTCALC needs MXLRHF from
        ' LRHCALC. YFACTCALC also resets DTREF to the mixture spacing, which TBCALC uses.
        Call MixCalcLCPCALC()
        Call MixCalcLMUCALC()
        ' JPL2 holds the last component's value, left by MixCalcREAD.
        If JPL2 > 0 Then
            Call MixCalcHakim()
        Else
            Call MixCalcBrock()
        End If
        Call MixCalcLRHCALC()
        Call MixCalcYFACTCALC()
        Call MixCalcTBCALC()
    End Sub

    Public Sub MixCalcTPROPS(ByVal i As Integer)
        'Sets the interpolation interval of component i at temperature T.
        DUM = 1 + (T - TLOMIX(i)) / DTREF
        ' DTREF must already hold component i's spacing.
        IG2 = Int(DUM)
        If IG2 > 9 Then IG2 = 9
        If IG2 < 2 Then IG2 = 2
        ' As in TLIQTAB, DEL is taken after pegging so that the weights match the nodes.
        DEL = DUM - IG2
        IG1 = IG2 - 1
        IG3 = IG2 + 1
        IG4 = IG3 + 1
        DEL2 = DEL * DEL
        DEL3 = DEL2 * DEL
        G1 = (-2 * DEL + 3 * DEL2 - DEL3) / 6
        G2 = (6 - 3 * DEL - 6 * DEL2 + 3 * DEL3) / 6
        G3 = (6 * DEL + 3 * DEL2 - 3 * DEL3) / 6
        G4 = (DEL3 - DEL) / 6
    End Sub

    Public Sub MixCalcLCPCALC()
        'Mixture liquid heat capacity constants
        For J = 1 To 11
            T = DTACT * (J - 1) + TLACT
            Sum = 0.0#
            For I = 1 To IMAX
                ' Outside the window where every component has real data, the RED values are used,
                ' and the boundary temperatures themselves use ACT.
                If T < TMXMIN Or T > TMXMAX Then
                    DUM = MXLCPRED(I, J)
                Else
                    DUM = MXLCPACT(I, J)
                End If
                ' The heat capacity is mixed as xi Mi cpi / M, because the tables are per unit
                ' mass.
                Sum = Sum + PER(2, I) * DUM * MWMIX(I)
            Next I
            MXLCPF(J) = Sum / MW
        Next J

    End Sub

    Public Sub MixCalcLKCALC()
        'Mixture liquid thermal conductivity constants
        Dim L As Integer

        For J = 1 To 11
            T = DTACT * (J - 1) + TLACT
            ' The volume-fraction rule applies only strictly inside the window; the boundaries
            ' fall to the RED branch.
            If T < TMXMAX And T > TMXMIN Then
                For I = 1 To IMAX
                    Sum = 0.0#
                    For L = 1 To IMAX
                        Sum = Sum + PER(2, L) * MWMIX(L) / MXLRHACT(L, J)
                        I2 = L
                    Next L
                    ' FI(I) is component I's share of the ideal mixed volume, xi Mi / rhoi divided
                    ' by the sum of these terms.
                    FI(I) = PER(2, I) * MWMIX(I) / (MXLRHACT(I, J) * Sum)
                    I1 = I
                Next I
                'Compute MXLKF(J)
                Sum = 0.0#
                For K = 1 To IMAX
                    For L = 1 To IMAX
                        ' The pair rule uses the harmonic mean 2 / (1/ki + 1/kj). Example: FI =
                        ' 0.5 and 0.5 with k = 1 and 3 give 0.25 + 0.75 + 2 * 0.25 * 1.5 = 1.75.
                        Sum = Sum + (2 * FI(K) * FI(L)) / (1 / MXLKACT(K, J) + 1 / MXLKACT(L, J))
                        I2 = L
                    Next L
                    I1 = K
                Next K
                MXLKF(J) = Sum
            Else
                'Out of bounds: reduced values
                Sum = 0.0#
                ' Outside the window a mass-weighted average of the RED values is used.
                For I = 1 To IMAX
                    Sum = Sum + PER(2, I) * MXLKRED(I, J) * MWMIX(I)
                Next I
                MXLKF(J) = Sum / MW
            End If
        Next J
    End Sub

    Public Sub MixCalcLRHCALC()
        'Mixture liquid density constants
        For J = 1 To 11
            T = DTACT * (J - 1) + TLACT
            Sum = 0.0#
            For I = 1 To IMAX
                If T < TMXMAX And T > TMXMIN Then   'actual props
                    DUM = MXLRHACT(I, J)
                Else                                'reduced props
                    DUM = MXLRHRED(I, J)
                End If
                ' The density assumes volumes add: rho = M / sum of (xi Mi / rhoi).
                Sum = Sum + PER(2, I) * MWMIX(I) / DUM
            Next I
            MXLRHF(J) = MW / Sum
        Next J
    End Sub

    Public Sub MixCalcYFACTCALC()
        'Mixture YFACT at T=0.8*TC
        T = 0.8 * TC
        ' The mixture table spacing replaces whatever DTREF the last component left.
        DTREF = (THI - TLO) / 10
        DUM = 1 + (T - TLO) / DTREF
        IG2 = Int(DUM)
        If IG2 > 9 Then IG2 = 9
        If IG2 < 2 Then IG2 = 2
        DEL = DUM - IG2
        IG1 = IG2 - 1
        IG3 = IG2 + 1
        IG4 = IG3 + 1
        DEL2 = DEL * DEL
        DEL3 = DEL2 * DEL
        G1 = (-2 * DEL + 3 * DEL2 - DEL3) / 6
        G2 = (6 - 3 * DEL - 6 * DEL2 + 3 * DEL3) / 6
        G3 = (6 * DEL + 3 * DEL2 - 3 * DEL3) / 6
        G4 = (DEL3 - DEL) / 6
        ' This is the same cubic interpolation as TLIQTAB, on the mixture density table.
        LRH = MXLRHF(IG1) * G1 + MXLRHF(IG2) * G2
        LRH = LRH + MXLRHF(IG3) * G3 + MXLRHF(IG4) * G4
        LV = 1 / LRH
        VR = PC * MW * LV / (R0 * TC)
        ' The choice between the two correlations is made on OM against OMW, not on the 0.344
        ' threshold that PROPREAD uses.
        If OM > OMW Then
            YFACT = 6.68 - 4.15 * OM + 2.8 * OM * OM - 50 * VR
        Else
            YFACT = 5.973 - 2.464 * OM - 45.05 * VR
        End If
    End Sub

    Public Sub MixCalcTBCALC()
        'Mixture boiling point at 1 atm
        Dim Interval As Short
        ' The target is ln(1 atm / PC) on the mixture vapour-pressure table.
        PB = 101325.0#
        lp = Math.Log(PB / PC)
        ' Below the first node no boiling point is found, and the 999 placeholder is kept.
        If lp < MXPVPF(1) Then
            TB = 999.0#
            Exit Sub
        End If
        For I = 1 To 10
            ' Interval stays 0 if lp lies above the last node. The Case Else branch then gives IG2
            ' = 0, and the check below sets TB to 999.
            If MXPVPF(I) <= lp And lp <= MXPVPF(I + 1) Then
                Interval = I
                ' FRAC gives the linear starting guess inside the interval.
                FRAC = (lp - MXPVPF(I)) / (MXPVPF(I + 1) - MXPVPF(I))
                Exit For
            End If
        Next I
        Select Case Interval
            ' At the ends the four-node stencil is shifted inward to nodes 1..4 or 8..11. TB still
            ' equals the interval start plus FRAC * DTREF.
            Case 1
                T2 = TLO + DTREF
                TB = T2 + (FRAC - 1) * DTREF
                IG1 = 1
                IG2 = 2
                IG3 = 3
                IG4 = 4
            Case 10
                T2 = THI - 2 * DTREF
                TB = T2 + (FRAC + 1) * DTREF
                IG1 = 8
                IG2 = 9
                IG3 = 10
                IG4 = 11
            Case Else
                T2 = TLO + (Interval - 1) * DTREF
                TB = T2 + FRAC * DTREF
                IG1 = Interval - 1
                IG2 = Interval
                IG3 = Interval + 1
                IG4 = Interval + 2
        End Select
        ' TB2 is the temperature of node IG2, and DEL is measured from there.
        TB2 = TLO + (IG2 - 1) * DTREF
        If IG2 < 2 Or IG2 > 9 Then
            TB = 999.0#
            Exit Sub
        End If
        'Refine TB with Newton iterations
        For K = 1 To 20
            DEL = (TB - TB2) / DTREF
            DEL2 = DEL * DEL
            DEL3 = DEL2 * DEL
            A0 = MXPVPF(IG2)
            ' A0..A3 are the cubic Lagrange fit through four nodes, written in powers of DEL.
            A1 = (-2 * MXPVPF(IG1) - 3 * MXPVPF(IG2) + 6 * MXPVPF(IG3) - MXPVPF(IG4)) / 6
            A2 = (3 * MXPVPF(IG1) - 6 * MXPVPF(IG2) + 3 * MXPVPF(IG3)) / 6
            A3 = (-1 * MXPVPF(IG1) + 3 * MXPVPF(IG2) - 3 * MXPVPF(IG3) + MXPVPF(IG4)) / 6
            FX = A0 + A1 * DEL + A2 * DEL2 + A3 * DEL3 - lp
            FDX = (A1 + 2 * A2 * DEL + 3 * A3 * DEL2) / DTREF
            TB0 = TB
            ' Newton steps stop after 20 iterations or when a step is below 0.001 K.
            TB = TB - FX / FDX
            If Math.Abs(TB - TB0) < 0.001 Then Exit For
        Next K
    End Sub

    Public Sub MixCalcLMUCALC()
        'Mixture liquid viscosity constants
        For J = 1 To 11
            T = DTACT * (J - 1) + TLACT
            Sum = 0.0#
            For I = 1 To IMAX
                If T < TMXMAX And T > TMXMIN Then
                    DUM = MXLMUACT(I, J)
                Else
                    DUM = MXLMURED(I, J)
                End If
                ' ln mu of the mixture is the fraction-weighted sum of the component ln mu values.
                Sum = Sum + PER(2, I) * Math.Log(DUM)
            Next I
            MXLMUF(J) = Math.Exp(Sum)
        Next J
    End Sub

    Public Sub MixCalcHakim()
        'Specific gravity of the mixture for JPL2 > 0
        DT = (THI - TLO) / 10
        ' This loop fills only the first 10 specific gravity nodes.
        For J = 1 To 10
            T = TLO + (J - 1) * DT
            TR = T / TC
            ' QP and m are quadratic in OM and XF.
            QP = 0.156 + 0.365 * OM - 1.754 * XF - 13.57 * XF * XF
            QP = QP - 0.506 * OM * OM + 1.287 * OM * XF
            m = 1.21 + 0.5385 * OM - 14.61 * XF - 32.07 * XF * XF
            m = m - 1.656 * OM * OM + 22.03 * OM * XF

            Dum1 = 0.0004642
            Dum2 = PC ^ 0.66667
            DUM3 = TC ^ 0.33333
            ' (2.5 (1 - TR))^m has a real value only while TR <= 1.
            DUM4 = (2.5 * (1 - TR)) ^ m
            SG = Dum1 * Dum2 * DUM3 * QP * DUM4 / 1000
            MXSGF(J) = SG
            ' If any node goes negative, MixCalcBrock refills every node; the loop then continues
            ' with the remaining nodes.
            If SG < 0.0# Then
                MixCalcBrock()
            End If
        Next J

    End Sub

    Public Sub MixCalcBrock()
        'Specific gravity of the mixture at 11 temperatures
        'at intervals of DT between TLO and THI.
        DT = (THI - TLO) / 10
        For J = 1 To 11
            T = TLO + DT * (J - 1)
            ' TR is capped at 1 so that (1 - TR)^1.2222 stays real; at TR = 1 the specific gravity
            ' is 0.
            TR = T / TC
            'TR greater than 1.0 is assumed 1.0
            If TR > 1 Then TR = 1
            AC = 4.83 * OM + 5.824
            Dum1 = 0.0004642
            Dum2 = PC ^ 0.66667
            DUM3 = TC ^ 0.33333
            DUM4 = 0.132 * AC - 0.279
            DUM5 = (1 - TR) ^ 1.2222222222222223
            ' The specific gravity scales with PC^(2/3) TC^(1/3) and with AC, which is linear in
            ' OM.
            SG = Dum1 * Dum2 * DUM3 * DUM4 * DUM5 / 1000
            MXSGF(J) = SG
        Next J
    End Sub

    Public Sub MixCalcSETUP()
        ' 999 fills the mixture and component tables, and IRS and PER are cleared, for all 10
        ' slots.
        For J = 1 To 11
            MXLKF(J) = 999.0#
            MXLRHF(J) = 999.0#
            MXLCPF(J) = 999.0#
            MXLMUF(J) = 999.0#
            For I = 1 To 10
                MLK(I, J) = 999.0#
                MLRH(I, J) = 999.0#
                MLCP(I, J) = 999.0#
                MLMU(I, J) = 999.0#
            Next I
        Next J
        For I = 1 To 10
            IRS(I) = 0
            PER(1, I) = 0.0#
            PER(2, I) = 0.0#
        Next I
    End Sub

    Public Sub TFUNCTIONS()
        'Temperature functions of the water formulation
        D1 = TAU - TDW
        ' D1 and D2 are TAU's distances from TDW and TCW; the module D1 and D2 are reused.
        D2 = TAU - TCW
        ' TPW(I + 1) = TPW(I) * AT builds the powers of AT from the seed TPW(1).
        For I = 1 To 7
            TPW(I + 1) = TPW(I) * AT
        Next I
        ' RQW holds the powers of (TAU - TDW).
        For I = 1 To 5
            RQW(I + 1) = RQW(I) * D1
        Next I
        ' YW, YW1 and YW2 are the temperature functions and their TAU derivatives that RTFUNCTIONS
        ' pairs with the density functions.
        For I = 2 To 7
            YW(I) = D2 * RQW(I - 1)
        Next I
        For I = 3 To 7
            YW1(I) = (I - 2) * D2 * RQW(I - 2) + RQW(I - 1)
        Next I
        For I = 4 To 7
            YW2(I) = (I - 2) * ((I - 3) * D2 * RQW(I - 3) + 2.0# * RQW(I - 2))
        Next I
        ' UUU, U2 and U3 are the temperature-only sums, and U4 = UUU + TAU U2.
        UUU = LT * (CW(7) + CW(8) / TAU)
        For I = 1 To 6
            UUU = UUU + CW(I) * TPW(I)
        Next I
        U2 = -CW(7) * AT - CW(8) * (1.0# + LT) * AT2
        For I = 2 To 6
            U2 = U2 + CW(I) * (1 - I) * TPW(I + 1)
        Next I
        U3 = (CW(7) + CW(8) * (2.0# * LT + 3.0#) * AT) * AT2
        For I = 2 To 6
            U3 = U3 + CW(I) * I * (I - 1) * TPW(I + 2)
        Next I
        U4 = UUU + TAU * U2
    End Sub

    Public Sub RFUNCTIONS()
        'Density functions of the water formulation
        D1 = RW - RCW
        ' The density offsets follow the same pattern: column 1 of AW is expanded about RCW and
        ' columns 2 to 7 about RDW.
        D2 = RW - RDW
        D3 = 1.0# - EW * RW
        D4 = -1 - D3
        D5 = EW * ERW
        ' RPW(I, k) holds powers of D1 and D2 from the seeds RPW(1, k).
        For I = 2 To 8
            RPW(I, 1) = RPW(I - 1, 1) * D1
            RPW(I, 2) = RPW(I - 1, 2) * D2
        Next I
        ' ZW, ZW1 and ZW2 are the density functions and their first and second derivative sums,
        ' with the derivative coefficients taken from D7W and D8W.
        ZW(1) = AW(1, 1) * RPW(1, 1) + AW(2, 1) * RPW(2, 1)
        ZW1(1) = AW(2, 1) * RPW(1, 1)
        ZW2(1) = 0.0#
        For I = 3 To 8
            ZW(1) = ZW(1) + AW(I, 1) * RPW(I, 1)
            ZW1(1) = ZW1(1) + D7W(I, 1) * RPW(I - 1, 1)
            ZW2(1) = ZW2(1) + D8W(I, 1) * RPW(I - 2, 1)
        Next I
        ' Each column adds an exponential term in ERW = exp(-EW RW).
        ZW(1) = ZW(1) + (AW(9, 1) + AW(10, 1) * RW) * ERW
        ZW1(1) = ZW1(1) + (AW(10, 1) * D3 - EW * AW(9, 1)) * ERW
        ZW2(1) = ZW2(1) + (AW(10, 1) * D4 + EW * AW(9, 1)) * D5
        For J = 2 To 7
            ZW(J) = AW(1, J) * RPW(1, 2) + AW(2, J) * RPW(2, 2)
            ZW1(J) = AW(2, J) * RPW(1, 2)
            ZW2(J) = 0.0#
            For I = 3 To 8
                ZW(J) = ZW(J) + AW(I, J) * RPW(I, 2)
                ZW1(J) = ZW1(J) + D7W(I, J) * RPW(I - 1, 2)
                ZW2(J) = ZW2(J) + D8W(I, J) * RPW(I - 2, 2)
            Next I
            ZW(J) = ZW(J) + (AW(9, J) + AW(10, J) * RW) * ERW
            ZW1(J) = ZW1(J) + (AW(10, J) * D3 - EW * AW(9, J)) * ERW
            ZW2(J) = ZW2(J) + (AW(10, J) * D4 + EW * AW(9, J)) * D5
        Next J
    End Sub

    Public Sub RTFUNCTIONS()
        'Combined density-temperature functions of the water formulation
        Q = 0.0#
        ' Q, Q1 and Q2 pair the temperature functions with the density functions and their
        ' derivatives.
        Q1 = 0.0#
        Q2 = 0.0#
        For I = 1 To 7
            Q = Q + YW(I) * ZW(I)
            Q1 = Q1 + YW(I) * ZW1(I)
            Q2 = Q2 + YW(I) * ZW2(I)
        Next I
        ' AJ1 = PW / (RRW RW TW) is the water reference's compressibility.
        AJ1 = PW / (RRW * RW * TW)
        AJ2 = Q + 3.0# * RW * Q1 + RW2 * Q2
        Q3 = 0.0#
        Q4 = 0.0#
        Q5 = 0.0#
        For I = 1 To 7
            Q3 = Q3 + YW1(I) * ZW(I)
            Q4 = Q4 + YW2(I) * ZW(I)
            Q5 = Q5 + YW1(I) * ZW1(I)
        Next I
        ' AJ3, AJ4 and AJ5 carry the TAU derivatives used by the energy, heat capacity and
        ' expansivity terms.
        AJ3 = TAU * Q3
        AJ4 = AJ3 + RW * TAU * Q5
        AJ5 = TAU * Q4
    End Sub

    Public Sub INTENERGY()
        ' The result is scaled by TR to match the reduced departures of fluids 1 and 2.
        DUS(3) = TR * (RW * AJ3)
    End Sub

    Public Sub ENTROPY()
        ' ln AJ1 plays the role of the ln Z term in LEEKESLER.
        DSS(3) = System.Math.Log(AJ1) - RW * Q + RW * AJ3
    End Sub

    Public Sub ENTHALPY()
        ' This is scaled by TR like DHS(1) and DHS(2).
        DHS(3) = TR * (AJ1 + RW * AJ3 - 1.0#)
    End Sub

    Public Sub SPHEAT()
        ' The critical flags suppress this, as they do in LEEKESLER.
        If JPH = 1 And ILCRIT = 1 Then Exit Sub
        If JPH = 2 And IVCRIT = 1 Then Exit Sub
        DCVS(3) = -RW * TAU * AJ5
        DCPS(3) = AJ1 - RW * (AJ4 + TAU * AJ5) - 1.0#
        DCPS(3) = DCPS(3) + RW * (AJ2 + AJ4) * (RW * AJ4 - AJ1) / (AJ1 + RW * AJ2)
    End Sub

    Public Sub EXPANSIVITY()
        D1 = AJ1 - RW * AJ4
        D2 = AJ1 + RW * AJ2
        ' BE is the water expansivity. The module BE is overwritten here, and EOS sets it again
        ' later through ESALLPROPS.
        BE = (TAU / 1000.0#) * D1 / D2
        ' Multiplying by TQW gives the reduced form, which ESPOLPROPS blends and ESALLPROPS
        ' divides by TC.
        ECS(3) = BE * TQW
    End Sub

    Public Sub PTPARAMETERS()
        ' The water state is placed at the same reduced P and T as the compound.
        PW = PR * PCW
        TW = TR * TQW
        ' The water functions use TAU = 1000 / TW, with its square, ln TW, and AT = TW / 1000.
        TAU = 1000.0# / TW
        TAU2 = TAU * TAU
        LT = Math.Log(TW)
        AT = TW / 1000.0#
        AT2 = AT * AT
    End Sub

    Public Sub RPARAMETERS()
        ' RW is the density at the third fluid's reduced volume, in water scale.
        RW = PCW / (RRW * TQW * VR1(3))
        ERW = Math.Exp(-EW * RW)
        RW2 = RW * RW
        RW3 = RW2 * RW
        LR = Math.Log(RW)
        ' Module V is set to 1 / RW here and is overwritten when ESPOLPROPS forms the blended
        ' volume.
        V = 1.0# / RW
    End Sub

    Private Function ReadDataFile(ByVal fileName As String, ByVal recordLength As Integer, ByVal type As Type) As List(Of Object)

        'Generic function to read .brf and .dtr files, supported types: Short, Single.

        Dim Data As New List(Of Object)
        ' loc is the 1-based record number passed to FileGet.
        Dim loc As Integer
        Dim theFile As Integer = FreeFile()
        loc = 1
        ' Random mode with recordLength bytes per record reads one Short (2) or one Single (4) per
        ' record.
        FileOpen(theFile, DataPath & fileName, OpenMode.Random, OpenAccess.Read, OpenShare.LockWrite, recordLength)
        ' Reads elsewhere index the data from 1, so slot 0 holds a placeholder.
        Data.Add(Nothing) 'The data is indexed from 1, so index 0 is skipped.
        ' Any type other than Short or Single returns only the placeholder.
        If type Is GetType(Short) Then
            Dim ShortData As Short
            While EOF(theFile) = False
                FileGet(theFile, ShortData, loc)
                Data.Add(ShortData)
                loc = loc + 1
            End While
        ElseIf type Is GetType(Single) Then
            Dim SingleData As Single
            While EOF(theFile) = False
                FileGet(theFile, SingleData, loc)
                Data.Add(SingleData)
                loc = loc + 1
            End While
        End If
        ' FileClose releases the file number obtained from FreeFile.
        FileClose(theFile)

        Return Data
    End Function

    '''<summary> Place all .brf read data in data structure.</summary>
    Friend Sub ReadTorneviaDataFiles()

        ' The guard makes repeated calls cheap: once the dictionary exists, nothing is read again.
        If TorneviaFileData Is Nothing Then
            TorneviaFileData = New Dictionary(Of String, List(Of Object))
            ' CP0 and CP19 hold 2-byte Short records; the other tables hold 4-byte Single records.
            TorneviaFileData.Add("CP19.DTR", ReadDataFile("CP19.DTR", 2, GetType(Short)))

            TorneviaFileData.Add("CP0.DTR", ReadDataFile("CP0.DTR", 2, GetType(Short)))
            TorneviaFileData.Add("CP1.DTR", ReadDataFile("CP1.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP2.DTR", ReadDataFile("CP2.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP3.DTR", ReadDataFile("CP3.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP5.DTR", ReadDataFile("CP5.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP4.DTR", ReadDataFile("CP4.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP6.DTR", ReadDataFile("CP6.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP7.DTR", ReadDataFile("CP7.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP30.DTR", ReadDataFile("CP30.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP31.DTR", ReadDataFile("CP31.DTR", 4, GetType(Single)))

            TorneviaFileData.Add("CP8A.DTR", ReadDataFile("CP8A.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP8B.DTR", ReadDataFile("CP8B.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP8C.DTR", ReadDataFile("CP8C.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP8D.DTR", ReadDataFile("CP8D.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP9.DTR", ReadDataFile("CP9.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP10.DTR", ReadDataFile("CP10.DTR", 4, GetType(Single)))

            ' CP11 to CP16 are the Kessler tables that EOS reads through ESREAD. CP21 is not
            ' loaded here, but by PROPMIXREAD when it is first needed.
            TorneviaFileData.Add("CP11.DTR", ReadDataFile("CP11.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP12.DTR", ReadDataFile("CP12.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP13.DTR", ReadDataFile("CP13.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP14.DTR", ReadDataFile("CP14.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP15.DTR", ReadDataFile("CP15.DTR", 4, GetType(Single)))
            TorneviaFileData.Add("CP16.DTR", ReadDataFile("CP16.DTR", 4, GetType(Single)))
        End If
    End Sub
End Module
