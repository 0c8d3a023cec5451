' Returns multiplying factors that convert between a base unit and named alternatives for specific
' volume (ft3/lbm), time (hours), mass per length (lbm/ft), energy (kW-hr), mass (lbm), fractions
' (decimal) and head gradient (ft/ft). Convert_To_ and Convert_From_ functions come in pairs for
' each base unit, and the caller multiplies its value by the returned factor. Unit names are
' trimmed and, under Option Compare Text, matched in Select Case without regard to case. An
' unrecognised name beeps, shows a warning box and yields 1. WriteUnitConfig and GetAllUnitString
' both read the shared UnitFamily array.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units




    ''' <summary>
    ''' As the ft3/slug case shows, the factor turns a ft3/lbm value into the named unit. For
    ''' example, 0.5 ft3/lbm × 32.17404 = 16.087 ft3/slug, since one slug is 32.17404 lbm.
    ''' </summary>
    Public Function Convert_From_ft3_lbm(ByVal Units As String) As Double
        'Convert to ft3/lbm from other units

        Dim ConversionFactor As Double

        ' Trim removes surrounding spaces, so " m3/kg " still matches, and Option Compare Text
        ' lets "M3/KG" match as well.
        Units = Trim(Units)

        Select Case Units
            Case "cm3/gram"
                ConversionFactor = GRPCM3_TO_LBMFT3

            Case "liter/gram"
                ConversionFactor = GRPL_TO_LBMFT3

            Case "cm3/kg"
                ConversionFactor = KGPCM3_TO_LBMFT3

            Case "liter/kg"
                ConversionFactor = KGPL_TO_LBMFT3

            Case "m3/kg"
                ConversionFactor = KGPM3_TO_LBMFT3

            Case "ft3/lbm"
                ConversionFactor = 1

            Case "gal/lbm"
                ConversionFactor = LBMPGAL_TO_LBMFT3

            Case "in3/lbm"
                ConversionFactor = LBMPIN3_TO_LBMFT3

            Case "ft3/slug"
                ConversionFactor = 32.17404

            ' An unknown name warns the user with a beep and a modal message box titled with
            ' AFTAppName. It then falls back to 1, so the caller's value passes through unchanged
            ' instead of the call failing.
            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the specific volume" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_From_ft3_lbm = ConversionFactor

    End Function

    ''' <summary>
    ''' Returns the factor that turns a value in the named unit into ft3/lbm. Most cases invert the
    ''' constants used by Convert_From_ft3_lbm with ^ -1. For example, 2 in3/lbm × 0.0005787037 =
    ''' 0.001157 ft3/lbm, since a cubic foot holds 1728 cubic inches.
    ''' </summary>
    Public Function Convert_To_ft3_lbm(ByVal Units As String) As Double
        'Convert from ft3/lbm to another unit

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "cm3/gram"
                ConversionFactor = GRPCM3_TO_LBMFT3 ^ -1
            Case "liter/gram"
                ConversionFactor = GRPL_TO_LBMFT3 ^ -1

            Case "cm3/kg"
                ConversionFactor = KGPCM3_TO_LBMFT3 ^ -1

            Case "liter/kg"
                ConversionFactor = KGPL_TO_LBMFT3 ^ -1

            Case "m3/kg"
                ConversionFactor = KGPM3_TO_LBMFT3 ^ -1

            Case "ft3/lbm"
                ConversionFactor = 1

            Case "gal/lbm"
                ' These two cases use literal factors, while Convert_From_ft3_lbm uses named
                ' constants for the same units, so the two tables have to be kept in step by hand.
                ConversionFactor = 0.1336806

            Case "in3/lbm"
                ConversionFactor = 0.0005787037

            Case "ft3/slug"
                ConversionFactor = 32.17404 ^ -1

            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the specific volume" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_To_ft3_lbm = ConversionFactor

    End Function

    ''' <summary>
    ''' Writes one line per family to the already open file FileNum, in the form
    ''' FamilyName=unit,*unit. Units with Status 0 are left out, and a unit with Status 2 gets a
    ''' leading "*". Any other nonzero Status is written plain.
    ''' </summary>
    Friend Sub WriteUnitConfig(FileNum As Integer)
        'Subroutine to write out the current settings of the UnitFamily array to
        'the config file

        Dim Ndx1, Ndx2 As Integer

        'Loop on the number of families
        For Ndx1 = 0 To NumUnitsFamilies - 1
            ' Families are indexed from 0, while the units inside a family run from 1 to NumUnits.
            With UnitFamily(Ndx1)
                'Print the code at the left
                Print(FileNum, .FamilyName & "=")

                'Loop to find suitable units
                For Ndx2 = 1 To .NumUnits
                    If .UnitType(Ndx2).Status <> 0 Then
                        ' A comma goes before every written unit whose index is above 1. For
                        ' example, psia (Status 1), psig (Status 2) and bar (Status 0) give
                        ' "Pressure=psia,*psig".
                        If Ndx2 > 1 Then
                            'Not the first one, so print a comma
                            Print(FileNum, ",")
                        End If

                        'Now, if the default one, put a "*" there
                        If .UnitType(Ndx2).Status = 2 Then Print(FileNum, "*")

                        'Write it to disc
                        Print(FileNum, .UnitType(Ndx2).Name)
                    End If
                Next

                ' Print adds no line ending of its own, so this CRLF is what separates one
                ' family's line from the next.
                Print(FileNum, vbCrLf)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Returns the factor that turns a value in the named time unit into hours. For example, 90
    ''' minutes × 1/60 = 1.5 hours. Days and years take their factors from the DAY_TO_HR and
    ''' YEAR_TO_HR constants.
    ''' </summary>
    Friend Function Convert_To_hrs(ByVal Units As String) As Double

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "days"
                ConversionFactor = DAY_TO_HR

            Case "hours"
                ConversionFactor = 1

            Case "minutes"
                ConversionFactor = 60 ^ -1

            Case "seconds"
                ConversionFactor = 3600 ^ -1

            Case "years"
                ConversionFactor = YEAR_TO_HR

            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the time" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_To_hrs = ConversionFactor

    End Function

    ''' <summary>
    ''' Every case here is the reciprocal of the matching case in Convert_To_hrs, so 1.5 hours × 60
    ''' = 90 minutes.
    ''' </summary>
    Friend Function Convert_From_hrs(ByVal Units As String) As Double

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "days"
                ConversionFactor = DAY_TO_HR ^ -1

            Case "hours"
                ConversionFactor = 1

            Case "minutes"
                ConversionFactor = 60

            Case "seconds"
                ConversionFactor = 3600

            Case "years"
                ConversionFactor = YEAR_TO_HR ^ -1

            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the time" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_From_hrs = ConversionFactor

    End Function

    ''' <summary>
    ''' Joins the names of the family's units whose Status equals UnitStatus.visible, putting "|"
    ''' between them, for example "psia|psig". A family with no visible units gives an empty string.
    ''' </summary>
    Friend Function GetAllUnitString(ByVal UnitType As Integer) As String
        'Returns a string containing all the applicable unit names in a group

        Dim Ndx As Integer
        Dim SeparatorSymbol As String = "|"
        Dim Str As String = ""

        Dim FirstAddStr As Boolean = True

        ' -1 and the other negative values are sentinels rather than family indexes, so they have
        ' to be caught before UnitFamily is indexed.
        If UnitType = -1 Then
            'Object is variable
            GetAllUnitString = EMPTY_VALUE
            Exit Function
        ElseIf UnitType < 0 Then
            'Object has no units
            GetAllUnitString = ""
            Exit Function
        End If

        With UnitFamily(UnitType)
            For Ndx = 1 To .NumUnits

                If .UnitType(Ndx).Status = UnitStatus.visible Then
                    ' The flag, not the loop index, decides whether a separator is added. This
                    ' means hidden units before the first visible one add no leading "|", and
                    ' nothing trails the last name.
                    If Not FirstAddStr Then
                        Str &= SeparatorSymbol
                    End If

                    Str &= .UnitType(Ndx).Name

                    FirstAddStr = False
                End If
            Next Ndx
        End With
        GetAllUnitString = Str
    End Function

    ''' <summary>
    ''' Returns the factor that turns a mass-per-length value into lbm/ft. 1 kg/m is 2.2046 lbm over
    ''' 3.2808 ft, about 0.672 lbm/ft, and kg/cm is 100 times that.
    ''' </summary>
    Friend Function Convert_To_lbm_p_ft(ByVal Units As String) As Double

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "kg/cm"
                ConversionFactor = 67.19690688969898
            Case "kg/m"
                ConversionFactor = 0.6719690688969898
            Case "lbm/ft"
                ConversionFactor = 1
            Case "lbm/in"
                ConversionFactor = 12.00000048000002

            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the weight per unit length" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_To_lbm_p_ft = ConversionFactor

    End Function

    ''' <summary>
    ''' Returns factors that turn lbm/ft into the named unit, roughly the reciprocals of those in
    ''' Convert_To_lbm_p_ft. For example, 1 lbm/ft × 1.488 = 1.488 kg/m.
    ''' </summary>
    Friend Function Convert_From_lbm_p_ft(ByVal Units As String) As Double

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "kg/cm"
                ConversionFactor = 0.01488163735931268
            Case "kg/m"
                ConversionFactor = 1.488163735931268
            Case "lbm/ft"
                ConversionFactor = 1
            Case "lbm/in"
                ConversionFactor = 0.08333333

            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the weight per unit length" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_From_lbm_p_ft = ConversionFactor

    End Function

    ''' <summary>
    ''' Returns the factor that turns a kW-hr value into the named energy unit. The constant-based
    ''' cases divide 1 by the same constants that Convert_To_kW_hr multiplies by. For example, 2
    ''' kW-hr × 1000 = 2000 W-hr.
    ''' </summary>
    Friend Function Convert_From_kW_hr(ByVal Units As String) As Double

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "Btu"
                ConversionFactor = 1 / BTU_TO_KWHR
            Case "cal"
                ConversionFactor = 1 / CAL_TO_KWHR
            Case "hp-hr"
                ConversionFactor = 1 / HPHR_TO_KWHR
            Case "kcal"
                ConversionFactor = 1 / KCAL_TO_KWHR
            Case "kJ"
                ConversionFactor = 1 / 3600
            Case "kW-hr"
                ConversionFactor = 1
            Case "MJ"
                ConversionFactor = 1 / MJ_TO_KWHR
            Case "MW-hr"
                ConversionFactor = 0.001
            Case "W-hr"
                ConversionFactor = 1000

            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the energy" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_From_kW_hr = ConversionFactor

    End Function

    ''' <summary>
    ''' Returns the factor that turns a value in the named energy unit into kW-hr, for example 0.5
    ''' MW-hr × 1000 = 500 kW-hr.
    ''' </summary>
    Friend Function Convert_To_kW_hr(ByVal Units As String) As Double

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "Btu"
                ConversionFactor = BTU_TO_KWHR
            Case "cal"
                ConversionFactor = CAL_TO_KWHR
            Case "hp-hr"
                ConversionFactor = HPHR_TO_KWHR
            Case "kcal"
                ConversionFactor = KCAL_TO_KWHR
            Case "kJ"
                ConversionFactor = 3600
            Case "kW-hr"
                ConversionFactor = 1
            Case "MJ"
                ConversionFactor = MJ_TO_KWHR
            Case "MW-hr"
                ConversionFactor = 1000
            Case "W-hr"
                ConversionFactor = WHR_TO_KWHR

            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the energy" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_To_kW_hr = ConversionFactor

    End Function

    ''' <summary>
    ''' Returns the factor that turns a mass in the named unit into lbm: 3 kg × 2.204623 = 6.613869
    ''' lbm. "ton" is the 2000 lbm ton, and "m-ton" is 1000 kg.
    ''' </summary>
    Friend Function Convert_To_lbm(ByVal Units As String) As Double

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "gram"
                ConversionFactor = 0.002204623
            Case "kg"
                ConversionFactor = 2.204623
            Case "lbm"
                ConversionFactor = 1
            Case "m-ton"
                ConversionFactor = 2204.623
            Case "ton"
                ConversionFactor = 2000

            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the mass flow rate" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_To_lbm = ConversionFactor

    End Function

    ''' <summary>
    ''' Returns factors that turn lbm into the named mass unit, the reciprocals of those in
    ''' Convert_To_lbm. For example, 2000 lbm × 0.0005 = 1 ton.
    ''' </summary>
    Friend Function Convert_From_lbm(ByVal Units As String) As Double

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "gram"
                ConversionFactor = 453.5922921968971
            Case "kg"
                ConversionFactor = 0.4535922921968971
            Case "lbm"
                ConversionFactor = 1
            Case "m-ton"
                ConversionFactor = 0.00045359229219689716
            Case "ton"
                ConversionFactor = 0.0005

            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the mass flow rate" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_From_lbm = ConversionFactor

    End Function

    ''' <summary>
    ''' Returns the factor that turns a Percent or Decimal value into a plain fraction, so 25
    ''' Percent × 0.01 = 0.25.
    ''' </summary>
    Friend Function Convert_To_Decimal(ByVal Units As String) As Double
        'Convert to decimal from other units

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units

            Case "Percent"
                ConversionFactor = 0.01

            Case "Decimal"
                ConversionFactor = 1

            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the decimal/percent" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_To_Decimal = ConversionFactor

    End Function

    ''' <summary>
    ''' This is the inverse of Convert_To_Decimal: 0.25 × 100 = 25 Percent.
    ''' </summary>
    Friend Function Convert_From_Decimal(ByVal Units As String) As Double
        'Convert from decimal to other units

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "Percent"
                ConversionFactor = 100
            Case "Decimal"
                ConversionFactor = 1
            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the decimal/percent" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1

        End Select

        Convert_From_Decimal = ConversionFactor

    End Function

    ''' <summary>
    ''' Returns the factor that turns a head gradient into a plain ratio. The metre and foot forms
    ''' share factors because the ratio has no length dimension, so 2 ft/100 ft and 2 m/100 m both
    ''' give 0.02.
    ''' </summary>
    Friend Function Convert_To_FtPerFt(ByVal Units As String) As Double

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "m/m"
                ConversionFactor = 1
            Case "m/100 m"
                ConversionFactor = 0.01
            Case "ft/ft"
                ConversionFactor = 1
            Case "ft/100 ft"
                ConversionFactor = 0.01
            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the head gradient" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1
        End Select

        Convert_To_FtPerFt = ConversionFactor

    End Function

    ''' <summary>
    ''' Turns a plain ratio back into the named gradient form, so 0.02 × 100 = 2 ft/100 ft.
    ''' </summary>
    Friend Function Convert_From_FtPerFt(ByVal Units As String) As Double

        Dim ConversionFactor As Double

        Units = Trim(Units)

        Select Case Units
            Case "m/m"
                ConversionFactor = 1
            Case "m/100 m"
                ConversionFactor = 100
            Case "ft/ft"
                ConversionFactor = 1
            Case "ft/100 ft"
                ConversionFactor = 100
            Case Else
                Dim MsgStr As Object
                MsgStr = "An incorrect set of units was passed to the head gradient" _
                & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                Beep()
                MsgBox(MsgStr, MsgBoxStyle.Exclamation, AFTAppName)
                ConversionFactor = 1
        End Select

        Convert_From_FtPerFt = ConversionFactor

    End Function

    ''' <summary>
    ''' Units outside the pressure family, including unknown names, give False. So False means "not
    ''' a gage pressure unit" rather than "absolute".
    ''' </summary>
    Friend Function IsGagePress(ByVal PressureUnits As String) As Boolean
        'Returns true if the pressure unit specified is a gage type (istead of absolute pressure)

        IsGagePress = False

        If IsUnitsInFamily(UnitFamilies.Pressure, PressureUnits) Then
            If IsPressAbsolute(PressureUnits) Then
                IsGagePress = False
            Else
                IsGagePress = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Pressure, spring constant and weightflow stiffness values go through ConvertPressure, and
    ''' temperature values go through ConvertTemperature, instead of being multiplied by a single
    ''' factor. Every other family multiplies value by the factor GetConversionFactor returns for
    ''' the old and new unit names.
    ''' </summary>
    Friend Function ConvertValue(ByVal value As Double, ByVal unitType As Integer, ByVal oldUnits As String, ByVal newUnits As String) As Double
        'Converts the Value from thr oldUnits to the newUnits.  This handles all types of units.the type of unit to be set is UnitType.

        Select Case unitType
            Case UnitFamilies.Pressure, UnitFamilies.SpringConstant, UnitFamilies.WeightflowStiffness
                Return ConvertPressure(value, oldUnits, newUnits)
            Case UnitFamilies.Temperature
                Return ConvertTemperature(value, oldUnits, newUnits, False)
            Case Else
                Return GetConversionFactor(unitType, oldUnits, newUnits) * value
        End Select

    End Function

    ''' <summary>
    ''' InUnits is not trimmed and is matched without regard to case. Any string other than the four
    ''' beta forms, including one that is already a plain temperature unit, is returned as given.
    ''' </summary>
    Friend Function ChangeBetaUnitsToTemperature(ByVal InUnits As String) As String
        'When given temperature-beta units, will return the regular temperature
        'form.  Otherwise, just returns the given string.  This is necessary
        'to handle 1/DegF, etc.

        Select Case InUnits
            ' Only the leading "1/" is dropped, so the result can be looked up as an ordinary
            ' temperature unit.
            Case "1/deg. C"
                ChangeBetaUnitsToTemperature = "deg. C"
            Case "1/deg. F"
                ChangeBetaUnitsToTemperature = "deg. F"
            Case "1/deg. K"
                ChangeBetaUnitsToTemperature = "deg. K"
            Case "1/deg. R"
                ChangeBetaUnitsToTemperature = "deg. R"
            Case Else
                ChangeBetaUnitsToTemperature = InUnits
        End Select

    End Function

End Module
