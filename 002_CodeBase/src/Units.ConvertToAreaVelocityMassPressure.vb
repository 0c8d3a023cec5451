' Maps unit-name strings to multiplication factors that convert a value in those units into one
' base unit per quantity: square feet, feet per second, hr-R/Btu, lbm/ft3, lbm/sec-ft, lbm/sec,
' psi and psi/ft. Each function trims the name, picks a factor in a Select Case, and the caller
' multiplies its own value by the returned number. Many factors are named constants of the module
' rather than literals. Option Compare Text here makes every Select Case match ignore letter case,
' so "KPA" and "kPa" pick the same factor. An unrecognised name beeps, shows a modal warning
' titled with AFTAppName and returns 1, so the value passes through unconverted and processing
' goes on.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units

#Region "General Routines"

#Region "Sizing Units"

#Region "Area Units"

#Region "Convert To Area Units"

	''' <summary>
	''' Returns the square-feet-per-input-unit factor; for example 2 meters2 times 10.7639111056
	''' gives about 21.53 ft2. The metric factors are consistent: meters2 is 10000 times the cm2
	''' factor and mm2 is the cm2 factor divided by 100.
	''' </summary>
	Function Convert_To_Feet_Squared(ByVal Units As String) As Double
		'--------------------------------------------------------------------------------
		' Convert area to square feet from input units.
		'--------------------------------------------------------------------------------
		Dim I As Object

		' Trim strips only leading and trailing blanks, so inner spacing must match a Case
		' exactly; Units is ByVal, so the caller's string is left unchanged.
		Units = Trim(Units) 'get rid of leading/trailing blanks

		Select Case Units
			Case "cm2"
				Convert_To_Feet_Squared = 0.00107639111056
			Case "feet2"
				Convert_To_Feet_Squared = 1
			Case "inches2"
				Convert_To_Feet_Squared = 0.0069444438888889
			Case "meters2"
				Convert_To_Feet_Squared = 10.7639111056
			Case "mm2"
				Convert_To_Feet_Squared = 1.0763911105600001E-05
			' Unknown names fall back to a factor of 1 after the warning, leaving the caller's
			' value numerically untouched.
			Case Else
				I = "An incorrect set of" & " units was passed to the area" & " conversion routine. Subsequent processing" & " may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
				Beep()
				MsgBox(I, MsgBoxStyle.Exclamation, AFTAppName)
				Convert_To_Feet_Squared = 1
		End Select

	End Function 'Convert_To_Feet_Squared


#End Region 'Convert To Area Units

#End Region 'Area Units

#Region "Velocity Units"

#Region "Convert From Velocity Units"


#End Region 'Convert From Velocity Units

#Region "Convert To Velocity Units"

	''' <summary>
	''' Returns the feet-per-second-per-input-unit factor. The time variants divide the per-second
	''' factor by 60, 3600 or SECSPERDAY, so 120 feet/min times 1/60 gives 2 ft/s.
	''' </summary>
	Function Convert_to_FPS(ByVal Units As String) As Double
		' converts velocity into feet per second in this proc.
		Units = Trim(Units) 'get rid of leading/trailing blanks

		Select Case Units
			Case "cm/sec"
				' The literal per-second factors are scaled versions of 3.28084 ft per meter:
				' cm/sec divides it by 100 and km/sec multiplies it by 1000.
				Convert_to_FPS = 0.0328084
			Case "cm/min"
				Convert_to_FPS = CMPM_TO_FPS
			Case "cm/hr"
				Convert_to_FPS = CMPH_TO_FPS
			Case "feet/sec"
				Convert_to_FPS = 1
			Case "feet/min"
				Convert_to_FPS = 1 / 60
			Case "feet/hr"
				Convert_to_FPS = 1 / 3600
			Case "feet/day"
				Convert_to_FPS = 1 / SECSPERDAY
			Case "km/sec"
				Convert_to_FPS = 3280.84
			Case "km/min"
				Convert_to_FPS = KMPM_TO_FPS
			Case "km/hr"
				Convert_to_FPS = KMPH_TO_FPS
			Case "km/day"
				Convert_to_FPS = KMPD_TO_FPS
			Case "miles/hr"
				Convert_to_FPS = MIPH_TO_FPS
			Case "miles/day"
				Convert_to_FPS = MIPD_TO_FPS
			Case "meters/sec"
				Convert_to_FPS = 3.28084
			Case "meters/min"
				Convert_to_FPS = MPM_TO_FPS
			Case "meters/hr"
				Convert_to_FPS = MPH_TO_FPS
			Case "meters/day"
				Convert_to_FPS = MPD_TO_FPS
			Case "inches/sec"
				' 0.08333333 is a truncated 1/12, the inch-to-foot ratio, so results carry a
				' relative error near 4e-8.
				Convert_to_FPS = 0.08333333
			Case "inches/min"
				Convert_to_FPS = INPM_TO_FPS
			' As in every routine here, the fallback returns 1 after a beep and a blocking message
			' box.
			Case Else
				Beep()
				MsgBox("An incorrect set of " & "units was passed to the velocity conversion routine." & " Subsequent processing may be in error. " & "Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units, MsgBoxStyle.Exclamation, AFTAppName)
				Convert_to_FPS = 1

		End Select

	End Function 'Convert_to_FPS


#End Region 'Convert To Velocity Units

#End Region 'Velocity Units

#Region "Thermal Resistivity Units"

#Region "Convert From Thermal Resistivity Units"

#End Region 'Convert From thermal Resistivity Units

#Region "Convert To Thermal Resistivity Units"

	''' <summary>
	''' Returns the factor that turns a thermal resistance into hr-R/Btu; s-R/Btu divides by 3600
	''' because one hour is 3600 seconds.
	''' </summary>
	Function Convert_To_hr_R_p_Btu(ByVal Units As String) As Double
		'--------------------------------------------------------------------------------
		'   For Conversion to (hr-R/Btu)
		'--------------------------------------------------------------------------------

		Units = Trim(Units)	 'get rid of leading/trailing blanks

		Select Case Units
			Case "hr-R/Btu"
				Convert_To_hr_R_p_Btu = 1.0
			Case "s-R/Btu"
				Convert_To_hr_R_p_Btu = 1 / 3600
			Case "K/kW"
				' Differs from the K/W case only by the extra 1000 in the divisor, so a K/kW value
				' gets one thousandth of the K/W factor.
				Convert_To_hr_R_p_Btu = 1054.3500585586023 / (3600 * TPH_TO_LBMPS * 1000)
			Case "K/W"
				Convert_To_hr_R_p_Btu = 1054.3500585586023 / (3600 * TPH_TO_LBMPS)
			Case Else
				Beep()
				MsgBox("An incorrect set of " & "units was passed to the thermal resistance conversion routine." & " Subsequent processing may be in error. " & "Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units, MsgBoxStyle.Exclamation, AFTAppName)
				Convert_To_hr_R_p_Btu = 1

		End Select

	End Function 'Convert_To_hr_R_p_Btu


#End Region 'Convert To Thermal Resistivity Units

#End Region 'Thermal Resistivity Units

#Region "Density Units"

#Region "Convert To Density Units"

	''' <summary>
	''' Returns the lbm/ft3-per-input-unit factor, used both for true densities and for
	''' specific-gravity inputs.
	''' </summary>
	Function Convert_To_lbm_ft3(ByVal Units As String) As Double
		'--------------------------------------------------------------------------------
		' convert density to lbm/ft3
		'--------------------------------------------------------------------------------

		Units = Trim(Units) 'get rid of leading/trailing blanks

		Select Case Units
			' Two spellings share one factor; with case-insensitive matching "G/CM3" is accepted
			' as well.
			Case "gram/cm3", "g/cm3"
				Convert_To_lbm_ft3 = GRPCM3_TO_LBMFT3
			Case "gram/liter"
				Convert_To_lbm_ft3 = GRPL_TO_LBMFT3
			Case "kg/cm3"
				Convert_To_lbm_ft3 = KGPCM3_TO_LBMFT3
			Case "kg/liter"
				Convert_To_lbm_ft3 = KGPL_TO_LBMFT3
			Case "kg/m3"
				Convert_To_lbm_ft3 = KGPM3_TO_LBMFT3
			Case "lbm/ft3"
				Convert_To_lbm_ft3 = 1
			Case "lbm/gal"
				Convert_To_lbm_ft3 = LBMPGAL_TO_LBMFT3
			Case "lbm/in3"
				Convert_To_lbm_ft3 = LBMPIN3_TO_LBMFT3
			' Both specific-gravity names map to the same constant. The Exit Function that follows
			' returns exactly what falling out of the Select would, since nothing runs after End
			' Select.
			Case "S.G. water", "S.G."
				Convert_To_lbm_ft3 = SGH20_TO_LBMFT3
				Exit Function
			Case "S.G. air"
				Convert_To_lbm_ft3 = SGAIR_TO_LBMFT3
				Exit Function
			Case "slug/ft3"
				' 32.17404 lbm per slug; the same number reappears below for lbf-s/ft2 viscosity
				' and slug/sec mass flow.
				Convert_To_lbm_ft3 = 32.17404
			Case Else
				Beep()
				MsgBox("An incorrect set of " & "units was passed to the density conversion routine." & " Subsequent processing may be in error. " & "Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units, MsgBoxStyle.Exclamation, AFTAppName)
				Convert_To_lbm_ft3 = 1

		End Select

	End Function 'Convert_To_lbm_ft3


#End Region 'Convert To Density Units

#End Region 'Density Units

#Region "Viscosity Units"

#Region "Convert From Viscosity Units"

#End Region 'Convert From Dynamic Viscosity Units

#Region "Convert To Viscosity Units"

	''' <summary>
	''' Returns the lbm/sec-ft-per-input-unit factor for dynamic viscosity.
	''' </summary>
	Function Convert_To_lbm_p_sec_ft(ByVal Units As String) As Double
		' convert dynamic viscosity to (lbm/sec ft)

		Units = Trim(Units) 'get rid of leading/trailing blanks

		Select Case Units
			Case "centipoise"
				Convert_To_lbm_p_sec_ft = CP_TO_LBMPSFT
			Case "kg/sec-cm"
				Convert_To_lbm_p_sec_ft = 67.19690688969898
			' kg/sec-m and Pa-sec share 0.6719690688969898; kg/sec-cm above is exactly 100 times
			' this because a centimetre is a hundredth of a metre.
			Case "kg/sec-m"
				Convert_To_lbm_p_sec_ft = 0.6719690688969898
			Case "kg/sec-mm"
				Convert_To_lbm_p_sec_ft = KGPSMM_TO_LBMPSFT
			Case "lbf-hr/ft2"
				Convert_To_lbm_p_sec_ft = LBFHRPFT2_TO_LBMPSFT
			Case "lbf-hr/in2"
				Convert_To_lbm_p_sec_ft = LBFHRPIN2_TO_LBMPSFT
			Case "lbf-s/ft2"
				Convert_To_lbm_p_sec_ft = 32.17404
			Case "lbf-s/in2"
				Convert_To_lbm_p_sec_ft = LBFSPIN2_TO_LBMPSFT
			Case "lbm/hr-ft"
				Convert_To_lbm_p_sec_ft = 1 / 3600
			Case "lbm/hr-in"
				Convert_To_lbm_p_sec_ft = LBMPHRIN_TO_LBMPSFT
			Case "lbm/s-ft"
				Convert_To_lbm_p_sec_ft = 1
			Case "lbm/s-in"
				' 12.00000048000002 is about 12 inches per foot, matching the psi/in gradient
				' factor below.
				Convert_To_lbm_p_sec_ft = 12.00000048000002
			Case "Pa-sec"
				Convert_To_lbm_p_sec_ft = 0.6719690688969898
			Case "poise"
				Convert_To_lbm_p_sec_ft = P_TO_LBMPSFT
			Case Else
				Beep()
				MsgBox("An incorrect set of " & "units was passed to the viscosity conversion routine." & " Subsequent processing may be in error. " & "Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units, MsgBoxStyle.Exclamation, AFTAppName)
				Convert_To_lbm_p_sec_ft = 1
		End Select

	End Function 'Convert_To_lbm_p_sec_ft

#End Region 'Convert To Dynamic Viscosity Units

#End Region 'Viscosity Units

#End Region 'Sizing Units

#Region "Flow Units"

#Region "From Flow Units"

#End Region 'From Flow Units

#Region "Convert To Flow Units"

	''' <summary>
	''' Returns the lbm/sec-per-input-unit factor. Mass units map directly, while the standard and
	''' normal volumetric units multiply a volume rate by STP_DENSITY or NORMAL_DENSITY, so those
	''' results change whenever those values do.
	''' </summary>
	Function Convert_To_lbm_s(ByVal Units As String) As Double
		' returns the multiplier needed to convert the input units to (lbm/sec)

		Units = Trim(Units) 'get rid of leading/trailing blanks

		Select Case Units
			Case "gram/sec"
				Convert_To_lbm_s = 0.002204623
			Case "gram/min"
				Convert_To_lbm_s = GRAMPM_TO_LBMPS
			Case "kg/sec"
				Convert_To_lbm_s = 2.204623
			Case "kg/min"
				Convert_To_lbm_s = KGPM_TO_LBMPS
			Case "kg/hr"
				Convert_To_lbm_s = KGPH_TO_LBMPS
			Case "kg/day"
				Convert_To_lbm_s = KGPD_TO_LBMPS
			Case "lbm/sec"
				Convert_To_lbm_s = 1
			Case "lbm/min"
				Convert_To_lbm_s = 1 / 60
			Case "lbm/hr"
				Convert_To_lbm_s = 1 / 3600
			Case "lbm/day"
				Convert_To_lbm_s = 1 / SECSPERDAY
			Case "m-ton/sec"
				' m-ton/sec is 1000 times the kg/sec factor, which is itself 1000 times the
				' gram/sec factor.
				Convert_To_lbm_s = 2204.623
			Case "m-ton/min"
				Convert_To_lbm_s = MTPM_TO_LBMPS
			Case "m-ton/hr"
				Convert_To_lbm_s = MTPH_TO_LBMPS
			Case "m-ton/day"
				Convert_To_lbm_s = MTPD_TO_LBMPS
			Case "MMNcfh"
				' Dividing by 0.000001 multiplies by one million for the MM prefix; 0.000277... is
				' 1/3600, so one MMNcfh gives NORMAL_DENSITY times 1/3600 times 1,000,000.
				Convert_To_lbm_s = NORMAL_DENSITY * 0.0002777777777777778 / 0.000001#
			Case "MMNcfd"
				Convert_To_lbm_s = NORMAL_DENSITY * 1.1574074074074073E-05 / 0.000001#
			Case "MMNm3/h"
				' Dividing by KGPM3_TO_LBMFT3 undoes the kg/m3 factor of Convert_To_lbm_ft3,
				' giving density per cubic metre, which is then multiplied by the kg/hr mass
				' factor and by one million.
				Convert_To_lbm_s = NORMAL_DENSITY / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS / 0.000001#
			Case "MMNm3/d"
				Convert_To_lbm_s = NORMAL_DENSITY / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS / 0.000001#
			Case "MMscfh"
				Convert_To_lbm_s = STP_DENSITY * 0.0002777777777777778 / 0.000001#
			Case "MMscfd"
				Convert_To_lbm_s = STP_DENSITY * 1.1574074074074073E-05 / 0.000001#
			Case "MMsm3/h"
				Convert_To_lbm_s = STP_DENSITY / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS / 0.000001#
			Case "MMsm3/d"
				Convert_To_lbm_s = STP_DENSITY / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS / 0.000001#
			' Cases starting with N use NORMAL_DENSITY and those starting with s or MMs use
			' STP_DENSITY; the suffixes s, m, h and d scale by 1, 1/60, 1/3600 and 1/86400.
			Case "Ncfs"
				Convert_To_lbm_s = NORMAL_DENSITY
			Case "Ncfm"
				Convert_To_lbm_s = NORMAL_DENSITY * 0.016666666666666666
			Case "Ncfh"
				Convert_To_lbm_s = NORMAL_DENSITY * 0.0002777777777777778
			Case "Ncfd"
				Convert_To_lbm_s = NORMAL_DENSITY * 1.1574074074074073E-05
			Case "Nm3/s"
				Convert_To_lbm_s = NORMAL_DENSITY / KGPM3_TO_LBMFT3 * 2.204623
			' Here "m" after the slash means per minute, as KGPM_TO_LBMPS shows, not per metre.
			Case "Nm3/m"
				Convert_To_lbm_s = NORMAL_DENSITY / KGPM3_TO_LBMFT3 * KGPM_TO_LBMPS
			Case "Nm3/h"
				Convert_To_lbm_s = NORMAL_DENSITY / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS
			Case "Nm3/d"
				Convert_To_lbm_s = NORMAL_DENSITY / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS
			Case "scfs"
				Convert_To_lbm_s = STP_DENSITY
			Case "scfh"
				Convert_To_lbm_s = STP_DENSITY * 0.0002777777777777778
			Case "scfm"
				Convert_To_lbm_s = STP_DENSITY * 0.016666666666666666
			Case "scfd"
				Convert_To_lbm_s = STP_DENSITY * 1.1574074074074073E-05
			Case "sm3/s"
				Convert_To_lbm_s = STP_DENSITY / KGPM3_TO_LBMFT3 * 2.204623
			Case "sm3/m"
				Convert_To_lbm_s = STP_DENSITY / KGPM3_TO_LBMFT3 * KGPM_TO_LBMPS
			Case "sm3/h"
				Convert_To_lbm_s = STP_DENSITY / KGPM3_TO_LBMFT3 * KGPH_TO_LBMPS
			Case "sm3/d"
				Convert_To_lbm_s = STP_DENSITY / KGPM3_TO_LBMFT3 * KGPD_TO_LBMPS
			Case "slug/sec"
				Convert_To_lbm_s = 32.17404
			Case "slug/min"
				Convert_To_lbm_s = SLUGPM_TO_LBMPS
			Case "slug/hr"
				Convert_To_lbm_s = SLUGPH_TO_LBMPS
			Case "slug/day"
				Convert_To_lbm_s = SLUGPD_TO_LBMPS
			Case "ton/sec"
				' 2000 lbm per ton; the other ton rates use constants for the minute, hour and day
				' versions.
				Convert_To_lbm_s = 2000
			Case "ton/min"
				Convert_To_lbm_s = TPM_TO_LBMPS
			Case "ton/hr"
				Convert_To_lbm_s = TPH_TO_LBMPS
			Case "ton/day"
				Convert_To_lbm_s = TPD_TO_LBMPS
			Case Else
				Beep()
				MsgBox("An incorrect set of " & "units was passed to the mass flow rate conversion routine." & " Subsequent processing may be in error. " & "Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units, MsgBoxStyle.Exclamation, AFTAppName)
				Convert_To_lbm_s = 1
		End Select


	End Function 'Convert_To_lbm_s


#End Region 'Convert To Flow Units

#End Region 'Flow Units

#Region "Pressure Units"

#Region "From Pressure Units"

#End Region 'From Pressure Units

#Region "Convert To Pressure Units"

	''' <summary>
	''' Returns the psi-per-input-unit factor for pressure. Absolute, gauge-free and differential
	''' spellings are not distinguished: psi, psia and psid all give 1, and the three psf forms
	''' share PSF_TO_PSI.
	''' </summary>
	Function Convert_To_psiaOLD(ByVal Units As String) As Double
		' convert pressure to psi from any allowable unit
		Units = Trim(Units) 'get rid of leading/trailing blanks

		Select Case Units
			Case "atm"
				Convert_To_psiaOLD = ATM_TO_PSI
			Case "bar"
				Convert_To_psiaOLD = BAR_TO_PSI
			Case "dyn/cm2"
				Convert_To_psiaOLD = DYNPCM2_TO_PSI
			' The water-column names keep their inner spaces and trailing periods, so callers must
			' pass them exactly apart from case and outer blanks.
			Case "ft. H2O std."
				Convert_To_psiaOLD = FTH2O_TO_PSI
			Case "in. H2O std."
				Convert_To_psiaOLD = INH2O_TO_PSI
			Case "in. Hg"
				Convert_To_psiaOLD = INHG_TO_PSI
			Case "kg/cm2"
				Convert_To_psiaOLD = KGPCM2_TO_PSI
			Case "kPa"
				Convert_To_psiaOLD = KPA_TO_PSI
			Case "mm Hg"
				Convert_To_psiaOLD = MMHG_TO_PSI
			Case "mm H2O std."
				Convert_To_psiaOLD = MMH20_TO_PSI
			Case "MPa"
				Convert_To_psiaOLD = MPA_TO_PSI
			Case "Pascals"
				Convert_To_psiaOLD = PA_TO_PSI
			Case "psid"
				Convert_To_psiaOLD = 1.0#
			Case "psi"
				Convert_To_psiaOLD = 1.0#
			Case "psia"
				Convert_To_psiaOLD = 1.0#
			Case "psf"
				Convert_To_psiaOLD = PSF_TO_PSI
			Case "psfa"
				Convert_To_psiaOLD = PSF_TO_PSI
			Case "psfd"
				Convert_To_psiaOLD = PSF_TO_PSI
			' The fallback returns 1.0, treating an unknown pressure as if it were already psi.
			Case Else
				Beep()
				MsgBox("An incorrect set of " & "units was passed to the pressure conversion routine." & " Subsequent processing may be in error. " & "Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units, MsgBoxStyle.Exclamation, AFTAppName)
				Convert_To_psiaOLD = 1.0
		End Select

	End Function 'Convert_To_psiaOLD


#End Region 'Convert To Pressure Units

#Region "Convert To Pressure Gradient Units"

	''' <summary>
	''' Returns the psi/ft-per-input-unit factor for pressure gradients.
	''' </summary>
	Function Convert_To_PsiaPerFt(ByVal Units As String) As Double
		' convert pressure gradient to (psia/ft)

		Units = Trim(Units) 'get rid of leading/trailing blanks

		Select Case Units
			Case "kPa/m"
				Convert_To_PsiaPerFt = 0.04420748954536033
			' Each "/100 m" factor is the matching per-metre factor divided by 100, since the same
			' drop spreads over 100 times the length.
			Case "kPa/100 m"
				Convert_To_PsiaPerFt = 0.0004420748954536033
			Case "MPa/m"
				' MPa/m is 1000 times kPa/m, and Pascals/m below is kPa/m divided by 1000.
				Convert_To_PsiaPerFt = 44.20748954536033
			Case "MPa/100 m"
				Convert_To_PsiaPerFt = 0.44207489545360334
			Case "Pascals/m"
				Convert_To_PsiaPerFt = 4.420748954536034E-05
			Case "Pascals/100 m"
				Convert_To_PsiaPerFt = 4.420748954536034E-07
			Case "psf/ft"
				Convert_To_PsiaPerFt = PSF_TO_PSI
			Case "psf/in"
				Convert_To_PsiaPerFt = 0.08333333133333326
			Case "psf/100 ft"
				' 6.944444E-05 is close to 1/14400, one hundredth of the 1/144 psf-to-psi ratio,
				' matching the per-100-ft pattern used for the metric units.
				Convert_To_PsiaPerFt = 6.944444E-05
			Case "psi/ft"
				Convert_To_PsiaPerFt = 1
			Case "psi/in"
				' Nearly 12 because a gradient per inch is 12 times larger when expressed per
				' foot; 0.5 psi/in becomes about 6 psi/ft.
				Convert_To_PsiaPerFt = 12.00000048000002
			Case "psi/100 ft"
				' One hundredth, since a drop spread over 100 feet is 1/100 of that drop per foot.
				Convert_To_PsiaPerFt = 1# / 100#
			Case Else
				Beep()
				MsgBox("An incorrect set of " & "units was passed to the pressure gradient conversion routine." & " Subsequent processing may be in error. " & "Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units, MsgBoxStyle.Exclamation, AFTAppName)
				Convert_To_PsiaPerFt = 1

		End Select


	End Function 'Convert_To_PsiaPerFt


#End Region 'Convert To Pressure Gradient Units

#End Region 'Pressure Units

#End Region  'General Routines

End Module 'Units
