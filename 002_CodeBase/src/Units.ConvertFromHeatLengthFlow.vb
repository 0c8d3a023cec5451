' Supplies multiplicative factors that turn a quantity held in a fixed base unit into a display
' unit named by a string. The base units are Btu/s, Btu/s-ft2, ft3/s, delta degrees Rankine, feet,
' ft3, ft2, ft/s and hr-R/Btu, and each has a factor of 1. A caller multiplies the base value by
' the returned Double. Labels are matched by Select Case, which under Option Compare Text ignores
' letter case. An unrecognised label beeps, shows an application-modal warning naming the label,
' and returns 1, so the value stays in base units and processing continues.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Units



	''' <summary>
	''' Power factors from Btu/s; for example, 2 Btu/s times the "Btu/hr" factor of 3600 gives 7200
	''' Btu/hr.
	''' </summary>
	Public Function Convert_From_Btu_p_s(ByVal Units As String) As Double
		' Trimming first lets labels padded with spaces still match a Case.
		Units = Trim(Units)

		Select Case Units
			Case "Btu/day"
				' Btu/day takes its factor from the shared DAY_TO_SEC constant rather than a
				' literal, so changing that constant changes this result too.
				Convert_From_Btu_p_s = DAY_TO_SEC

			Case "Btu/hr"
				Convert_From_Btu_p_s = 3600

			Case "Btu/min"
				Convert_From_Btu_p_s = 60

			Case "Btu/s"
				Convert_From_Btu_p_s = 1

			Case "ft-lbf/day"
				Convert_From_Btu_p_s = 67188100.24091288

			Case "ft-lbf/hr"
				Convert_From_Btu_p_s = 2799504.1767047034

			Case "ft-lbf/min"
				Convert_From_Btu_p_s = 46658.4029450784

			Case "ft-lbf/s"
				Convert_From_Btu_p_s = 777.6400490846399

			Case "hp"
				Convert_From_Btu_p_s = 1.4146272457207527

			Case "kJ/day"
				Convert_From_Btu_p_s = 91094.97104097196

			Case "kJ/hr"
				Convert_From_Btu_p_s = 3795.6237933738316

			' The kW factor is the W factor below divided by 1000: 1054.35 W becomes 1.05435 kW.
			Case "kW"
				Convert_From_Btu_p_s = 1.0543500585586023

			Case "MW"
				Convert_From_Btu_p_s = 0.0010543499473932095

			Case "W"
				Convert_From_Btu_p_s = 1054.3500585586023

			Case "cal/s"
				Convert_From_Btu_p_s = 252.01612903225805

			Case "cal/min"
				Convert_From_Btu_p_s = 15120.967741935485

			Case "cal/hr"
				Convert_From_Btu_p_s = 907258.0645161291

			Case "cal/day"
				Convert_From_Btu_p_s = 21774193.548387095

			Case "kcal/s"
				Convert_From_Btu_p_s = 0.25201612903225806

			Case "kcal/min"
				Convert_From_Btu_p_s = 15.120967741935484

			Case "kcal/hr"
				Convert_From_Btu_p_s = 907.2580645161289

			Case "kcal/day"
				Convert_From_Btu_p_s = 21774.1935483871

			' The message box is application-modal and titled with AFTAppName, so the call blocks
			' until the user dismisses it. Returning 1 then leaves the caller's value in Btu/s.
			Case Else
				Dim OutString As Object = "An incorrect set of units was passed to the energy" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
				Beep()
				MsgBox(OutString, vbExclamation Or vbApplicationModal, AFTAppName)
				Convert_From_Btu_p_s = 1
		End Select
	End Function

	''' <summary>
	''' Heat-flux factors from Btu/s-ft2. "Btu/s-in2" is about 1/144 because a square foot holds 144
	''' square inches, so 144 Btu/s-ft2 becomes about 1 Btu/s-in2.
	''' </summary>
	Public Function Convert_From_Btu_p_s_ft2(ByVal Units As String) As Double
		Units = Trim(Units)

		Select Case Units
			Case "Btu/hr-ft2"
				Convert_From_Btu_p_s_ft2 = 3600

			Case "Btu/hr-in2"
				Convert_From_Btu_p_s_ft2 = 24.99999800000004

			Case "Btu/s-ft2"
				Convert_From_Btu_p_s_ft2 = 1

			Case "Btu/s-in2"
				Convert_From_Btu_p_s_ft2 = 0.0069444438888889

			' These labels reuse the 777.64 figure that "ft-lbf/s" returns in
			' Convert_From_Btu_p_s. The per-inch factor is that figure divided by 12: 777.64 / 12
			' = 64.80.
			Case "lbf/s-ft"
				Convert_From_Btu_p_s_ft2 = 777.6400490846399

			Case "lbf/s-in"
				Convert_From_Btu_p_s_ft2 = 64.8033348315865

			Case "kJ/hr-cm2"
				Convert_From_Btu_p_s_ft2 = 4.0855757102176185

			Case "kJ/hr-m2"
				Convert_From_Btu_p_s_ft2 = 40855.75710217618

			Case "kW/cm2"
				Convert_From_Btu_p_s_ft2 = 0.001134893030450895

			Case "kW/m2"
				Convert_From_Btu_p_s_ft2 = 11.34893030450895

			Case "MW/cm2"
				Convert_From_Btu_p_s_ft2 = 1.1348929107934543E-06

			Case "MW/m2"
				Convert_From_Btu_p_s_ft2 = 0.011348929107934544

			Case "W/cm2"
				Convert_From_Btu_p_s_ft2 = 1.134893030450895

			Case "W/m2"
				Convert_From_Btu_p_s_ft2 = 11348.93030450895

			' This is the same fallback as the power converter: warn, then return 1 so the value
			' passes through in Btu/s-ft2.
			Case Else
				Dim OutString As Object = "An incorrect set of units was passed to the heat flux" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
				Beep()
				MsgBox(OutString, vbExclamation Or vbApplicationModal, AFTAppName)
				Convert_From_Btu_p_s_ft2 = 1
		End Select
	End Function

	''' <summary>
	''' Volumetric flow factors from ft3/s. Each time variant scales the per-second figure: 0.17811
	''' barrels/sec times 60 is 10.687 barrels/min, times 60 again is 641.2 barrels/hr, and times 24
	''' is 15388.9 barrels/day.
	''' </summary>
	Public Function Convert_From_CFS(ByVal Units As String) As Double
		Units = Trim(Units)

		Select Case Units
			Case "acre-ft/sec"
				Convert_From_CFS = 2.295684113865932E-05

			Case "acre-ft/min"
				Convert_From_CFS = 0.0013774104683195593

			Case "acre-ft/hr"
				Convert_From_CFS = 0.08264462809917356

			Case "acre-ft/day"
				Convert_From_CFS = 1.9834710743801653

			Case "barrels/sec"
				Convert_From_CFS = 0.17811259779717464

			Case "barrels/min"
				Convert_From_CFS = 10.686755867830477

			Case "barrels/hr"
				Convert_From_CFS = 641.2053520698287

			Case "barrels/day"
				Convert_From_CFS = 15388.928449675888

			Case "cm3/sec"
				Convert_From_CFS = 28316.843963146195

			Case "cm3/min"
				Convert_From_CFS = 1.6990106377887717E+06

			Case "cm3/hr"
				Convert_From_CFS = 1.019406382673263E+08

			Case "ft3/sec"
				Convert_From_CFS = 1

			Case "ft3/min"
				Convert_From_CFS = 60

			Case "ft3/hr"
				Convert_From_CFS = 3600

			Case "ft3/day"
				Convert_From_CFS = 86400

			Case "gal/sec"
				' gal/sec and in3/sec take their factors from shared constants named as they
				' stand, not literals, so their per-minute and per-hour literals below are
				' independent of those constants.
				Convert_From_CFS = LBMPGAL_TO_LBMFT3

			Case "gal/min"
				Convert_From_CFS = 448.8310196094272

			Case "gal/hr"
				Convert_From_CFS = 26929.86117656563

			Case "gal/day"
				Convert_From_CFS = 646316.6682375752

			Case "gal-UK/sec"
				Convert_From_CFS = 6.228573683172733

			Case "gal-UK/min"
				Convert_From_CFS = 373.714420990364

			Case "gal-UK/hr"
				Convert_From_CFS = 22422.86525942184

			Case "gal-UK/day"
				Convert_From_CFS = 538148.7662261243

			Case "in3/sec"
				Convert_From_CFS = LBMPIN3_TO_LBMFT3

			Case "in3/min"
				Convert_From_CFS = 103680.00066355201

			Case "in3/hr"
				Convert_From_CFS = 6.22080003981312E+06

			Case "liter/sec"
				Convert_From_CFS = 28.316843963146194

			Case "liter/min"
				Convert_From_CFS = 1699.0106377887719

			Case "liter/hr"
				Convert_From_CFS = 101940.63826732631

			Case "m3/sec"
				Convert_From_CFS = 0.028316843963146193

			Case "m3/min"
				Convert_From_CFS = 1.6990106377887715

			Case "m3/hr"
				Convert_From_CFS = 101.94063826732629

			Case "m3/day"
				Convert_From_CFS = 2446.575318415831

			Case "mm3/sec"
				Convert_From_CFS = 2.831684396314619E+07

			Case "mm3/min"
				Convert_From_CFS = 1.6990106377887716E+09

			Case "mm3/hr"
				Convert_From_CFS = 1.019406382673263E+11

			Case Else
				Dim OutString As Object = "An incorrect set of units was passed to the volumetric flow rate" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
				Beep()
				MsgBox(OutString, vbExclamation Or vbApplicationModal, AFTAppName)
				Convert_From_CFS = 1
		End Select
	End Function

	''' <summary>
	''' Temperature-difference factors from delta degrees Rankine. Celsius and Kelvin share one
	''' factor, and Fahrenheit and Rankine share 1, because an interval depends only on degree size,
	''' not on a scale's zero point. Units is matched exactly as passed, without trimming, so a
	''' label with leading or trailing spaces reaches the Case Else warning.
	''' </summary>
	Public Function Convert_From_DeltaRankine(ByVal Units As String) As Double

		Select Case Units
			Case "deg. C"
				' This factor is the shared TPH_TO_LBMPS constant, the same one
				' Convert_From_hr_R_p_Btu uses for its Kelvin-based labels.
				Convert_From_DeltaRankine = TPH_TO_LBMPS

			Case "deg. F"
				Convert_From_DeltaRankine = 1

			Case "deg. K"
				Convert_From_DeltaRankine = TPH_TO_LBMPS

			Case "deg. R"
				Convert_From_DeltaRankine = 1

			Case Else
				Dim OutString As Object = "An incorrect set of units was passed to the temperature" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
				Beep()
				MsgBox(OutString, vbExclamation Or vbApplicationModal, AFTAppName)
				Convert_From_DeltaRankine = 1
		End Select
	End Function

	''' <summary>
	''' Length factors from feet. "miles" is 1/5280, so 10560 ft gives 2 miles. The metric entries
	''' stay consistent: cm is 100 times the meters factor, mm is 1000 times it, and km is one
	''' thousandth of it.
	''' </summary>
	Public Function Convert_From_Feet(ByVal Units As String) As Double
		Units = Trim(Units)

		Select Case Units
			Case "cm"
				Convert_From_Feet = 30.47999902464003

			Case "feet"
				Convert_From_Feet = 1

			Case "inches"
				Convert_From_Feet = 12.00000048000002

			Case "km"
				Convert_From_Feet = 0.0003047999902464003

			Case "meters"
				Convert_From_Feet = 0.3047999902464003

			Case "miles"
				Convert_From_Feet = 0.0001893939393939394

			Case "mm"
				Convert_From_Feet = 304.7999902464003

			Case "microinches"
				' The microinch factor is the inches factor times one million.
				Convert_From_Feet = 12.00000048000002E+06

			Case Else
				Dim OutString As Object = "An incorrect set of units was passed to the length" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
				Beep()
				MsgBox(OutString, vbExclamation Or vbApplicationModal, AFTAppName)
				Convert_From_Feet = 1
		End Select
	End Function

	''' <summary>
	''' Volume factors from ft3. "ml" and "cm3" return the same factor because a millilitre is a
	''' cubic centimetre, and "meters3" is that factor divided by one million.
	''' </summary>
	Public Function Convert_From_Feet_Cubed(ByVal Units As String) As Double
		Units = Trim(Units)

		Select Case Units
			Case "acre-ft"
				Convert_From_Feet_Cubed = 2.295684113865932E-05

			Case "barrels"
				Convert_From_Feet_Cubed = 0.17811259779717464

			Case "cm3"
				Convert_From_Feet_Cubed = 28316.843873582897

			Case "feet3"
				Convert_From_Feet_Cubed = 1

			Case "gal"
				' "gal" uses the same shared constant as "gal/sec" in Convert_From_CFS, so both
				' stay in step if it changes.
				Convert_From_Feet_Cubed = LBMPGAL_TO_LBMFT3

			Case "gal-UK"
				Convert_From_Feet_Cubed = 6.228573683172733

			Case "inches3"
				Convert_From_Feet_Cubed = 1728.000207360017

			Case "liter"
				Convert_From_Feet_Cubed = 28.316843963146194

			Case "meters3"
				Convert_From_Feet_Cubed = 0.028316843873582898

			Case "ml"
				Convert_From_Feet_Cubed = 28316.843873582897

			Case "mm3"
				Convert_From_Feet_Cubed = 2.8316843873582896E+07

			Case Else
				Dim OutString As Object = "An incorrect set of units was passed to the volume" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
				Beep()
				MsgBox(OutString, vbExclamation Or vbApplicationModal, AFTAppName)
				Convert_From_Feet_Cubed = 1
		End Select
	End Function

	''' <summary>
	''' Area factors from ft2. The meters2 factor is the cm2 factor divided by 10000: 929.03 becomes
	''' 0.092903.
	''' </summary>
	Public Function Convert_From_Feet_Squared(ByVal Units As String) As Double
		Units = Trim(Units)

		Select Case Units
			Case "cm2"
				Convert_From_Feet_Squared = 929.0303405420572

			Case "feet2"
				Convert_From_Feet_Squared = 1

			Case "inches2"
				Convert_From_Feet_Squared = 144.0000115200007

			Case "meters2"
				Convert_From_Feet_Squared = 0.09290303405420572

			Case "mm2"
				' mm2 reuses the shared FT2PS_TO_CSTOKE constant as its factor, so a change to
				' that constant also changes this area conversion.
				Convert_From_Feet_Squared = FT2PS_TO_CSTOKE

			Case Else
				Dim OutString As Object = "An incorrect set of units was passed to the area" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
				Beep()
				MsgBox(OutString, vbExclamation Or vbApplicationModal, AFTAppName)
				Convert_From_Feet_Squared = 1
		End Select
	End Function

	''' <summary>
	''' Velocity factors from ft/s. Per-minute and per-hour entries are the per-second factor times
	''' 60 and 3600. "miles/hr" is 3600/5280, so 22 ft/s gives 15 miles/hr.
	''' </summary>
	Public Function Convert_From_FPS(ByVal Units As String) As Double
		Units = Trim(Units)

		Select Case Units
			Case "cm/sec"
				Convert_From_FPS = 30.47999902464003

			Case "cm/min"
				Convert_From_FPS = 1828.7999414784017

			Case "cm/hr"
				Convert_From_FPS = 109727.9964887041

			Case "feet/sec"
				Convert_From_FPS = 1

			Case "feet/min"
				Convert_From_FPS = 60

			Case "feet/hr"
				Convert_From_FPS = 3600

			Case "feet/day"
				Convert_From_FPS = 86400

			Case "km/sec"
				Convert_From_FPS = 0.0003047999902464003

			Case "km/min"
				Convert_From_FPS = 0.01828799941478402

			Case "km/hr"
				Convert_From_FPS = 1.097279964887041

			Case "km/day"
				Convert_From_FPS = 26.334719157288987

			Case "miles/hr"
				Convert_From_FPS = 0.6818181818181819

			Case "miles/day"
				Convert_From_FPS = 16.363636363636363

			Case "meters/sec"
				Convert_From_FPS = 0.3047999902464003

			Case "meters/min"
				Convert_From_FPS = 18.287999414784018

			Case "meters/hr"
				Convert_From_FPS = 1097.2799648870412

			Case "meters/day"
				Convert_From_FPS = 26334.71915728899

			Case "inches/sec"
				Convert_From_FPS = 12.00000048000002

			Case "inches/min"
				Convert_From_FPS = 720.0000288000011

			Case Else
				Dim OutString As Object = "An incorrect set of units was passed to the velocity" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
				Beep()
				MsgBox(OutString, vbExclamation Or vbApplicationModal, AFTAppName)
				Convert_From_FPS = 1
		End Select
	End Function

	''' <summary>
	''' Thermal-resistance factors from hr-R/Btu. "s-R/Btu" multiplies by 3600, so 2 hr-R/Btu
	''' becomes 7200 s-R/Btu.
	''' </summary>
	Public Function Convert_From_hr_R_p_Btu(ByVal Units As String) As Double
		Units = Trim(Units)

		Select Case Units
			Case "hr-R/Btu"
				Convert_From_hr_R_p_Btu = 1

			Case "s-R/Btu"
				Convert_From_hr_R_p_Btu = 3600

			Case "K/kW"
				' The K/kW factor combines 3600 seconds per hour, the 1054.35 W per Btu/s that
				' Convert_From_Btu_p_s returns for "W", and TPH_TO_LBMPS, which
				' Convert_From_DeltaRankine returns for "deg. K". It is exactly 1000 times the K/W
				' factor below.
				Convert_From_hr_R_p_Btu = 3600 * TPH_TO_LBMPS * 1000 / 1054.3500585586023

			Case "K/W"
				Convert_From_hr_R_p_Btu = 3600 * TPH_TO_LBMPS / 1054.3500585586023

			' An unknown label returns 1, which leaves the caller's value in hr-R/Btu after the
			' warning.
			Case Else
				Dim OutString As Object = "An incorrect set of units was passed to the thermal resistance" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
				Beep()
				MsgBox(OutString, vbExclamation Or vbApplicationModal, AFTAppName)
				Convert_From_hr_R_p_Btu = 1
		End Select
	End Function
End Module
