' Supplies multiplicative conversion factors for enthalpy, specific heat, kinematic viscosity,
' energy rate, heat flux, volumetric flow, temperature difference, length and volume. Each
' function takes a unit label and returns the number that turns a value in that unit into the
' module's base unit, such as Btu/lbm, centistokes, ft3/sec or feet; Convert_From_Centistoke goes
' the other way. Callers multiply their value by the factor. Option Compare Text makes the Select
' Case label matching case-insensitive, so "KJ/KG" matches "kJ/kg". An unrecognised label beeps,
' shows a modal warning and returns 1, so the caller's value passes through unconverted.
Option Compare Text

Partial Module Units

    ''' <summary>
    ''' Returns the factor from a specific-enthalpy unit to Btu/lbm, for example 10 kJ/kg × 0.43021
    ''' ≈ 4.302 Btu/lbm.
    ''' </summary>
    Public Function Convert_To_Btu_p_lbm(ByVal Units As String) As Double

        ' Trimming lets labels padded with blanks, for example from fixed-width fields, still
        ' match a Case.
        Units = Trim(Units)

        Select Case Units
            Case "Btu/lbm"
                Convert_To_Btu_p_lbm = 1.0#
            Case "ft-lbf/lbm"
                Convert_To_Btu_p_lbm = 0.001285942
            Case "kJ/kg"
                Convert_To_Btu_p_lbm = 0.4302144629716736
            ' The fallback of 1 keeps processing going after the warning, so the result is only
            ' correct if the value was already in Btu/lbm.
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the enthalpy" &
                       " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units,
                       MsgBoxStyle.Exclamation, AFTAppName)
                Convert_To_Btu_p_lbm = 1.0#
        End Select

    End Function

    ''' <summary>
    ''' Same pattern as the enthalpy routine but per degree. The kJ/kg-K factor is the kJ/kg factor
    ''' divided by 1.8: 0.43021 / 1.8 ≈ 0.23901, because one kelvin spans 1.8 rankine.
    ''' </summary>
    Public Function Convert_To_Btu_p_lbm_R(ByVal Units As String) As Double
        ' specific heat.
        Units = Trim(Units)

        Select Case Units
            Case "Btu/lbm-R"
                Convert_To_Btu_p_lbm_R = 1.0#
            Case "cal/g-K"
                Convert_To_Btu_p_lbm_R = 0.999919008576271
            ' Shares the ft-lbf/lbm factor because the temperature degree is the same rankine on
            ' both sides.
            Case "ft-lbf/lbm-R"
                Convert_To_Btu_p_lbm_R = 0.001285942
            Case "kJ/kg-K"
                Convert_To_Btu_p_lbm_R = 0.2390080349842631
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the specific heat" &
                       " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units,
                       MsgBoxStyle.Exclamation, AFTAppName)
                Convert_To_Btu_p_lbm_R = 1.0#
        End Select

    End Function

    ''' <summary>
    ''' Returns Single factors from a kinematic-viscosity unit to centistokes. For example 2 m2/sec
    ''' × 1,000,000 = 2,000,000 cSt, and 1 cm2/min × 1.6666666 = 100/60 cSt.
    ''' </summary>
    Function Convert_To_Centistoke(ByVal Units As String) As Single

        Units = Trim(Units)

        Select Case Units
            Case "centistokes"
                Convert_To_Centistoke = 1.0!
            Case "stokes"
                Convert_To_Centistoke = 100.0!
            Case "m2/sec"
                Convert_To_Centistoke = 1000000.0!
            Case "m2/min"
                Convert_To_Centistoke = 16666.666!
            Case "m2/hr"
                Convert_To_Centistoke = 277.77777!
            Case "cm2/sec"
                ' A stoke is one cm2/sec, so these two labels share the factor 100.
                Convert_To_Centistoke = 100.0!
            Case "cm2/min"
                Convert_To_Centistoke = 1.6666666!
            Case "cm2/hr"
                Convert_To_Centistoke = 0.027777778!
            Case "ft2/sec"
                Convert_To_Centistoke = 92903.03!
            Case "ft2/min"
                Convert_To_Centistoke = 1548.3839!
            Case "ft2/hr"
                Convert_To_Centistoke = 25.806398!
            Case "in2/sec"
                Convert_To_Centistoke = 645.16!
            Case "in2/min"
                ' The per-minute and per-hour inch entries divide the per-second factor of 645.16
                ' by 60 and 3600.
                Convert_To_Centistoke = 645.16! / 60.0!
            Case "in2/hr"
                Convert_To_Centistoke = 645.16! / 3600.0!
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the kinematic viscosity" &
                       " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units,
                       MsgBoxStyle.Exclamation, AFTAppName)
                Convert_To_Centistoke = 1.0!
        End Select

    End Function

    ''' <summary>
    ''' Reciprocal of Convert_To_Centistoke: it multiplies a centistoke value to give the named
    ''' unit. For example 500 cSt × 0.01 = 5 stokes, and 100 cSt × 0.6 = 60 cm2/min. Each factor
    ''' here should stay the inverse of its partner above, or a round trip will not return the
    ''' starting value.
    ''' </summary>
    Function Convert_From_Centistoke(ByVal Units As String) As Single

        Units = Trim(Units)

        Select Case Units
            Case "centistokes"
                Convert_From_Centistoke = 1.0!
            Case "stokes"
                Convert_From_Centistoke = 0.01!
            Case "m2/sec"
                Convert_From_Centistoke = 0.000001!
            Case "m2/min"
                Convert_From_Centistoke = 0.00006!
            Case "m2/hr"
                Convert_From_Centistoke = 0.0036!
            Case "cm2/sec"
                Convert_From_Centistoke = 0.01!
            Case "cm2/min"
                Convert_From_Centistoke = 0.6!
            Case "cm2/hr"
                ' Per-hour units take larger factors than per-second ones: 1 cSt is 0.01 cm2 each
                ' second, which is 36 cm2 each hour.
                Convert_From_Centistoke = 36.0!
            Case "ft2/sec"
                Convert_From_Centistoke = 0.000010763911!
            Case "ft2/min"
                Convert_From_Centistoke = 0.00064583466!
            Case "ft2/hr"
                Convert_From_Centistoke = 0.03875008!
            Case "in2/sec"
                ' For the inch units the reciprocal is worked out from 645.16 rather than written
                ' as a rounded literal.
                Convert_From_Centistoke = 1.0! / 645.16!
            Case "in2/min"
                Convert_From_Centistoke = 60.0! / 645.16!
            Case "in2/hr"
                Convert_From_Centistoke = 3600.0! / 645.16!
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the kinematic viscosity" &
                       " conversion routine. Subsequent processing may be in error. " &
                       "Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units, MsgBoxStyle.Exclamation, AFTAppName)
                Convert_From_Centistoke = 1.0!
        End Select

    End Function

    ''' <summary>
    ''' Returns the factor from a power or heat-rate unit to Btu/s. Time bases are scaled from the
    ''' per-second factor, for example Btu/hr is 1/3600 and Btu/min is 1/60. Named constants supply
    ''' the remaining minute, hour and day variants.
    ''' </summary>
    Function Convert_To_Btu_p_s(ByVal Units As String) As Double

        Units = Trim(Units)

        Select Case Units
            Case "Btu/day"
                Convert_To_Btu_p_s = 0.000011574074074074073
            Case "Btu/hr"
                Convert_To_Btu_p_s = 0.0002777777777777778
            Case "Btu/min"
                Convert_To_Btu_p_s = 0.016666666666666666
            Case "Btu/s"
                Convert_To_Btu_p_s = 1.0#
            Case "ft-lbf/day"
                Convert_To_Btu_p_s = FPPD_TO_BTUPS
            Case "ft-lbf/hr"
                Convert_To_Btu_p_s = FPPH_TO_BTUPS
            Case "ft-lbf/min"
                Convert_To_Btu_p_s = FPPM_TO_BTUPS
            Case "ft-lbf/s"
                Convert_To_Btu_p_s = 0.001285942
            Case "hp"
                Convert_To_Btu_p_s = HP_TO_BTUPS
            Case "kJ/day"
                Convert_To_Btu_p_s = KJPD_TO_BTUPS
            Case "kJ/hr"
                Convert_To_Btu_p_s = KJPH_TO_BTUPS
            Case "kW"
                Convert_To_Btu_p_s = KW_TO_BTUPS
            Case "MW"
                Convert_To_Btu_p_s = MW_TO_BTUPS
            Case "W"
                Convert_To_Btu_p_s = WATT_TO_BTUPS
            Case "cal/s"
                ' The calorie and kilocalorie per-second factors differ by exactly 1000 (0.003968
                ' against 3.968).
                Convert_To_Btu_p_s = 0.003968
            Case "cal/min"
                Convert_To_Btu_p_s = CALPM_TO_BTUPS
            Case "cal/hr"
                Convert_To_Btu_p_s = CALPH_TO_BTUPS
            Case "cal/day"
                Convert_To_Btu_p_s = CALPD_TO_BTUPS
            Case "kcal/s"
                Convert_To_Btu_p_s = 3.968
            Case "kcal/min"
                Convert_To_Btu_p_s = KCALPM_TO_BTUPS
            Case "kcal/hr"
                Convert_To_Btu_p_s = KCALPH_TO_BTUPS
            Case "kcal/day"
                Convert_To_Btu_p_s = KCALPD_TO_BTUPS
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the energy" &
                       " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units,
                       MsgBoxStyle.Exclamation, AFTAppName)
                Convert_To_Btu_p_s = 1.0#
        End Select

    End Function

    ''' <summary>
    ''' Returns the factor from a heat-flux unit to Btu/s-ft2. Area terms scale by 144 from in2 to
    ''' ft2, so Btu/hr-in2 is about 144 / 3600 = 0.04. The metric m2 and cm2 entries differ by
    ''' 10,000.
    ''' </summary>
    Function Convert_To_Btu_p_s_ft2(ByVal Units As String) As Double

        Units = Trim(Units)

        Select Case Units
            Case "Btu/hr-ft2"
                Convert_To_Btu_p_s_ft2 = 0.0002777777777777778
            Case "Btu/hr-in2"
                Convert_To_Btu_p_s_ft2 = 0.040000003200000196
            Case "Btu/s-ft2"
                Convert_To_Btu_p_s_ft2 = 1.0#
            Case "Btu/s-in2"
                Convert_To_Btu_p_s_ft2 = 144.0000115200007
            ' Reads as ft-lbf/s per ft2 after cancelling one foot, so it reuses the
            ' ft-lbf/s-to-Btu/s factor. The per-inch form is 12 times larger: 0.001285942 × 12 ≈
            ' 0.015431.
            Case "lbf/s-ft"
                Convert_To_Btu_p_s_ft2 = 0.001285942
            Case "lbf/s-in"
                Convert_To_Btu_p_s_ft2 = 0.015431304617252185
            Case "kJ/hr-cm2"
                Convert_To_Btu_p_s_ft2 = 0.24476354641993278
            Case "kJ/hr-m2"
                Convert_To_Btu_p_s_ft2 = 0.00002447635464199328
            Case "kW/cm2"
                Convert_To_Btu_p_s_ft2 = 881.1403129356589
            Case "kW/m2"
                Convert_To_Btu_p_s_ft2 = 0.0881140312935659
            Case "MW/cm2"
                Convert_To_Btu_p_s_ft2 = 881140.405838693
            Case "MW/m2"
                Convert_To_Btu_p_s_ft2 = 88.11404058386931
            Case "W/cm2"
                Convert_To_Btu_p_s_ft2 = 0.881140312935659
            Case "W/m2"
                Convert_To_Btu_p_s_ft2 = 0.0000881140312935659
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the heat flux" &
                       " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units,
                       MsgBoxStyle.Exclamation, AFTAppName)
                Convert_To_Btu_p_s_ft2 = 1.0#
        End Select

    End Function

    ''' <summary>
    ''' Returns the factor from a volumetric flow unit to ft3/sec. Per-second entries are literal
    ''' volume factors, for example 1 m3/sec × 35.31467 = 35.31467 ft3/sec. Minute, hour and day
    ''' variants use named constants, except for ft3, which divides by 60, 3600 and 86,400.
    ''' </summary>
    Public Function Convert_To_CFS(ByVal Units As String) As Double

        Units = Trim(Units)

        Select Case Units
            Case "acre-ft/sec"
                Convert_To_CFS = 43560.0
            Case "acre-ft/min"
                Convert_To_CFS = ACREFTPM_TO_FT3PS
            Case "acre-ft/hr"
                Convert_To_CFS = ACREFTPH_TO_FT3PS
            Case "acre-ft/day"
                Convert_To_CFS = ACREFTPD_TO_FT3PS
            Case "barrels/sec"
                Convert_To_CFS = 5.614426
            Case "barrels/min"
                Convert_To_CFS = BPM_TO_FT3PS
            Case "barrels/hr"
                Convert_To_CFS = BPH_TO_FT3PS
            Case "barrels/day"
                Convert_To_CFS = BPD_TO_FT3PS
            Case "cm3/sec"
                Convert_To_CFS = 0.00003531467
            Case "cm3/min"
                Convert_To_CFS = CM3PM_TO_FT3PS
            Case "cm3/hr"
                Convert_To_CFS = CM3PH_TO_FT3PS
            Case "ft3/sec"
                Convert_To_CFS = 1.0
            Case "ft3/min"
                Convert_To_CFS = 0.016666666666666666
            Case "ft3/hr"
                Convert_To_CFS = 0.0002777777777777778
            Case "ft3/day"
                Convert_To_CFS = 0.000011574074074074073
            Case "gal/sec"
                Convert_To_CFS = 0.1336806
            Case "gal/min"
                Convert_To_CFS = GPM_TO_FT3PS
            Case "gal/hr"
                Convert_To_CFS = GPH_TO_FT3PS
            Case "gal/day"
                Convert_To_CFS = GPD_TO_FT3PS
            Case "gal-UK/sec"
                Convert_To_CFS = GUKPS_TO_FT3PS
            Case "gal-UK/min"
                Convert_To_CFS = GUKPM_TO_FT3PS
            Case "gal-UK/hr"
                Convert_To_CFS = GUKPH_TO_FT3PS
            Case "gal-UK/day"
                Convert_To_CFS = GUKPD_TO_FT3PS
            Case "in3/sec"
                Convert_To_CFS = 0.0005787037
            Case "in3/min"
                Convert_To_CFS = IN3PM_TO_FT3PS
            Case "in3/hr"
                Convert_To_CFS = IN3PH_TO_FT3PS
            Case "liter/sec"
                Convert_To_CFS = 0.03531467
            Case "liter/min"
                Convert_To_CFS = LPM_TO_FT3PS
            Case "liter/hr"
                Convert_To_CFS = LPH_TO_FT3PS
            Case "m3/sec"
                Convert_To_CFS = 35.31467
            Case "m3/min"
                Convert_To_CFS = M3PM_TO_FT3PS
            Case "m3/hr"
                Convert_To_CFS = M3PH_TO_FT3PS
            Case "m3/day"
                Convert_To_CFS = M3PD_TO_FT3PS
            Case "mm3/sec"
                Convert_To_CFS = 0.00000003531467
            Case "mm3/min"
                Convert_To_CFS = MM3PM_TO_FT3PS
            Case "mm3/hr"
                Convert_To_CFS = MM3PH_TO_FT3PS
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the volumetric flow rate" &
                       " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units,
                       MsgBoxStyle.Exclamation, AFTAppName)
                Convert_To_CFS = 1.0
        End Select

    End Function

    ''' <summary>
    ''' Gives the factor for a temperature difference in rankine, so no offset is applied: a 10
    ''' degree C rise × K_TO_R equals a 10 degree K rise. Unlike the other routines the label is not
    ''' trimmed, so a label with surrounding blanks falls into the warning branch.
    ''' </summary>
    Function Convert_To_DeltaRankine(ByVal Units As String) As Double

        Select Case Units
            Case "deg. C"
                Convert_To_DeltaRankine = K_TO_R
            Case "deg. F"
                Convert_To_DeltaRankine = 1.0
            Case "deg. K"
                Convert_To_DeltaRankine = K_TO_R
            Case "deg. R"
                Convert_To_DeltaRankine = 1.0
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the temperature" &
                       " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units,
                       MsgBoxStyle.Exclamation, AFTAppName)
                Convert_To_DeltaRankine = 1.0
        End Select


    End Function

    ''' <summary>
    ''' Returns the factor from a length unit to feet, for example 2 meters × 3.28084 = 6.56168 ft.
    ''' </summary>
    Function Convert_To_Feet(ByVal Units As String) As Double

        Units = Trim(Units)

        Select Case Units
            Case "cm"
                Convert_To_Feet = 0.0328084
            Case "feet"
                Convert_To_Feet = 1.0
            Case "inches"
                Convert_To_Feet = 0.08333333 ' microinches use a millionth of this
            Case "km"
                Convert_To_Feet = 3280.84
            Case "meters"
                Convert_To_Feet = 3.28084
            Case "miles"
                Convert_To_Feet = MI_TO_FT
            Case "mm"
                Convert_To_Feet = MM_TO_FT
            Case "microinches"
                ' Worked out as the inch factor times 10^-6, so it changes whenever the inch
                ' literal changes.
                Convert_To_Feet = 0.08333333 * 0.000001
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the length" &
                       " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units,
                       MsgBoxStyle.Exclamation, AFTAppName)
                Convert_To_Feet = 1.0
        End Select

    End Function

    ''' <summary>
    ''' Returns the factor from a volume unit to cubic feet. The cm3 and ml entries are equal, and
    ''' meters3 is 10^6 times cm3.
    ''' </summary>
    Function Convert_To_Feet_Cubed(ByVal Units As String) As Double

        Units = Trim(Units)

        Select Case Units
            Case "acre-ft"
                Convert_To_Feet_Cubed = 43560.0
            Case "barrels"
                Convert_To_Feet_Cubed = 5.614426
            Case "cm3"
                Convert_To_Feet_Cubed = 0.00003531467011169671
            Case "feet3"
                Convert_To_Feet_Cubed = 1.0
            Case "gal"
                Convert_To_Feet_Cubed = 0.1336806
            Case "gal-UK"
                ' Reuses the UK gallon per-second flow constant, because a per-second to
                ' per-second factor equals the plain volume factor.
                Convert_To_Feet_Cubed = GUKPS_TO_FT3PS
            Case "inches3"
                Convert_To_Feet_Cubed = 0.0005787036342592619
            Case "liter"
                Convert_To_Feet_Cubed = 0.03531467
            Case "meters3"
                Convert_To_Feet_Cubed = 35.31467011169671
            Case "ml"
                Convert_To_Feet_Cubed = 0.00003531467011169671
            Case "mm3"
                Convert_To_Feet_Cubed = 0.00000003531467011169671
            ' As elsewhere, a warning and a factor of 1 mean that an unknown label leaves the
            ' volume unchanged.
            Case Else
                Beep()
                MsgBox("An incorrect set of units was passed to the volume" &
                       " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units,
                       MsgBoxStyle.Exclamation, AFTAppName)
                Convert_To_Feet_Cubed = 1.0
        End Select

    End Function

End Module
