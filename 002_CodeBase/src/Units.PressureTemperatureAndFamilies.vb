Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units

	'Length Family
	'units. Order is important; if the list order is changed, the
	'UnitFamilySetup routine must also be changed to reflect the new order.


	'This routine figures out what the given resistance units' equivalent form
	'is in units of sec^2/ft^5. The returned values (top line) conversion are
	'necessary. The values are determined from what we know the conversion of
	'(length -> feet)+(time -> sec) are.
	'
	'NOTE: Assumes consistency is checked for units passed.
	'
	Public Function Convert_To_s2_ft5(ByVal Units As String) As Double
		' Trimming lets padded names still match a Case. Under Option Compare Text the match is
		' also case-insensitive, so "SEC2/FT5" finds "sec2/ft5".
		Units = Trim(Units)

		Select Case Units
            ' Each value is (seconds per time unit)^2 × (length units per foot)^5. For example,
            ' min2/ft5 = 60^2 = 3600, hr2/ft5 = 3600^2 = 12,960,000 and sec2/in5 = 12^5 = 248,832.
            Case "hr2/cm5" : Convert_To_s2_ft5 = 3.4094140410608475E+14
            Case "hr2/ft5" : Convert_To_s2_ft5 = 12960000.0#
            Case "hr2/in5" : Convert_To_s2_ft5 = 3.2248633649726216E+12
            Case "hr2/m5" : Convert_To_s2_ft5 = 34094.14041060848
            Case "min2/cm5" : Convert_To_s2_ft5 = 94705945585.02354
            Case "min2/ft5" : Convert_To_s2_ft5 = 3600.0#
            Case "min2/in5" : Convert_To_s2_ft5 = 895795379.1590616
            Case "min2/m5" : Convert_To_s2_ft5 = 9.470594558502356
            Case "sec2/cm5" : Convert_To_s2_ft5 = 26307207.106950987
            Case "sec2/ft5" : Convert_To_s2_ft5 = 1.0#
            Case "sec2/in5" : Convert_To_s2_ft5 = 248832.04976640598
            Case "sec2/m5" : Convert_To_s2_ft5 = 0.002630720710695099
            Case Else
                ' Unknown units beep, show a message and return 1. A value multiplied by the
                ' result then passes through unchanged, and no error reaches the caller.
                Call Beep()
                Call MsgBox("An incorrect set of units was passed to the resistance" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units, MsgBoxStyle.Exclamation, AFTAppName)
                Convert_To_s2_ft5 = 1.0#

		End Select

	End Function

	'This routine converts a given pressure from its value in its given
	'units (stored in PressureUnits) through a standard unit (psia) to the
	'units in Convert_To_Units, and returns the result.  Note, if Pressure is
	'pressure delta or variable pressure the atmospheric conversion is not
	'made otherwise it is.  See function IsPressAbsolute for more details on
	'variable pressures and pressures deltas.  The basic relation used for
	'absolute pressures is:
	'Pressure(psia) = CvtFact(PressureUnits -> psiaPressure ) * Pressure +
	'Atmospheric pressure (psia).
	'The equivalents for the various PressureUnits come from multiplying
	'"PressureUnits/Psi = 1" conversion factors together.
	'
	'NOTE: Assumes consistency is checked for units passed.
	'
	Public Function ConvertPressure(ByVal Pressure As Double, ByVal PressureUnits As String, ByVal Convert_To_Units As String, Optional ByVal Unused As Double = -1) As Double
		Dim Abs As Integer 'check for absolute pressures
		Dim Fact_From As Double 'conversion factor from PressureUnits
		Dim Fact_To As Double 'conversion factor to Convert_To_Units 
		Dim Pressure_psia As Double 'pressure in a standard unit 

		'Stop any and all trailing or leading spaces. This makes the code
		'below operate as expected.

		PressureUnits = Trim(PressureUnits)
		' Both names are trimmed before the blank test, so an all-space unit string counts as
		' blank and becomes psia.
		Convert_To_Units = Trim(Convert_To_Units)

		'You can send down a blank units. We will then assume that this
		'is psia.

		If Len(PressureUnits) = 0 Then PressureUnits = "psia"
		If Len(Convert_To_Units) = 0 Then Convert_To_Units = "psia"


		' A psia source is already in the pivot unit. It skips both the factor and the atmospheric
		' offset.
		If PressureUnits = "psia" Then
			Pressure_psia = Pressure
		Else
			'Check for absolute pressures
			Abs = IsPressAbsolute(PressureUnits)

			'Get conversion factor to psi for given PressureUnits
			Select Case PressureUnits
                ' Plain and "(g)" spellings share one factor. They differ only in the atmospheric
                ' offset, which IsPressAbsolute decides.
                Case "atm" : Fact_From = ATM_TO_PSI
                Case "bar", "barG" : Fact_From = BAR_TO_PSI
                Case "dyn/cm2", "dyn/cm2 (g)" : Fact_From = DYNPCM2_TO_PSI
                Case "ft. H2O std.", "ft. H2O std. (g)" : Fact_From = FTH2O_TO_PSI
                Case "in. H2O std.", "in. H2O std. (g)" : Fact_From = INH2O_TO_PSI
                Case "in. Hg", "in. Hg (g)" : Fact_From = INHG_TO_PSI
                Case "kg/cm2", "kg/cm2 (g)" : Fact_From = KGPCM2_TO_PSI
                Case "kPa", "kPa (g)" : Fact_From = KPA_TO_PSI
                Case "mm Hg", "mm Hg (g)" : Fact_From = MMHG_TO_PSI
                Case "mm H2O std.", "mm H2O std. (g)" : Fact_From = MMH20_TO_PSI
                Case "MPa", "MPa (g)" : Fact_From = MPA_TO_PSI
                Case "Pascals", "Pascals (g)" : Fact_From = PA_TO_PSI
                Case "psid" : Fact_From = 1.0#
                Case "psi" : Fact_From = 1.0#
                Case "psia", "psig" : Fact_From = 1.0#
                Case "psf" : Fact_From = PSF_TO_PSI
                Case "psfa", "psfg" : Fact_From = PSF_TO_PSI
                Case "psfd" : Fact_From = PSF_TO_PSI
                Case Else
                    Call Beep()
                    Call MsgBox("An incorrect set of units was passed to the pressure" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & PressureUnits, MsgBoxStyle.Exclamation, AFTAppName)
                    ' An unknown source unit returns the input value unconverted after the
                    ' warning.
                    ConvertPressure = Pressure
                    Exit Function
            End Select
            ' IsPressAbsolute returns 0 for gauge units, which need atmospheric pressure added.
            ' For example, 10 psig with PAtmPSIA = 14.7 gives 24.7 psia. Units it reports as -1
            ' (absolute and delta units) get no offset, so a pressure difference keeps its size.
            If (Abs = 0) Then
                Pressure_psia = Fact_From * Pressure + ParameterData.PAtmPSIA
            Else
                Pressure_psia = Fact_From * Pressure
            End If
        End If

        If Convert_To_Units = "psia" Then
            ConvertPressure = Pressure_psia
        Else
            Abs = IsPressAbsolute(Convert_To_Units)

            'getting psia factor
            Select Case Convert_To_Units
                Case "atm" : Fact_To = ATM_TO_PSI
                Case "bar", "barG" : Fact_To = BAR_TO_PSI
                Case "dyn/cm2", "dyn/cm2 (g)" : Fact_To = DYNPCM2_TO_PSI
                Case "ft. H2O std.", "ft. H2O std. (g)" : Fact_To = FTH2O_TO_PSI
                Case "in. H2O std.", "in. H2O std. (g)" : Fact_To = INH2O_TO_PSI
                Case "in. Hg", "in. Hg (g)" : Fact_To = INHG_TO_PSI
                Case "kg/cm2", "kg/cm2 (g)" : Fact_To = KGPCM2_TO_PSI
                Case "kPa", "kPa (g)" : Fact_To = KPA_TO_PSI
                Case "mm Hg", "mm Hg (g)" : Fact_To = MMHG_TO_PSI
                Case "mm H2O std.", "mm H2O std. (g)" : Fact_To = MMH20_TO_PSI
                Case "MPa", "MPa (g)" : Fact_To = MPA_TO_PSI
                Case "Pascals", "Pascals (g)" : Fact_To = PA_TO_PSI
                Case "psid" : Fact_To = 1.0#
                Case "psi" : Fact_To = 1.0#
                Case "psia", "psig" : Fact_To = 1.0#
                Case "psf" : Fact_To = PSF_TO_PSI
                Case "psfa", "psfg" : Fact_To = PSF_TO_PSI
                Case "psfd" : Fact_To = PSF_TO_PSI
            Case Else
                Call Beep()
                Call MsgBox("An incorrect set of units was passed to the pressure" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Convert_To_Units, MsgBoxStyle.Exclamation, AFTAppName)
                ' An unknown target unit returns the original input, not the psia value worked out
                ' above.
                ConvertPressure = Pressure
                Exit Function
        End Select

            If (Abs = 0) Then
                ' Going to a gauge unit reverses the offset before dividing. For example, 24.7
                ' psia to "kPa (g)" with 14.7 psia atmosphere gives (24.7 − 14.7) / 0.1450377 ≈
                ' 68.95.
                ConvertPressure = (Pressure_psia - ParameterData.PAtmPSIA) / Fact_To
            Else
                ConvertPressure = Pressure_psia / Fact_To
            End If

        End If


    End Function

    ''' <summary>
    ''' Converts through Rankine, held in Temp_psia despite its name. Blank unit names count as deg.
    ''' R.
    ''' </summary>
    Public Function ConvertTemperature(ByVal Temperature As Double, ByVal TemperatureUnits As String, ByVal Convert_To_Units As String, Optional ByVal DeltaUnits As Boolean = False) As Double
        Dim Temp_psia As Double    'temperature in a standard unit

        'Stop any and all trailing or leading spaces. This makes the code
        'below operate as expected.

        TemperatureUnits = Trim(TemperatureUnits)
        Convert_To_Units = Trim(Convert_To_Units)

        'You can send down a blank units. We will then assume that this
        'is Rankine.

        If Len(TemperatureUnits) = 0 Then TemperatureUnits = "deg. R"
        If Len(Convert_To_Units) = 0 Then Convert_To_Units = "deg. R"

        'If deltaunits is true, convert deg K to deg R and deg F to deg R
        'since the temperature step change is used and not the actual temp
        'value

        If DeltaUnits = True Then
            ' Mapping C to K and F to R drops the 273.15 and 459.67 offsets, so only the scale
            ' factor applies. For example, a 10 deg. C difference becomes 18 in deg. F, not 50.
            If TemperatureUnits = "deg. C" Then
                TemperatureUnits = "deg. K"
            ElseIf TemperatureUnits = "deg. F" Then
                TemperatureUnits = "deg. R"
            End If

            If Convert_To_Units = "deg. C" Then
                Convert_To_Units = "deg. K"
            ElseIf Convert_To_Units = "deg. F" Then
                Convert_To_Units = "deg. R"
            End If
        End If

        Select Case TemperatureUnits
            ' For example, 25 deg. C gives (25 + 273.15) × 1.8 = 536.67 deg. R, and 536.67 −
            ' 459.67 = 77 deg. F.
            Case "deg. C" : Temp_psia = (Temperature + 273.15) * K_TO_R
            Case "deg. F" : Temp_psia = Temperature + 459.67
            Case "deg. K" : Temp_psia = Temperature * K_TO_R
            Case "deg. R" : Temp_psia = Temperature
            Case Else
                Call Beep()
                Call MsgBox("An incorrect set of units was passed to the temperature" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & TemperatureUnits, MsgBoxStyle.Exclamation, AFTAppName)
                ConvertTemperature = Temperature
                Exit Function
        End Select

            'getting psia factor	
            Select Case Convert_To_Units
                Case "deg. C" : ConvertTemperature = Temp_psia / K_TO_R - 273.15
                Case "deg. F" : ConvertTemperature = Temp_psia - 459.67
                Case "deg. K" : ConvertTemperature = Temp_psia / K_TO_R
                Case "deg. R" : ConvertTemperature = Temp_psia
                Case Else
                    Call Beep()
                    Call MsgBox("An incorrect set of units was passed to the temperature" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Convert_To_Units, MsgBoxStyle.Exclamation, AFTAppName)
                    ' An unknown target returns the value in Rankine. An unknown source instead
                    ' returns the input unchanged.
                    ConvertTemperature = Temp_psia
                    Exit Function
            End Select


    End Function

    'This routine converts the variable Loss and all its various forms to
    'the new units.  When we enter this routine we have already converted the
    'variable length to the new length units. That tells us how to scale the
    'curve fit constants.  Note, Variable Loss Term for quadratic and cubic
    'loss will have a length, time, or area dependency depending upon if it
    'is friction, momentum, or heat transfer associated with this variable
    'loss.
    '
    'Depends: VariableLength - Units for LineLength, and CurveFit data file.
    '
    'NOTE: Assumes consistency is checked for units passed.
    '
    Friend Sub CvrtVarLoss(ByVal LossType As Integer, ByVal VarConversion As Double, ByVal CurveFitConstants() As Double)
        ' The array is changed in place; the caller's array holds the scaled constants afterwards.
        ' Loss types other than 2 and 3 are left unchanged. Elements 1 to 4 are used, so the array
        ' needs an upper bound of at least 4.
        If LossType = 2 Then
            'Quadratic variable loss
            CurveFitConstants(1) = CurveFitConstants(1) / VarConversion
            CurveFitConstants(2) = CurveFitConstants(2) / (VarConversion ^ 2)
            ' The third term's power is read from element 4, which is itself never rescaled.
            ' Element 4 must still hold that exponent when this runs.
            CurveFitConstants(3) = CurveFitConstants(3) / (VarConversion ^ CurveFitConstants(4))
        ElseIf (LossType = 3) Then
            Dim i As Integer
            'Cubic variable loss
            For i = 1 To 4
                ' Term i is divided by VarConversion^i. For example, with VarConversion = 2 the
                ' third constant is divided by 8.
                CurveFitConstants(i) = CurveFitConstants(i) / (VarConversion ^ i)
            Next
        End If

    End Sub

    'This subroutine unchecks all of the units for a given unit family. It will also disable all of the units.
    '
    'Depends: UnitFamily - class object that contains individual resistance unit classes that in turn
    '         contain the units for the resistance unit family.  
    'Effect:  This routine sets each UnitFamily(n).UnitStatus = 2
    '
    'NOTE: Assumes consistency is checked for units passed.
    '
    Friend Sub DeselectAllUnits(ByVal List As CodeBase.RENVEVIACheckedListBox, ByVal FamilyType As Integer)
        Dim LastEntry As Integer
        Dim Counter As Integer
        With UnitFamily(FamilyType)
            LastEntry = .NumUnits
        End With
        For Counter = 1 To LastEntry
            ' DisableUnits changes only normal units, so deleted units stay deleted. Each list
            ' item is still unchecked.
            DisableUnits(FamilyType, Counter)
            List.RENVEVIAListSetCheckedItem(Counter, False)
        Next
    End Sub

    'This routine will set the unit status to Disabled, unselected
    '
    Friend Sub DisableUnits(ByVal FamilyType As Integer, ByVal Index As Integer)
        ' This only moves a unit from normal to disabled. Deleted or already disabled units are
        ' left as they are.
        If (UnitFamily(FamilyType).UnitType(Index).Status = NORMAL_UNIT_STATUS) Then UnitFamily(FamilyType).UnitType(Index).Status = DISABLED_UNIT_STATUS
    End Sub

    'This routine will set the unit status to Enabled, unselected
    '
    Friend Sub EnableUnits(ByVal FamilyType As Integer, ByVal Index As Integer)
        If (UnitFamily(FamilyType).UnitType(Index).Status = DISABLED_UNIT_STATUS) Then UnitFamily(FamilyType).UnitType(Index).Status = NORMAL_UNIT_STATUS
    End Sub

    'This routine fills and performs some selection of the given control list with units or
    'both FPS and Metric units.  NOTE : The text value does not include the unit tabs.
    '
    'Effect:  Loads and sets the unit's selection status from data stored
    '         in the UnitFamily() class object.
    'Depends: UnitFamily() - unit Structure that contains the individual resistance unit objects
    '                          that in turn contains the unit informaion for this resistance unit
    '                          family.
    '         
    '
    'NOTE: Assumes consistency is checked for units passed.
    '
    Friend Sub FillAndSelectUnits(ByVal LocalControl As RENVEVIACheckedListBox, ByVal FamilyType As Integer)
        ' In EXE_Mode any runtime error in this routine is skipped silently. Otherwise it is
        ' raised to the caller.
        If EXE_Mode Then On Error Resume Next
        Dim TempControl As RENVEVIACheckedListBox
        Dim Counter As Integer 'general purpose counters
        Dim LastEntry As Integer
    
        Dim Selected() As Integer

        TempControl = LocalControl

        With TempControl
            .BindStart()

            ' Slot 0 is a placeholder that is never read. Real indexes start at slot 1.
            ReDim Selected(0)

            'Now fill list box with units for this family.
            For Counter = 1 To UnitFamily(FamilyType).NumUnits
                ' Deleted units are left out, but each added item carries its UnitFamily index.
                ' List position and unit index can therefore differ.
                If UnitFamily(FamilyType).UnitType(Counter).Status <> DELETED_UNIT_STATUS Then
                    .RENVEVIAListAdd(UnitFamily(FamilyType).UnitType(Counter).name, Counter)

                    'Found a selected unit, store the index for later use
                    If UnitFamily(FamilyType).UnitType(Counter).Status = NORMAL_UNIT_STATUS Then
                        ' Grows the array by one slot. The new upper bound equals the old count,
                        ' so the next line writes into the new last slot.
                        ReDim Preserve Selected(Selected.Count)
                        Selected(Selected.Count - 1) = Counter
                    End If
                End If
            Next

            .BindEnd()

            ' Checks are applied only after binding ends and any old selection is cleared. Checks
            ' set during the fill would not survive this.
            .SelectedItems.Clear()

            'Set the selected units
            If Selected.Count > 1 Then
                ' Starts at 1 to skip the placeholder. A count of 1 means no unit is selected.
                For Counter = 1 To Selected.Count - 1
                    .RENVEVIAListSetCheckedItem(Selected(Counter), True)
                Next Counter
            End If

        End With


    End Sub

    'This routine fills the listbox with only the populated unit families.
    '
    Friend Sub FillFamilyTypes(ByVal LocalControl As CodeBase.AFTListBox, ByVal ShowDefaults As Boolean)
        If EXE_Mode Then On Error Resume Next
        Dim Counter As Integer
        Dim TempControl As AFTListBox
        Dim DisplayText As String

        TempControl = LocalControl

        With TempControl
            .BindStart()

            'Since we are only adding a couple of tabs and in this version these forms are non-resizeable,
            'we need to force the change tab stop routine to be update the tab stops so that the next
            'time the form is resized the columns will be spaced properly.

            For Counter = 0 To UBound(UnitFamily)
                ' Inactive families are skipped. Each item stores its family index as data, since
                ' the list position will not match it.
                If UnitFamily(Counter).FamilyStatus Then

                    DisplayText = UnitFamily(Counter).FamilyName

                    If ShowDefaults Then
                        ' The tab puts the preferred unit in a second column, aligned by the tab
                        ' stop set below.
                        DisplayText = DisplayText & vbTab & ParameterData.PreferredUnits(Counter)
                    End If

                    .AFTListAdd(DisplayText, Counter)

                End If
            Next

            .BindEnd()

        End With
        ' Tab stops are set after the fill, and in both the ShowDefaults and plain cases.
        Dim TabStops() As Integer = {130}
        SetTabStopsInAFTListBox(LocalControl, TabStops)
    End Sub

    'This projects the input diameter units into the base area's units and 
    'scales the variable BaseArea by the input diameter units.
    '
    'NOTE : Assumes consistency is checked previous to coming here.
    '
    'We are passing in the BaseArea() to scale. The scaling is
    'done directly to the array.  There is no function returned here.
    'If the base area is to be changed to a different value then
    'the base area units should add a second value with the "*"
    'notation.  ie, base area units = "inches2 * scale factor".
    'or if the scale factor is stored elsewhere in the case data, then
    'the unit field for the base area can have a pointer definition
    'to the scale factor, ie, base area units = "inches2 * @ FlowScale".
    'This type of units handling is not yet implemented.
    '
    'Rev 2.7.1 07Feb97 - Added so that if this is a metric case the base
    '                    area units are in inches2. Will dramatically
    '                    improve the user interface from older versions.
    '                    Without this, if you enter diameter in inches
    '                    you're first get a number that is in meters2
    '                    and you have to change or edit it to inches2
    '                    before the user interface will allow you 
    '                    to continue.
    '
    Friend Sub GetBaseArea(ByVal DiaUnits As String, ByRef BaseArea As Double, ByRef BaseAreaUnits As String)
        If EXE_Mode Then On Error Resume Next
        Dim SUnit As String 'name of one system of units

        SUnit = ParameterData.PreferredUnits(BASE_AREA_FAMILY)

        ' The inches-to-inches2 pairing needs no rescaling. It exits before the family search.
        If (DiaUnits = "inches" And SUnit = "inches2") Then
            'This is a inches metric case. Trow inches2 in as
            'our BaseAreaUnits. Don't touch the value because
            'the value was squared value of diameter in input.c 
            BaseAreaUnits = SUnit
            Exit Sub
        End If

        'Length base case
        If DiaUnits = EMPTY_VALUE Then
            BaseArea = 0.00000001#
            BaseAreaUnits = ""
        End If

        Dim Find As Integer

        Dim i As Integer 'loop counter

        Dim OrigUnits As String

        OrigUnits = ""

        With UnitFamily(BASE_AREA_FAMILY)
            For i = 1 To .NumUnits
                ' This is a case-insensitive substring test, and the loop does not stop at a hit.
                ' The last base-area unit whose name contains DiaUnits wins, so "inches" matches
                ' "inches2".
                Find = InStr(.UnitType(i).name, DiaUnits, CompareMethod.Text)
                If Find > 0 Then OrigUnits = .UnitType(i).name
            Next i
        End With

        'Next check and scale if required
        If OrigUnits = "" Then
            ' If no base-area unit contains the diameter unit text, the units become "Sq. " plus
            ' the diameter units and the value is not scaled.
            BaseAreaUnits = "Sq. " & DiaUnits
            Exit Sub
        Else
            ' Goes through square feet: the value is first converted from the matched unit, then
            ' to the preferred base-area unit.
            BaseArea = BaseArea * Convert_To_Feet_Squared(OrigUnits) * Convert_From_Feet_Squared(SUnit)
            BaseAreaUnits = SUnit
        End If

    End Sub

    Public Function GetDefaultUnits(ByVal FamilyType As Integer, ByVal UnitSystem As Integer) As String
        GetDefaultUnits = UnitFamily(FamilyType).DefaultUnits(UnitSystem)
    End Function

    'This routine will return the name of the unit at an index for a given unit family.
    '
    Friend Function GetUnitFromIndex(ByVal FamilyType As Integer, ByVal UnitIndex As Integer) As String
        ' UNIT_FAMILY_COUNT is an inclusive upper bound here. Index 0 counts as valid for both
        ' families and units.
        If 0 <= FamilyType And FamilyType <= UNIT_FAMILY_COUNT Then
            'Found a valid family type

            With UnitFamily(FamilyType)
                If 0 <= UnitIndex And UnitIndex <= .NumUnits Then
                    'Found a valid unit index

                    GetUnitFromIndex = UnitFamily(FamilyType).UnitType(UnitIndex).name
                Else
                    'Default is an empty string
                    GetUnitFromIndex = EMPTY_VALUE
                End If
            End With
        Else
            GetUnitFromIndex = EMPTY_VALUE
        End If
    End Function

    'Get a unit index from a unit name for a given family.  NOTE: The pointer is not stored here or used
    'in the passed purse.
    '
    Public Function GetUnitIndex(ByVal FamilyType As Integer, ByVal FindUnits As String) As Integer
        Dim i As Integer

        ' Callers must tell three results apart: -1 for not found, DELETED_UNIT_STATUS for found
        ' but deleted, and otherwise an index from 1 to NumUnits.
        GetUnitIndex = -1

        With UnitFamily(FamilyType)

            For i = 1 To .NumUnits
                If FindUnits = .UnitType(i).name Then
                    ' The first name match decides the result, compared case-insensitively.
                    If .UnitType(i).Status = DELETED_UNIT_STATUS Then
                        GetUnitIndex = DELETED_UNIT_STATUS
                        Exit For
                    Else
                        GetUnitIndex = i
                        Exit For
                    End If

                End If
            Next i

        End With

    End Function

    'Get the status of a unit index (Normal, disabled, deleted )
    '
    Public Function GetUnitStatus(ByVal FamilyType As Integer, ByVal Index As Integer) As Integer
        Return UnitFamily(FamilyType).UnitType(Index).Status
    End Function

    'Get the status of a flag the indicates if the unit family is active or inactive
    '
    Public Function GetUnitFamilyStatus(ByVal FamilyType As Integer) As Integer
        Return UnitFamily(FamilyType).FamilyStatus
    End Function

    'Get the name of the UnitFamily
    '
    Public Function GetUnitFamilyName(ByVal FamilyType As Integer) As String
        ' Family indexes outside 0 to 37 return an empty string instead of indexing the array.
        If 0 <= FamilyType And FamilyType <= 37 Then
            GetUnitFamilyName = UnitFamily(FamilyType).FamilyName
        Else
            GetUnitFamilyName = ""
        End If
    End Function

    'This function returns back an index pointer to a UnitFamily object based on finding it via its name. If not found, the value -1 is returned
    '
    Public Function GetUnitFamilyFromName(ByVal FamilyName As String) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        ' Returns the first case-insensitive match, scanning families 0 through UNIT_FAMILY_COUNT
        ' inclusive.
        For i = 0 To UNIT_FAMILY_COUNT
            If FamilyName = UnitFamily(i).FamilyName Then
                GetUnitFamilyFromName = i
                Exit Function
            End If
        Next i

        'If not found, return -1 so the caller knows its not a valid family name
        GetUnitFamilyFromName = -1
    End Function

	''' <summary>
	''' Returns 1 or 0, not the -1 convention that IsPressAbsolute uses for a true result.
	''' </summary>
	Function IsEnthalpyUnits(ByVal UnitText As String) As Integer
		If IsUnitsInFamily(21, UnitText) Then
			IsEnthalpyUnits = 1
		Else
			IsEnthalpyUnits = 0
		End If
	End Function


	'This routine checks the given pressure units and returns back either
	'a true or false if the pressure is an absolute pressure or not. Note
	'the Pressure deltas and variable pressures are not considered and
	'ABSOLUTE pressures with a pressure drop() function below. This is
	'incorrect unless set up in String of the variable pressure and
	'converted above. For example:
	'SolidMatls.XXX.DENSITY = @(PAMB) , where XXX is a COMMON solid materials
	'name and PAMB is the GLOBAL 1.0 atm ambient pressure in psia. When the
	'ambient pressure is updated, so is the density.
	' Returns -1 if an absolute pressure 0 for a pressure drop
	Function IsPressAbsolute(ByVal PressureUnits As String) As Integer
		' The name is not trimmed here; ConvertPressure trims before calling.
		Select Case PressureUnits

            Case "atm" : IsPressAbsolute = -1
            Case "bar" : IsPressAbsolute = -1
            Case "dyn/cm2" : IsPressAbsolute = -1
            Case "ft. H2O std." : IsPressAbsolute = -1
            Case "in. H2O std." : IsPressAbsolute = -1
            Case "in. Hg" : IsPressAbsolute = -1
            Case "kg/cm2" : IsPressAbsolute = -1
            Case "kPa" : IsPressAbsolute = -1
            Case "mm Hg" : IsPressAbsolute = -1
            Case "mm H2O std." : IsPressAbsolute = -1
            Case "MPa" : IsPressAbsolute = -1
            Case "Pascals" : IsPressAbsolute = -1
                'This is default case.
            Case "psia", "psfa", "psid", "psfd", "psi", "psf" : IsPressAbsolute = -1
            Case EMPTY_VALUE : IsPressAbsolute = -1
            ' Any unit not listed, including the "(g)" forms, barG, psig and psfg, returns 0.
            ' ConvertPressure treats it as gauge and applies the atmospheric offset.
            Case Else : IsPressAbsolute = 0
        End Select

    End Function

End Module
