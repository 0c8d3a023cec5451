' Holds the factors that relate many engineering units to one base unit per quantity (feet, ft^3,
' seconds, ft/s, ft^3/s, lbm, lbm/s, psia, lbm/ft^3 and others), and the routines that use them.
' GetConversionFactor turns two unit names of the same family into one multiplier by dividing the
' base-unit factor of the old name by that of the new one. The pressure routines map gauge unit
' names to their absolute or differential counterparts. The Convert_From_* routines give per-name
' factors for thermal quantities. With Option Compare Text, every `=` and Select Case string match
' here ignores case, so "barG" also matches "BARG".
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units
#Region "Variables"

#Region "Constants"

#Region "Physical Constants"
    ''' <summary>
    ''' Used again as the slug-to-lbm and slug/ft^3-to-lbm/ft^3 factors, because one slug holds
    ''' ONE_G pounds-mass.
    ''' </summary>
    Friend Const ONE_G As Double = 32.17404           'Dimensions: LT^-2 (f/s^2)
#End Region
    ''' <summary>
    ''' As CheckForAtleastOne reads it, each entry has a FamilyStatus and a 1-based UnitType array
    ''' of NumUnits entries, each with its own Status. The array is Nothing until it is sized and
    ''' filled.
    ''' </summary>
    Friend UnitFamily() As CUnitFamily


#Region "Unit Conversion Values for Length to ft"
    ''' <summary>
    ''' Each length factor is the number of feet in one of the named unit. The velocity and
    ''' viscosity constants below are built from M_TO_FT and IN_TO_FT, so a change here carries
    ''' through to them.
    ''' </summary>
    Friend Const M_TO_FT As Double = 3.28084
    Private Const KM_TO_FT As Double = 3280.84
    Private Const CM_TO_FT As Double = 0.0328084
    Friend Const MM_TO_FT As Double = 0.00328084
    Friend Const IN_TO_FT As Double = 0.08333333
    Friend Const MI_TO_FT As Double = 5280
    ''' <summary>
    ''' One micro-inch is a millionth of an inch, so this is IN_TO_FT / 1e6, about 8.33e-8 ft.
    ''' </summary>
    Private Const MICROIN_TO_FT As Double = 0.08333333 / 1000000
#End Region

#Region "Unit Conversion Values for Volume to ft^3"
    ''' <summary>
    ''' Each volume factor is the number of cubic feet in one of the named unit. GAL_TO_FT3 also
    ''' feeds LBMPGAL_TO_LBMFT3 further down.
    ''' </summary>
    Private Const M3_TO_FT3 As Double = 35.31467
    Private Const CM3_TO_FT3 As Double = 0.00003531467
    Private Const MM3_TO_FT3 As Double = 3.531467E-08
    Private Const L_TO_FT3 As Double = 0.03531467
    Private Const IN3_TO_FT3 As Double = 0.0005787037
    Private Const GAL_TO_FT3 As Double = 0.1336806
    Private Const BAR_TO_FT3 As Double = 5.614426
    Private Const ACREFT_TO_FT3 As Double = 43560
#End Region

#Region "Unit Conversion Values for Time to sec"
    Friend Const MIN_TO_SEC As Double = 60
    Friend Const HR_TO_SEC As Double = 3600
    Private Const DAY_TO_SEC As Double = 86400
#End Region

#Region "Unit Conversion Values for Time to hr"
    ''' <summary>
    ''' These factors count the smaller unit in one of the larger one, for example 60 minutes in an
    ''' hour.
    ''' </summary>
    Private Const HR_TO_MIN As Double = 60
    Private Const DAY_TO_HR As Double = 24
    ''' <summary>
    ''' Takes a 365-day year, so 24 * 365 = 8760 hours, with no leap day.
    ''' </summary>
    Private Const YEAR_TO_HR As Double = 24 * 365
#End Region

#Region "Unit Conversion Values for Velocity to ft/s"
    ''' <summary>
    ''' Each velocity factor is the ft/s equal to one of the named unit. Per-minute, per-hour and
    ''' per-day forms divide by 60, 3600 and 86400.
    ''' </summary>
    Private Const FPM_TO_FPS As Double = 1 / 60
    Private Const FPH_TO_FPS As Double = 1 / 3600
    Private Const FPD_TO_FPS As Double = 1 / 86400
    Private Const INPS_TO_FPS As Double = IN_TO_FT
    Private Const INPM_TO_FPS As Double = IN_TO_FT / 60
    Private Const MIPH_TO_FPS As Double = 1.4666666666666666
    ''' <summary>
    ''' Works out to 5280 / 86400, about 0.0611 ft/s for one mile per day.
    ''' </summary>
    Private Const MIPD_TO_FPS As Double = 1 / 24 * 5280 / 3600
    Friend Const MPS_TO_FPS As Double = M_TO_FT 'This variable is declared here because it is used in a calculation immediately below the constant declared
    ''' <summary>
    ''' The metric speeds below all scale MPS_TO_FPS. For example, KMPH_TO_FPS = 3.28084 / 3600 *
    ''' 1000 ≈ 0.9113 ft/s.
    ''' </summary>
    Private Const MPM_TO_FPS As Double = MPS_TO_FPS / 60
    Private Const MPH_TO_FPS As Double = MPS_TO_FPS / 3600
    Private Const MPD_TO_FPS As Double = MPS_TO_FPS / 86400
    Private Const KMPS_TO_FPS As Double = MPS_TO_FPS * 1000
    Private Const KMPM_TO_FPS As Double = MPS_TO_FPS / 60 * 1000
    Private Const KMPH_TO_FPS As Double = MPS_TO_FPS / 3600 * 1000
    Private Const KMPD_TO_FPS As Double = MPS_TO_FPS / 86400 * 1000
    Private Const CMPS_TO_FPS As Double = MPS_TO_FPS / 100
    Private Const CMPM_TO_FPS As Double = MPS_TO_FPS / 60 / 100
    Private Const CMPH_TO_FPS As Double = MPS_TO_FPS / 3600 / 100
#End Region

#Region "Unit Conversion Values for Volumetric Flow to ft^3/s"
    ''' <summary>
    ''' Each flow factor is the ft^3/s equal to one of the named unit. The bases (M3PS, GPS, BPS,
    ''' ACREFTPS) equal the matching volume factors, and the time forms divide them by 60, 3600 or
    ''' 86400.
    ''' </summary>
    Private Const F3PM_TO_FT3PS As Double = 1 / 60
    Private Const F3PH_TO_FT3PS As Double = 1 / 3600
    Private Const F3PD_TO_FT3PS As Double = 1 / 86400
    Private Const M3PS_TO_FT3PS As Double = 35.31467
    Private Const M3PM_TO_FT3PS As Double = M3PS_TO_FT3PS / 60
    Private Const M3PH_TO_FT3PS As Double = M3PS_TO_FT3PS / 3600
    Private Const M3PD_TO_FT3PS As Double = M3PS_TO_FT3PS / 86400
    ''' <summary>
    ''' One cm^3 is 1e-6 m^3, so this gives 35.31467e-6 ≈ 3.531467e-5, the same as CM3_TO_FT3.
    ''' </summary>
    Private Const CM3PS_TO_FT3PS As Double = 1 / 100 / 100 / 100 * M3PS_TO_FT3PS
    Private Const CM3PM_TO_FT3PS As Double = CM3PS_TO_FT3PS / 60
    Private Const CM3PH_TO_FT3PS As Double = CM3PS_TO_FT3PS / 3600
    Private Const MM3PS_TO_FT3PS As Double = 1 / 1000 / 1000 / 1000 * M3PS_TO_FT3PS
    Private Const MM3PM_TO_FT3PS As Double = MM3PS_TO_FT3PS / 60
    Private Const MM3PH_TO_FT3PS As Double = MM3PS_TO_FT3PS / 3600
    Private Const LPS_TO_FT3PS As Double = 1 / 1000 * M3PS_TO_FT3PS
    Private Const LPM_TO_FT3PS As Double = LPS_TO_FT3PS / 60
    Private Const LPH_TO_FT3PS As Double = LPS_TO_FT3PS / 3600
    Private Const IN3PS_TO_FT3PS As Double = IN3_TO_FT3
    Private Const IN3PM_TO_FT3PS As Double = IN3PS_TO_FT3PS / 60
    Private Const IN3PH_TO_FT3PS As Double = IN3PS_TO_FT3PS / 3600
    Private Const GPS_TO_FT3PS As Double = 0.1336806
    Friend Const GPM_TO_FT3PS As Double = GPS_TO_FT3PS / 60
    Private Const GPH_TO_FT3PS As Double = GPS_TO_FT3PS / 3600
    Private Const GPD_TO_FT3PS As Double = GPS_TO_FT3PS / 86400
    Private Const GUKPS_TO_FT3PS As Double = GPS_TO_FT3PS * 1.201  'UK gallon is 1.201 U.S. gallons
    Private Const GUKPM_TO_FT3PS As Double = GUKPS_TO_FT3PS / 60
    Private Const GUKPH_TO_FT3PS As Double = GUKPS_TO_FT3PS / 3600
    Private Const GUKPD_TO_FT3PS As Double = GUKPS_TO_FT3PS / 86400
    Private Const BPS_TO_FT3PS As Double = 5.614426
    Private Const BPM_TO_FT3PS As Double = BPS_TO_FT3PS / 60
    Friend Const BPH_TO_FT3PS As Double = BPS_TO_FT3PS / 3600
    Private Const BPD_TO_FT3PS As Double = BPS_TO_FT3PS / 86400
    Private Const ACREFTPS_TO_FT3PS As Double = 43560
    Private Const ACREFTPM_TO_FT3PS As Double = ACREFTPS_TO_FT3PS / 60
    Private Const ACREFTPH_TO_FT3PS As Double = ACREFTPS_TO_FT3PS / 3600
    Private Const ACREFTPD_TO_FT3PS As Double = ACREFTPS_TO_FT3PS / 86400
#End Region

#Region "Unit Conversion Values for Mass to lbm"
    ''' <summary>
    ''' Each mass factor is the lbm in one of the named unit. Grams and metric tons are derived from
    ''' KG_TO_LBM.
    ''' </summary>
    Private Const TON_TO_LBM As Double = 2000
    Friend Const KG_TO_LBM As Double = 2.204623
    Private Const GRAM_TO_LBM As Double = 1 / 1000 * KG_TO_LBM
    Private Const SLUG_TO_LBM As Double = ONE_G
    Private Const MTON_TO_LBM As Double = 1000 * KG_TO_LBM
#End Region

#Region "Unit Conversion Values for Mass Flow to lbm/s"
    Private Const LBMPM_TO_LBMPS As Double = 1 / 60
    Private Const LBMPH_TO_LBMPS As Double = 1 / 3600
    Private Const LBMPD_TO_LBMPS As Double = 1 / 86400
    ''' <summary>
    ''' The mass-flow factors reuse the mass factors as the per-second value and divide by 60, 3600
    ''' or 86400 for the slower rates.
    ''' </summary>
    Private Const TPS_TO_LBMPS As Double = TON_TO_LBM
    Private Const TPM_TO_LBMPS As Double = TPS_TO_LBMPS / 60
    Private Const TPH_TO_LBMPS As Double = TPS_TO_LBMPS / 3600
    Private Const TPD_TO_LBMPS As Double = TPS_TO_LBMPS / 86400
    Private Const KGPS_TO_LBMPS As Double = KG_TO_LBM
    Private Const KGPM_TO_LBMPS As Double = KGPS_TO_LBMPS / 60
    Private Const KGPH_TO_LBMPS As Double = KGPS_TO_LBMPS / 3600
    Private Const KGPD_TO_LBMPS As Double = KGPS_TO_LBMPS / 86400
    Private Const GRAMPS_TO_LBMPS As Double = GRAM_TO_LBM
    Private Const GRAMPM_TO_LBMPS As Double = GRAM_TO_LBM / 60
    Private Const SLUGPS_TO_LBMPS As Double = SLUG_TO_LBM
    Private Const SLUGPM_TO_LBMPS As Double = SLUG_TO_LBM / 60
    Private Const SLUGPH_TO_LBMPS As Double = SLUG_TO_LBM / 3600
    Private Const SLUGPD_TO_LBMPS As Double = SLUG_TO_LBM / 86400
    Private Const MTPS_TO_LBMPS As Double = MTON_TO_LBM
    Private Const MTPM_TO_LBMPS As Double = MTON_TO_LBM / 60
    Private Const MTPH_TO_LBMPS As Double = MTON_TO_LBM / 3600
    Private Const MTPD_TO_LBMPS As Double = MTON_TO_LBM / 86400
#End Region

#Region "Unit Conversion Values for Temp to R"
    ''' <summary>
    ''' This is only a scale between kelvin and rankine degrees. It carries no offset, so on its own
    ''' it fits temperature differences.
    ''' </summary>
    Friend Const K_TO_R As Double = 1.8
#End Region

#Region "Unit Conversion Values for Pressure to psia"
    ''' <summary>
    ''' Each pressure factor is the psi equal to one of the named unit. The kPa and MPa values scale
    ''' PA_TO_PSI by 1000 and 1e6.
    ''' </summary>
    Private Const PSF_TO_PSI As Double = 0.006944444
    Friend Const PA_TO_PSI As Double = 0.0001450377
    Private Const KPA_TO_PSI As Double = PA_TO_PSI * 1000
    Private Const MPA_TO_PSI As Double = PA_TO_PSI * 1000000
    Private Const FTH2O_TO_PSI As Double = 0.4335275
    Private Const INH2O_TO_PSI As Double = 0.0361263
    ''' <summary>
    ''' One dyne/cm^2 is a tenth of a pascal, hence PA_TO_PSI / 10.
    ''' </summary>
    Private Const DYNPCM2_TO_PSI As Double = PA_TO_PSI * 1 / 10
    Private Const BAR_TO_PSI As Double = 14.50377
    Friend Const ATM_TO_PSI As Double = 14.69598
    Private Const INHG_TO_PSI As Double = 0.4911548
    Private Const MMHG_TO_PSI As Double = 0.01933678
    Private Const MMH20_TO_PSI As Double = 0.0014222953779958153
    Private Const KGPCM2_TO_PSI As Double = 14.2223
#End Region

#Region "Unit Conversion Values for Density to lbm/ft^3"
    ''' <summary>
    ''' Each density factor is the lbm/ft^3 equal to one of the named unit.
    ''' </summary>
    Private Const GRPCM3_TO_LBMFT3 As Double = 62.42796548856325
    Private Const GRPL_TO_LBMFT3 As Double = 0.062427965488563254
    Private Const KGPCM3_TO_LBMFT3 As Double = 62427.965488563255
    Private Const KGPL_TO_LBMFT3 As Double = 62.42796548856326
    Friend Const KGPM3_TO_LBMFT3 As Double = 0.06242796548856326
    ''' <summary>
    ''' The reciprocal of GAL_TO_FT3, about 7.4805, because one lbm per gallon spread over 0.1336806
    ''' ft^3 is that many lbm per ft^3.
    ''' </summary>
    Private Const LBMPGAL_TO_LBMFT3 As Double = 1 / GAL_TO_FT3
    Private Const LBMPIN3_TO_LBMFT3 As Double = 1728.0000110592
    Friend Const SGH20_TO_LBMFT3 As Double = 62.375
    Friend SGAIR_TO_LBMFT3 As Double 'Defined at runtime for IP users only
    Private Const SLPFT3_TO_LBMFT3 As Double = ONE_G
#End Region

#Region "Unit Conversions from centipoise to lbm/ft-sec"
    ''' <summary>
    ''' Takes one poise as 0.067197 lbm/ft-s, so one centipoise is 0.00067197.
    ''' </summary>
    Friend Const CP_TO_LBMPSFT As Double = 0.067197 / 100
#End Region

#Region "Unit Conversion Values to lbm/ft-sec"
    Private Const P_TO_LBMPSFT As Double = 0.067197
    Friend Const KGPSM_TO_LBMPSFT As Double = KG_TO_LBM * 100 / M_TO_FT / 100 '1 kg/s-m=0.6719690688969898 lbm/sec-ft
    Private Const PS_TO_LBMPSFT As Double = KGPSM_TO_LBMPSFT
    ''' <summary>
    ''' The per-cm and per-mm forms multiply the per-m factor by 100 and 1000, since the length sits
    ''' in the denominator.
    ''' </summary>
    Private Const KGPSCM_TO_LBMPSFT As Double = KGPSM_TO_LBMPSFT * 100
    Private Const KGPSMM_TO_LBMPSFT As Double = KGPSM_TO_LBMPSFT * 1000
    Private Const LBFHRPFT2_TO_LBMPSFT As Double = 115826.544
    Private Const LBFHRPIN2_TO_LBMPSFT As Double = 16679023.670321867
    Private Const LBFSPFT2_TO_LBMPSFT As Double = 32.17404
    Private Const LBFSPIN2_TO_LBMPSFT As Double = 4633.062130644963
    Private Const LBMPHRFT_TO_LBMPSFT As Double = 1 / 3600
    Private Const LBMPHRIN_TO_LBMPSFT As Double = 0.0033333334666666723
    Private Const LBMPSIN_TO_LBMPSFT As Double = 12.00000048000002
#End Region

#Region "Unit Conversions from to Stoke to 1e6 * cSt"
    ''' <summary>
    ''' Kinematic viscosity factors give centistokes per one of the named unit. One m^2/s is 1e6
    ''' cSt, and one cm^2/s (a stoke) is 1e6 / 1e4 = 100 cSt.
    ''' </summary>
    Private Const STOKE_TO_CSTOKE As Double = 100
    Friend Const M2PS_TO_CSTOKE As Double = 1000000
    Private Const M2PM_TO_CSTOKE As Double = 1000000 / 60
    Private Const M2PHR_TO_CSTOKE As Double = 1000000 / 3600
    Private Const CM2PS_TO_CSTOKE As Double = 1000000 / 10000
    Private Const CM2PM_TO_CSTOKE As Double = CM2PS_TO_CSTOKE / 60
    Private Const CM2PHR_TO_CSTOKE As Double = CM2PS_TO_CSTOKE / 3600
#End Region

    ''' <summary>
    ''' The square-foot and square-inch forms build on this value. The inch forms divide by 144, the
    ''' number of in^2 in one ft^2.
    ''' </summary>
    Private Const FT2PS_TO_CSTOKE As Double = 92903.03405420571
    Private Const FT2PM_TO_CSTOKE As Double = FT2PS_TO_CSTOKE / 60
    Private Const FT2PHR_TO_CSTOKE As Double = FT2PS_TO_CSTOKE / 3600
    Private Const IN2PS_TO_CSTOKE As Double = FT2PS_TO_CSTOKE / 144
    Private Const IN2PM_TO_CSTOKE As Double = IN2PS_TO_CSTOKE / 60
    Private Const IN2PHR_TO_CSTOKE As Double = IN2PS_TO_CSTOKE / 3600

#Region "Unit Conversion from Power to BTU/s"
    Friend Const HP_TO_BTUPS As Double = 0.7069
#End Region

#Region "Unit Conversion to BTU"
    ''' <summary>
    ''' Energy factors give Btu per one of the named unit. KCAL_TO_BTU is 1000 times CAL_TO_BTU.
    ''' </summary>
    Friend Const FT_LBF_TO_BTU As Double = 0.001285942
    Friend Const CAL_TO_BTU As Double = 0.003968
    Friend Const KCAL_TO_BTU As Double = 1000 * CAL_TO_BTU
    Friend Const KJ_TO_BTU As Double = 0.9484607
#End Region

#Region "Unit Conversion to KWHR"
    ''' <summary>
    ''' Factors in the kWh group, with the time forms MJ and WHR scaled from KJ and 1000.
    ''' </summary>
    Private Const BTU_TO_KWHR As Double = 3414.45852
    Private Const CAL_TO_KWHR As Double = 13.54857140736
    Private Const KCAL_TO_KWHR As Double = CAL_TO_KWHR * 1000
    Private Const KJ_TO_KWHR As Double = 3600
    Private Const MJ_TO_KWHR As Double = KJ_TO_KWHR / 1000
    ''' <summary>
    ''' This is the only Integer in the group. It widens to Double wherever it is mixed with Double
    ''' values.
    ''' </summary>
    Private Const MWHR_TO_KWHR As Integer = 1000
    Private Const WHR_TO_KWHR As Double = 1 / 1000
    Private Const HPHR_TO_KWHR As Double = 8689250.6200368
#End Region

#Region "Unit Conversion Values to Btu/s "
    ''' <summary>
    ''' Each power factor is the Btu/s equal to one of the named unit. The kilojoule and calorie
    ''' rates reuse the energy factors divided by 3600 or 86400.
    ''' </summary>
    Private Const BTUPM_TO_BTUPS As Double = 1 / 60
    Private Const BTUPH_TO_BTUPS As Double = 1 / 3600
    Private Const BTUPD_TO_BTUPS As Double = 1 / 86400
    Friend Const FPPS_TO_BTUPS As Double = 0.001285942
    Private Const FPPM_TO_BTUPS As Double = FPPS_TO_BTUPS / 60
    Private Const FPPH_TO_BTUPS As Double = FPPS_TO_BTUPS / 3600
    Private Const FPPD_TO_BTUPS As Double = FPPS_TO_BTUPS / 86400
    Private Const KJPH_TO_BTUPS As Double = KJ_TO_BTU / 3600
    Private Const KJPD_TO_BTUPS As Double = KJ_TO_BTU / 86400
    ''' <summary>
    ''' The watt value gives about 0.000948 Btu/s, and KW_TO_BTUPS multiplies it by 1000.
    ''' </summary>
    Friend Const WATT_TO_BTUPS As Double = 0.9484516 / 1000
    Private Const KW_TO_BTUPS As Double = 1000 * WATT_TO_BTUPS
    Private Const MW_TO_BTUPS As Double = 948.4517
    Private Const CALPS_TO_BTUPS As Double = CAL_TO_BTU
    Private Const CALPM_TO_BTUPS As Double = CALPS_TO_BTUPS / 60
    Private Const CALPH_TO_BTUPS As Double = CALPS_TO_BTUPS / 3600
    Private Const CALPD_TO_BTUPS As Double = CALPS_TO_BTUPS / 86400
    Private Const KCALPS_TO_BTUPS As Double = KCAL_TO_BTU
    Private Const KCALPM_TO_BTUPS As Double = KCALPS_TO_BTUPS / 60
    Private Const KCALPH_TO_BTUPS As Double = KCALPS_TO_BTUPS / 3600
    Private Const KCALPD_TO_BTUPS As Double = KCALPS_TO_BTUPS / 86400
#End Region

#Region "Unit Conversion to MdynPcm"
   ''' <summary>
   ''' Surface-tension style factors in dyne/cm. One N/m equals 1000 dyne/cm.
   ''' </summary>
   Friend Const NPM_TO_DYNPCM As Double = 1000
#End Region

#Region "Unit Conversion Values to lbm/(ft-s)"
    Private Const NPCM_TO_DYNPCM As Double = 100000
    Private Const LBFPFT_TO_DYNPCM As Double = 14593.903354144
    Private Const LBFPIN_TO_DYNPCM As Double = 175126.840249728
#End Region

#Region "Unit Conversion Values to lbm/ft"
    Private Const KGPCM_TO_LBMFT As Double = KGPSM_TO_LBMPSFT * 100 '   1 kg/cm - sec=67.19690689 lbm / sec
    Friend Const KGPM_TO_LBMFT As Double = 0.6719690688969898
    Private Const LBMPIN_TO_LBMFT As Double = LBMPSIN_TO_LBMPSFT
#End Region

#Region "Unit Conversion Values for a Percent to a Decimal"
    ''' <summary>
    ''' Multiply a percent by this to get a fraction, so 25 becomes 0.25.
    ''' </summary>
    Friend Const PCT_TO_DEC As Double = 0.01
#End Region

#Region "Standard Temperatures, Pressures, Densities"
    ''' <summary>
    ''' These are plain fields, not constants, so they stay 0 until some code assigns them. Anything
    ''' that divides by them before that will see zero.
    ''' </summary>
    Friend STP_DENSITY As Double
    Friend NORMAL_DENSITY As Double
    Friend STP_PRESSURE As Double
    Friend STP_TEMPERATURE As Double
#End Region

#Region "Thermal Conversion Values"
    ''' <summary>
    ''' Thermal conductivity, specific heat and specific energy factors from SI to the English units
    ''' named.
    ''' </summary>
    Friend Const WPMK_TO_BTUPFT_HR_R As Double = 0.5781760768583655
    Friend Const JPKG_K_TO_BTUP_LBM_R As Double = 0.0002390080349842631
    Friend Const JPKG_TO_BTUPLBM As Double = 0.0004302144629716736
    Friend Const R_Universal As Double = 1.98720475086
#End Region

#End Region

#End Region

#Region "Functions"
#Region "Public"

    ''' <summary>
    ''' Returns the first family index from 0 to UNIT_FAMILY_COUNT - 1 that IsUnitsInFamily accepts
    ''' for the name. If no family matches, it falls back to UNIT_TYPE_TIME_INVERSE when the trimmed
    ''' name is in TimeInverseUnits, and otherwise it returns -1.
    ''' </summary>
    Friend Function GetUnitFamilyIndexFromUnitName(CheckUnitName As String) As Integer
        ' Errors inside the loop are ignored only when EXE_Mode is set. Otherwise they propagate
        ' to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim TmpIdx As Integer
        Dim Idx As Integer

        TmpIdx = -1
        For Idx = 0 To UNIT_FAMILY_COUNT - 1
            If IsUnitsInFamily(Idx, CheckUnitName) Then
                TmpIdx = Idx
                Exit For
            End If
        Next
        ' Array.IndexOf uses ordinary equality, not Option Compare Text, so this lookup is exact
        ' and case-sensitive. The name is trimmed here but not in the loop above.
        If TmpIdx = -1 AndAlso Array.IndexOf(TimeInverseUnits, Trim(CheckUnitName)) >= 0 Then TmpIdx = UNIT_TYPE_TIME_INVERSE

        Return TmpIdx

    End Function

    ''' <summary>
    ''' Returns the multiplier that takes a value in oldUnits to NewUnits for the given quantity
    ''' type. Each case calls one helper for both names and divides, so the shared base unit
    ''' cancels. For example, if the length helper gives 3.28084 for "m" and 1 for "ft", then m to
    ''' ft yields 3.28084. Only ratios are formed, so offsets such as gauge pressure are not handled
    ''' here.
    ''' </summary>
    Friend Function GetConversionFactor(ByVal unitType As Integer, ByVal oldUnits As String, ByVal NewUnits As String) As Double
        ' Names that match, ignoring case, short-circuit to 1 without calling any helper.
        If oldUnits = NewUnits Then
            GetConversionFactor = 1
            Exit Function
        End If

        Select Case unitType
            Case Is = UNIT_LENGTH, UNIT_DIAMETER
                GetConversionFactor = Convert_To_Feet(oldUnits) / Convert_To_Feet(NewUnits)
            Case Is = UNIT_AREA
                GetConversionFactor = Convert_To_Feet_Squared(oldUnits) / Convert_To_Feet_Squared(NewUnits)
            Case Is = UNIT_VOLUME
                GetConversionFactor = Convert_To_Feet_Cubed(oldUnits) / Convert_To_Feet_Cubed(NewUnits)
            Case Is = UNIT_VELOCITY
                GetConversionFactor = Convert_to_FPS(oldUnits) / Convert_to_FPS(NewUnits)
            Case Is = UNIT_VOLUMETRIC_FLOW
                GetConversionFactor = Convert_To_CFS(oldUnits) / Convert_To_CFS(NewUnits)
            Case UNIT_TYPE_PRES_ABS
                GetConversionFactor = Convert_To_psiaOLD(oldUnits) / Convert_To_psiaOLD(NewUnits)
            Case Is = UNIT_MASS
                GetConversionFactor = Convert_To_lbm_s(oldUnits) / Convert_To_lbm_s(NewUnits)
            Case UNIT_TEMPERATURE_DIFF
                GetConversionFactor = Convert_To_DeltaRankine(oldUnits) / Convert_To_DeltaRankine(NewUnits)
            Case Is = UNIT_DENSITY
                GetConversionFactor = Convert_To_lbm_ft3(oldUnits) / Convert_To_lbm_ft3(NewUnits)
            Case Is = UNIT_POWER, UNIT_TOTAL_POWER
                GetConversionFactor = Convert_To_Btu_p_s(oldUnits) / Convert_To_Btu_p_s(NewUnits)
            Case Is = UNIT_RELATIVE_ROUGHNESS
                GetConversionFactor = Convert_To_PsiaPerFt(oldUnits) / Convert_To_PsiaPerFt(NewUnits)
            Case Is = UNIT_HEAT_FLUX_DENSITY       'BTU / s - ft2
                GetConversionFactor = Convert_To_Btu_p_s_ft2(oldUnits) / Convert_To_Btu_p_s_ft2(NewUnits)
            Case UNIT_COEFFICIENT_OF_THERMAL_CONDUCTIVITY
                GetConversionFactor = Convert_To_Btu_p_hr_ft_R(oldUnits) / Convert_To_Btu_p_hr_ft_R(NewUnits)
            Case Is = UNIT_SPECIFIC_HEAT                'Btu / (lbm - R)
                GetConversionFactor = Convert_To_Btu_p_lbm_R(oldUnits) / Convert_To_Btu_p_lbm_R(NewUnits)
            Case Is = UNIT_THERMAL_CONDUCTIVITY        'Btu / h - ft2 - R
                GetConversionFactor = Convert_To_Btu_p_hr_ft2_R(oldUnits) / Convert_To_Btu_p_hr_ft2_R(NewUnits)
            Case Is = UNIT_FOULING_FACTOR        'hr-R/Btu
                GetConversionFactor = Convert_To_hr_R_p_Btu(oldUnits) / Convert_To_hr_R_p_Btu(NewUnits)
            Case Is = UNIT_DYNAMIC_VISCOSITY       'Value for lbm / ft - sec
                GetConversionFactor = Convert_To_lbm_p_sec_ft(oldUnits) / Convert_To_lbm_p_sec_ft(NewUnits)
            Case Is = UNIT_CAPITAL_COST               'Value for '/ yr
                GetConversionFactor = Convert_To_USDollars(oldUnits) / Convert_To_USDollars(NewUnits)
            Case Is = UNIT_ENTHALPY
                GetConversionFactor = Convert_To_Btu_p_lbm(oldUnits) / Convert_To_Btu_p_lbm(NewUnits)
            Case Is = UNIT_TIME
                GetConversionFactor = Convert_To_hrs(oldUnits) / Convert_To_hrs(NewUnits)
            Case UNIT_UNITLESS 'Unitless
                GetConversionFactor = Convert_To_FtPerFt(oldUnits) / Convert_To_FtPerFt(NewUnits)
            Case UNIT_LINEAR_MASS_DENSITY
                GetConversionFactor = Convert_To_lbm_p_ft(oldUnits) / Convert_To_lbm_p_ft(NewUnits)
            Case UNIT_MASS_CHARGE
                GetConversionFactor = Convert_To_lbm(oldUnits) / Convert_To_lbm(NewUnits)
            ' Percent, and any type not listed, pass values through unchanged with a factor of 1.
            Case UNIT_PERCENT
                GetConversionFactor = 1
            Case Else
                GetConversionFactor = 1
        End Select

    End Function

    ''' <summary>
    ''' Returns the index of the first ACTIVE family that has no ACTIVE unit, or -1 when none is
    ''' found. A FamilyType of -1 scans indices 0 to FUNCTION_COUNT - 1, and any other value checks
    ''' only that family.
    ''' </summary>
    Public Function CheckForAtleastOne(ByVal FamilyType As Integer) As Integer
        Dim idx_loop1, idx_loop2, idx_loop3 As Integer

        If FamilyType = -1 Then 'Check all Families
            idx_loop2 = 0
            idx_loop3 = FUNCTION_COUNT - 1
        Else 'Check a particular FamilyType
            idx_loop2 = FamilyType
            idx_loop3 = FamilyType
        End If

        ' The For bounds are evaluated once at loop entry, so reusing idx_loop2 as the inner
        ' counter below does not change the outer range.
        For idx_loop1 = idx_loop2 To idx_loop3
            With UnitFamily(idx_loop1)
                If .FamilyStatus = ACTIVE Then
                    CheckForAtleastOne = 0
                    For idx_loop2 = 1 To .NumUnits
                        If .UnitType(idx_loop2).Status = ACTIVE Then
                            CheckForAtleastOne = -1
                            Exit For
                        End If
                    Next
                    ' Under Option Strict Off, Not works bitwise on the Integer. Not 0 is -1
                    ' (True), which means no active unit was found. Not -1 is 0 (False).
                    If Not CheckForAtleastOne Then
                        CheckForAtleastOne = idx_loop1
                        Exit Function
                    End If
                End If
            End With
        Next

        CheckForAtleastOne = -1

    End Function

    ''' <summary>
    ''' Gives back the value and units in absolute pressure. Units that are already absolute are
    ''' returned unchanged. For gauge units, the absolute name is chosen first, and ConvertPressure
    ''' then converts the value between the two names.
    ''' </summary>
    Friend Sub CnvToAbsPress(ByVal OldValue As Double, ByVal oldUnits As String, ByRef NewValue As Double, ByRef NewUnits As String)
        Dim Pos As Integer

        If IsPressAbsolute(oldUnits) Then
            NewValue = OldValue
            NewUnits = oldUnits
        Else
            Pos = InStr(oldUnits, "(g)", CompareMethod.Text)
            ' The slice also drops the character just before "(g)". For "psig(g)", Pos is 5 and
            ' Left takes 3 characters, giving "psi". At least one character must come before the
            ' separator, otherwise Left gets a negative length and throws.
            If Pos > 0 Then 'General gauge pressures - Example psig(g)
                NewUnits = Trim(Left(oldUnits, Pos - 2))
            Else
                ' Matching is case-insensitive. Any unrecognized gauge name is treated as
                ' psi-based and mapped to psia.
                Select Case oldUnits
                    Case Is = "psig"
                        NewUnits = "psia"
                    Case Is = "psfg"
                        NewUnits = "psfa"
                    Case Is = "barG"
                        NewUnits = "bar"
                    Case Else
                        NewUnits = "psia"
                End Select
            End If

            NewValue = ConvertPressure(OldValue, oldUnits, NewUnits)
        End If
    End Sub

    ''' <summary>
    ''' Returns the unit name used for a pressure difference. Absolute names are returned as they
    ''' are. Gauge names are mapped the same way as in CnvToAbsPress, but to the differential forms,
    ''' and the "(g)" slice is not trimmed.
    ''' </summary>
    Public Function CnvToPressDiff(ByVal PressureUnits As String) As String
        Dim Pos As Integer

        If IsPressAbsolute(PressureUnits) Then
            CnvToPressDiff = PressureUnits
        Else
            Pos = InStr(PressureUnits, "(g)", CompareMethod.Text)
            If Pos > 0 Then 'General gauge pressures - Example psig(g)
                CnvToPressDiff = Left(PressureUnits, Pos - 2)
            Else
                Select Case PressureUnits
                    Case Is = "psig"
                        CnvToPressDiff = "psid"
                    Case Is = "psfg"
                        CnvToPressDiff = "psfd"
                    Case Is = "barG"
                        CnvToPressDiff = "bar"
                    Case Else
                        CnvToPressDiff = "psid"
                End Select
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the number of the named units equal to one Btu/hr-ft-R, so multiplying a value in
    ''' the base unit by it converts that value. For example, "Btu/s-ft-R" gives 1/3600 ≈ 0.000278.
    ''' The name is trimmed and matched without regard to case.
    ''' </summary>
    Public Function Convert_From_Btu_p_hr_ft_R(ByVal Units As String) As Double

        Units = Trim(Units)

        Select Case Units
            Case Is = "Btu/hr-ft-R"
                Convert_From_Btu_p_hr_ft_R = 1
            Case Is = "Btu/s-ft-R"
                Convert_From_Btu_p_hr_ft_R = LBMPHRFT_TO_LBMPSFT
            Case Is = "Btu-in/s-ft2-R"
                Convert_From_Btu_p_hr_ft_R = LBMPHRIN_TO_LBMPSFT
            Case Is = "cal/s-cm-K"
                Convert_From_Btu_p_hr_ft_R = 0.004134122983870968
            Case Is = "lbf/hr-R"
                Convert_From_Btu_p_hr_ft_R = 777.6400490846399
            Case Is = "lbf/s-R" 'lbmf/s-R
                Convert_From_Btu_p_hr_ft_R = 0.2160111247457333
            Case Is = "kW/m-K" 'kW/m-K
                Convert_From_Btu_p_hr_ft_R = 0.0017295769230607023
            Case Is = "W/m-K" 'W/m-K
                Convert_From_Btu_p_hr_ft_R = 1.7295769230607023
            ' An unknown name beeps and shows a modal warning on every call. It then returns 1, so
            ' the value passes through unconverted instead of stopping the run.
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the thermal conductivity" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbNewLine & vbNewLine & Space(6) & Units, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AFTAppName)
                Convert_From_Btu_p_hr_ft_R = 1
        End Select
    End Function

    ''' <summary>
    ''' Uses the same pattern for convection coefficients with base Btu/hr-ft2-R. The per-second
    ''' form again uses the 1/3600 factor, and unknown names warn and return 1.
    ''' </summary>
    Public Function Convert_From_Btu_p_hr_ft2_R(ByVal Units As String) As Double

        Units = Trim(Units)

        Select Case Units
            Case Is = "Btu/hr-ft2-R"
                Convert_From_Btu_p_hr_ft2_R = 1
            Case Is = "Btu/s-ft2-R"
                Convert_From_Btu_p_hr_ft2_R = LBMPHRFT_TO_LBMPSFT
            Case Is = "kW/m2-K"
                Convert_From_Btu_p_hr_ft2_R = 0.005674465152254476
            Case Is = "W/m2-K"
                Convert_From_Btu_p_hr_ft2_R = 5.674465152254475
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the convection coefficient" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbNewLine & vbNewLine & Space(6) & Units, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AFTAppName)
                Convert_From_Btu_p_hr_ft2_R = 1
        End Select
    End Function

    ''' <summary>
    ''' Gives the factor from Btu/lbm to the named enthalpy unit. It returns 1 for the base name and
    ''' 1 after a warning for any unrecognized name.
    ''' </summary>
    Public Function Convert_From_Btu_p_lbm(ByVal Units As String) As Double

        Units = Trim(Units)

        Select Case Units
            Case Is = "Btu/lbm"
                Convert_From_Btu_p_lbm = 1
            Case Is = "ft-lbf/lbm"
                Convert_From_Btu_p_lbm = 777.6400490846399
            Case Is = "kJ/kg"
                Convert_From_Btu_p_lbm = 2.3244220872831107
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the enthalpy" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbNewLine & vbNewLine & Space(6) & Units, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AFTAppName)
                Convert_From_Btu_p_lbm = 1
        End Select
    End Function

    ''' <summary>
    ''' Gives the factor from Btu/lbm-R to the named specific-heat unit. It follows the same trim,
    ''' case-insensitive match and warn-then-1 fallback as the other Convert_From routines.
    ''' </summary>
    Public Function Convert_From_Btu_p_lbm_R(ByVal Units As String) As Double

        Units = Trim(Units)

        Select Case Units
            Case Is = "Btu/lbm-R"
                Convert_From_Btu_p_lbm_R = 1
            Case Is = "cal/g-K"
                Convert_From_Btu_p_lbm_R = 1.000080997983871
            Case Is = "ft-lbf/lbm-R"
                Convert_From_Btu_p_lbm_R = 777.6400490846399
            Case Is = "kJ/kg-K"
                Convert_From_Btu_p_lbm_R = 4.1839597571096
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the specific heat" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbNewLine & vbNewLine & Space(6) & Units, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AFTAppName)
                Convert_From_Btu_p_lbm_R = 1
        End Select
    End Function

#End Region
#End Region

End Module
