' Maps a unit label to a multiplicative factor for density, viscosity, mass flow, pressure,
' pressure gradient, flow resistance, thermal conductivity and convection coefficient. Each
' function trims the label, picks a factor in a Select Case and returns it. The Convert_From
' functions give the factor that turns a base-unit value into the named unit. The two Convert_To
' functions give the factor that turns a value in the named unit into the base unit. Option
' Compare Text makes every Select Case match ignore case, so "KPA" reaches the "kPa" branch, and
' the functions share no state, so they can be called in any order.
Option Compare Text

Partial Friend Module Units

   'WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING 
   'WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING 
   'This module contains all of the different units that are used by the program.
   'There can NEVER be more that one copy of any unit kept in this file.
   ' 
   'Before adding  a new unit do a Find on it.

   'WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING 
   'WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING WARNING 

   'Commonly used units are defined in this file.
   '
   'All units that can be used in the program are implemented
   'here with conversions to and from the base units. Conversion
   'routines are provided through a dual naming scheme; the first naming
   'method is Convert_to_<unit_base_name>_<converted_units>, the second is
   'Convert_from_<unit_base_name>_<converted_units>.
   '
   'In general, for speed and transparency constants are stored immediately
   'adjacent to their conversion equation. The exception to this rule is
   'where the constant is used in algebraic conversion factors (e.g., multiplied
   'or divided by).

   'All input and output units are standardized to their U.S. spelling
   '(e.g, liter not litre, meter not metre, cubic not cubit).

   'Note that property values, flow rates, linespacings etc. should be saved in their base units.
   'This avoids accumulated conversion error. Use the value array to recorded values in base units.





   Public Function Convert_From_lbm_ft3(ByVal Units As String) As Double
      ' Only leading and trailing spaces are removed; inner spaces still count, so "S.G.  water"
      ' with two inner spaces falls through to Case Else.
      Units = Trim(Units)
      Dim factor As Double
      ' Base is lbm/ft3 and the factor multiplies a base value: 2 lbm/ft3 times 16.018462113476996
      ' gives about 32.04 kg/m3.
      Select Case Units
         ' Both spellings share one branch and so yield the same factor.
         Case "gram/cm3", "g/cm3"
            factor = 0.016018462113477
         Case "gram/liter"
            factor = 16.018462113476996
         Case "kg/cm3"
            factor = 1.6018462113476996E-05
         Case "kg/liter"
            factor = 0.016018462113476996
         Case "kg/m3"
            factor = 16.018462113476996
         Case "lbm/ft3"
            factor = 1
         Case "lbm/gal"
            factor = 0.1336806
         Case "lbm/in3"
            factor = 0.0005787037
         Case "S.G. water", "S.G."
            factor = 0.01603206412825651
         Case "S.G. air"
            ' Derived as the reciprocal of a module-level constant rather than stored as a
            ' literal, so changing SGAIR_TO_LBMFT3 changes this factor too.
            factor = 1 / SGAIR_TO_LBMFT3
         Case "slug/ft3"
            factor = 0.03108095843729914
         Case Else
            ' Empty or unrecognised labels land here; the message shows the trimmed label,
            ' indented by six spaces.
            Dim msg As Object = "An incorrect set of units was passed to the density" + " conversion routine. Subsequent processing may be in error. Unknown units are:" + vbCrLf + vbCrLf + Space(6) + Units
            Beep()
            ' MsgBox is modal, so the calling code waits until the user dismisses it; the factor
            ' of 1 that follows leaves the value numerically unchanged.
            MsgBox(msg, MsgBoxStyle.Exclamation, GlobalMod.AFTAppName)
            factor = 1
      End Select
      Return factor
   End Function

   Public Function Convert_From_lbm_p_sec_ft(ByVal Units As String) As Double
      Units = Trim(Units)
      Dim factor As Double
      ' Base is lbm/s-ft: 0.001 lbm/s-ft times 1488.16 gives about 1.49 centipoise. The poise
      ' factor is exactly one hundredth of the centipoise factor, and Pa-sec shares the kg/sec-m
      ' factor.
      Select Case Units
         Case "centipoise"
            factor = 1488.1616738842506
         Case "kg/sec-cm"
            factor = 0.01488163735931268
         Case "kg/sec-m"
            factor = 1.488163735931268
         Case "kg/sec-mm"
            factor = 0.001488163735931268
         Case "lbf-hr/ft2"
            factor = 8.633599565916428E-06
         Case "lbf-hr/in2"
            factor = 5.99555477446422E-08
         Case "lbf-s/ft2"
            factor = 0.03108095843729914
         Case "lbf-s/in2"
            factor = 0.0002158399718807119
         Case "lbm/hr-ft"
            factor = 3600
         Case "lbm/hr-in"
            ' Equals 3600 times the rounded 0.08333333 used for lbm/s-in, so it sits slightly
            ' below 300.
            factor = 299.999988
         Case "lbm/s-ft"
            factor = 1
         Case "lbm/s-in"
            factor = 0.08333333
         Case "Pa-sec"
            factor = 1.488163735931268
         Case "poise"
            factor = 14.881616738842506
         Case Else
            Dim msg As Object = "An incorrect set of units was passed to the viscosity" + " conversion routine. Subsequent processing may be in error. Unknown units are:" + vbCrLf + vbCrLf + Space(6) + Units
            Beep()
            MsgBox(msg, MsgBoxStyle.Exclamation, GlobalMod.AFTAppName)
            factor = 1
      End Select
      Return factor
   End Function

   Public Function Convert_from_lbm_s(ByVal Units As String) As Double
      Units = Trim(Units)
      Dim factor As Double
      ' Base is lbm/sec; plain time conversions multiply by the seconds in the target period, e.g.
      ' 60 for lbm/min and 3600 for lbm/hr.
      Select Case Units
         Case "gram/sec"
            factor = 453.5922921968971
         Case "gram/min"
            factor = 27215.53753181383
         Case "kg/sec"
            factor = 0.4535922921968971
         Case "kg/min"
            factor = 27.215537531813826
         Case "kg/hr"
            factor = 1632.9322519088296
         Case "kg/day"
            factor = 39190.374045811914
         Case "lbm/sec"
            factor = 1
         Case "lbm/min"
            factor = 60
         Case "lbm/hr"
            factor = 3600
         Case "lbm/day"
            ' The per-day pound rate takes its seconds-per-day count from DAY_TO_SEC instead of a
            ' literal.
            factor = DAY_TO_SEC
         Case "m-ton/sec"
            factor = 0.00045359229219689716
         Case "m-ton/min"
            factor = 0.02721553753181383
         Case "m-ton/hr"
            factor = 1.6329322519088296
         Case "m-ton/day"
            factor = 39.190374045811915
         ' Standard-volume units divide by a reference density, NORMAL_DENSITY for the N labels
         ' and STP_DENSITY for the s labels. In the MM variants, dividing by 0.000001 scales the
         ' inner product up a million times, so MMNcfh works out to 3600 / (NORMAL_DENSITY ×
         ' 1,000,000).
         Case "MMNcfh"
            factor = 1 / (NORMAL_DENSITY * 0.0002777777777777778 / 0.000001)
         Case "MMNcfd"
            factor = 1 / (NORMAL_DENSITY * 1.1574074074074073E-05 / 0.000001)
         Case "MMNm3/h"
            ' Metric volumes divide the density by KGPM3_TO_LBMFT3 before applying the per-hour or
            ' per-day rate constant, and the whole product is then inverted as in the cubic-foot
            ' cases.
            factor = 1 / (NORMAL_DENSITY / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS / 0.000001)
         Case "MMNm3/d"
            factor = 1 / (NORMAL_DENSITY / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS / 0.000001)
         Case "MMscfh"
            factor = 1 / (STP_DENSITY * 0.0002777777777777778 / 0.000001)
         Case "MMscfd"
            ' Written without outer parentheses, but 1 / STP_DENSITY / (1/86400) × 0.000001 equals
            ' 86400 / (STP_DENSITY × 1,000,000), the same form as MMscfh with a day in place of an
            ' hour.
            factor = 1 / STP_DENSITY / 1.1574074074074073E-05 * 0.000001
         Case "MMsm3/h"
            factor = 1 / (STP_DENSITY / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS / 0.000001)
         Case "MMsm3/d"
            factor = 1 / (STP_DENSITY / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS / 0.000001)
         Case "Ncfs"
            ' Per second needs no time factor, so the factor is just the reciprocal of the
            ' density.
            factor = 1 / NORMAL_DENSITY
         Case "Ncfm"
            factor = 1 / (NORMAL_DENSITY * 0.016666666666666666)
         Case "Ncfh"
            factor = 1 / (NORMAL_DENSITY * 0.0002777777777777778)
         Case "Ncfd"
            factor = 1 / (NORMAL_DENSITY * 1.1574074074074073E-05)
         Case "Nm3/s"
            ' The per-second metric case uses the literal 2.204623 in the place where the other
            ' metric cases use a named rate constant.
            factor = 1 / (NORMAL_DENSITY / KGPM3_TO_LBMFT3 * 2.204623)
         Case "Nm3/m"
            factor = 1 / (NORMAL_DENSITY / KGPM3_TO_LBMFT3 * KGPM_TO_LBMPS)
         Case "Nm3/h"
            factor = 1 / (NORMAL_DENSITY / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS)
         Case "Nm3/d"
            factor = 1 / (NORMAL_DENSITY / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS)
         Case "scfs"
            factor = 1 / STP_DENSITY
         Case "scfh"
            ' Dividing by 1/3600 equals multiplying by 3600, which gives the same result as the
            ' parenthesised form used for scfd.
            factor = 1 / STP_DENSITY / 0.0002777777777777778
         Case "scfm"
            factor = 1 / STP_DENSITY / 0.016666666666666666
         Case "scfd"
            factor = 1 / (STP_DENSITY * 1.1574074074074073E-05)
         Case "sm3/s"
            factor = 1 / (STP_DENSITY / KGPM3_TO_LBMFT3 * 2.204623)
         Case "sm3/m"
            factor = 1 / (STP_DENSITY / KGPM3_TO_LBMFT3 * KGPM_TO_LBMPS)
         Case "sm3/h"
            factor = 1 / (STP_DENSITY / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS)
         Case "sm3/d"
            factor = 1 / (STP_DENSITY / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS)
         Case "slug/sec"
            factor = 0.03108095843729914
         Case "slug/min"
            factor = 1.8648575062379484
         Case "slug/hr"
            factor = 111.89145037427691
         Case "slug/day"
            factor = 2685.394808982646
         Case "ton/sec"
            ' A factor of 0.0005 implies 2000 lbm per ton; the per-minute, per-hour and per-day
            ' rows scale it by 60, 3600 and 86400.
            factor = 0.0005
         Case "ton/min"
            factor = 0.03
         Case "ton/hr"
            factor = 1.7999999999999998
         Case "ton/day"
            factor = 43.2
         Case Else
            Dim msg As Object = "An incorrect set of units was passed to the mass flow rate" + " conversion routine. Subsequent processing may be in error. Unknown units are:" + vbCrLf + vbCrLf + Space(6) + Units
            Beep()
            MsgBox(msg, MsgBoxStyle.Exclamation, GlobalMod.AFTAppName)
            factor = 1
      End Select
      Return factor
   End Function

   Public Function Convert_From_psiaOLD(ByVal Units As String) As Double
      Units = Trim(Units)
      Dim factor As Double
      Select Case Units
         ' Base is psia: 14.7 psia times 0.06894759 gives about 1.0135 bar.
         Case "atm"
            factor = 0.068045819332906
         Case "bar"
            factor = 0.06894759086775369
         Case "dyn/cm2"
            factor = 68947.5908677537
         Case "ft. H2O std."
            factor = 2.3066587471383015
         Case "in. H2O std."
            factor = 27.68066477884533
         Case "in. Hg"
            factor = 2.0360179723378455
         Case "kg/cm2"
            factor = 0.07031211548061846
         Case "kPa"
            factor = 6.89475908677537
         Case "mm Hg"
            factor = 51.71491840937322
         Case "mm H2O std."
            factor = 703.0888347602731
         Case "MPa"
            factor = 0.006894759086775369
         Case "Pascals"
            factor = 6894.759086775369
         ' The absolute, plain and differential psi spellings all return 1, and the three psf
         ' spellings share one factor. Because the factor is a pure multiplier, no atmospheric
         ' offset is added for any of them.
         Case "psia"
            factor = 1
         Case "psi"
            factor = 1
         Case "psid"
            factor = 1
         Case "psf"
            factor = 144.0000092160006
         Case "psfa"
            factor = 144.0000092160006
         Case "psfd"
            factor = 144.0000092160006
         Case Else
            Dim msg As Object = "An incorrect set of units was passed to the pressure" + " conversion routine. Subsequent processing may be in error. Unknown units are:" + vbCrLf + vbCrLf + Space(6) + Units
            Beep()
            MsgBox(msg, MsgBoxStyle.Exclamation, GlobalMod.AFTAppName)
            factor = 1
      End Select
      Return factor
   End Function

   Public Function Convert_From_psiaPerFt(ByVal Units As String) As Double
      Units = Trim(Units)
      Dim factor As Double
      ' Base is psi/ft, and each per-100-length label is 100 times its per-length counterpart:
      ' 0.43 psi/ft becomes 43 psi/100 ft, and kPa/100 m is 100 times kPa/m.
      Select Case Units
         Case "kPa/m"
            factor = 22.620601402256103
         Case "kPa/100 m"
            factor = 2262.0601402256107
         Case "MPa/m"
            factor = 0.022620601402256104
         Case "MPa/100 m"
            factor = 2.26206014022561
         Case "Pascals/m"
            factor = 22620.601402256103
         Case "Pascals/100 m"
            factor = 2262060.14022561
         Case "psf/ft"
            factor = 144.0000092160006
         Case "psf/in"
            factor = 12.000000288000019
         Case "psf/100 ft"
            factor = 14400.000921600058
         Case "psi/ft"
            factor = 1
         Case "psi/in"
            factor = 0.08333333
         Case "psi/100 ft"
            factor = 100
         Case Else
            Dim msg As Object = "An incorrect set of units was passed to the pressure gradient" + " conversion routine. Subsequent processing may be in error. Unknown units are:" + vbCrLf + vbCrLf + Space(6) + Units
            Beep()
            MsgBox(msg, MsgBoxStyle.Exclamation, GlobalMod.AFTAppName)
            factor = 1
      End Select
      Return factor
   End Function

   Public Function Convert_From_s2_ft5(ByVal Units As String) As Double
      Units = Trim(Units)
      Dim factor As Double
      ' Base is sec2/ft5, and time enters squared: min2/ft5 is 1/3600, and hr2/ft5 is 1/3600
      ' squared, about 7.716E-08.
      Select Case Units
         Case "hr2/cm5"
            factor = 2.9330553225763318E-15
         Case "hr2/ft5"
            factor = 7.71604938271605E-08
         Case "hr2/in5"
            factor = 3.100906571303649E-13
         Case "hr2/m5"
            factor = 2.9330553225763315E-05
         Case "min2/cm5"
            factor = 1.0558999161274794E-11
         Case "min2/ft5"
            factor = 0.0002777777777777778
         Case "min2/in5"
            factor = 1.1163263656693137E-09
         Case "min2/m5"
            factor = 0.10558999161274793
         Case "sec2/cm5"
            factor = 3.801239698058926E-08
         Case "sec2/ft5"
            factor = 1
         Case "sec2/in5"
            factor = 4.018774916409529E-06
         Case "sec2/m5"
            factor = 380.12396980589256
         Case Else
            Dim msg As Object = "An incorrect set of units was passed to the resistance" + " conversion routine. Subsequent processing may be in error. Unknown units are:" + vbCrLf + vbCrLf + Space(6) + Units
            Beep()
            MsgBox(msg, MsgBoxStyle.Exclamation, GlobalMod.AFTAppName)
            factor = 1
      End Select
      Return factor
   End Function

   Public Function Convert_To_Btu_p_hr_ft_R(ByVal Units As String) As Double
      Units = Trim(Units)
      Dim factor As Double
      ' Unlike the Convert_From functions, this returns the factor into the base unit Btu/hr-ft-R:
      ' 0.5 Btu/s-ft-R times 3600 gives 1800 Btu/hr-ft-R.
      Select Case Units
         Case "Btu/hr-ft-R"
            factor = 1
         Case "Btu/s-ft-R"
            factor = 3600
         Case "Btu-in/s-ft2-R"
            factor = 299.999988
         Case "cal/s-cm-K"
            factor = 241.88927225954328
         Case "lbf/hr-R"
            factor = 0.001285942
         Case "lbf/s-R"
            factor = 4.6293912
         Case "kW/m-K"
            factor = 578.1760768583655
         Case "W/m-K"
            ' Taken from WPMK_TO_BTUPFT_HR_R, so editing that constant changes this branch but not
            ' the literal kW/m-K factor above.
            factor = WPMK_TO_BTUPFT_HR_R
         Case Else
            Dim msg As Object = "An incorrect set of units was passed to the thermal conductivity" + " conversion routine. Subsequent processing may be in error. Unknown units are:" + vbCrLf + vbCrLf + Space(6) + Units
            Beep()
            MsgBox(msg, MsgBoxStyle.Exclamation, GlobalMod.AFTAppName)
            factor = 1
      End Select
      Return factor
   End Function

   Public Function Convert_To_Btu_p_hr_ft2_R(ByVal Units As String) As Double
      Units = Trim(Units)
      Dim factor As Double
      ' This is also a factor into the base unit Btu/hr-ft2-R. The kW/m2-K factor is exactly 1000
      ' times the W/m2-K factor, so 10 W/m2-K gives about 1.762 Btu/hr-ft2-R.
      Select Case Units
         Case "Btu/hr-ft2-R"
            factor = 1
         Case "Btu/s-ft2-R"
            factor = 3600
         Case "kW/m2-K"
            factor = 176.2280625871318
         Case "W/m2-K"
            factor = 0.1762280625871318
         Case Else
            Dim msg As Object = "An incorrect set of units was passed to the convection coefficient" + " conversion routine. Subsequent processing may be in error. Unknown units are:" + vbCrLf + vbCrLf + Space(6) + Units
            Beep()
            MsgBox(msg, MsgBoxStyle.Exclamation, GlobalMod.AFTAppName)
            ' As in every function here, an unknown label returns 1 after the warning, so a value
            ' in an unknown unit passes through unconverted.
            factor = 1
      End Select
      Return factor
   End Function

End Module
