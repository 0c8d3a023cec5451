' Answers questions about unit families and fills list controls with their units, using the shared
' UnitFamily table, in which each unit has a Name, a System code and a Status. Status 1 marks a
' unit that LoadUnitsInControl shows and IsUnitsInFamily accepts, and Status 2 marks one that
' LoadUnUsedUnitsInControl lists instead. ReadUnitConfig sets those states from configuration
' lines through EnableUnits and DisableUnits, so it should run before any list is filled. The
' monetary routines look rates up in family 20 and return a neutral factor of 1 for unknown names.
' Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System

Partial Module Units

    ''' <summary>
    ''' Because Option Compare Text is in force, "NCFM" matches "Ncfm" as well. The -1 and 0 results
    ''' follow the VB True/False integer convention, so callers can test the result as a Boolean.
    ''' </summary>
    Public Function IsStdNormFlow(ByVal MassFlowUnits As String) As Integer

        'Determines whether the mass flow units string passed in denotes
        'a "normalized" (Normal) or a "standard" flow rate.  These
        'parameters are extremely important because they can represent
        'vastly different mass flow rates of gases at the same volumetric flow
        'rate, so they must be considered in determining mass flow rate.

        Select Case MassFlowUnits

            Case "MMNcfh", "MMNcfd", "MMNm3/h", "MMNm3/d"

                IsStdNormFlow = -1

            Case "Ncfs", "Ncfm", "Ncfh", "Ncfd", "Nm3/s", "Nm3/m", "Nm3/h", "Nm3/d"

                IsStdNormFlow = -1

            Case "MMscfh", "MMscfd", "MMsm3/h", "MMsm3/d", "scfs", "scfh", "scfm", "scfd"

                IsStdNormFlow = -1

            Case "sm3/s", "sm3/m", "sm3/h", "sm3/d"

                IsStdNormFlow = -1

            Case Else

                IsStdNormFlow = 0

        End Select


    End Function

    ''' <summary>
    ''' A unit counts as English when its System code is 1 or 0, so System 0 units pass both this
    ''' check and IsUnitSI. The result is an Object holding a Boolean, and an unknown name gives
    ''' False.
    ''' </summary>
    Public Function IsUnitEng(FamilyType As Integer, UnitString As String) As Object
        Dim i As Integer

        IsUnitEng = False

        With UnitFamily(FamilyType)
            For i = 1 To .NumUnits
                If .UnitType(i).Name = UnitString AndAlso (.UnitType(i).System = 1 Or .UnitType(i).System = 0) Then
                    IsUnitEng = True
                    Exit Function
                End If
            Next
        End With

    End Function

    ''' <summary>
    ''' Mirrors IsUnitEng, but accepts System codes 2 or 0.
    ''' </summary>
    Public Function IsUnitSI(FamilyType As Integer, UnitString As String) As Object
        Dim i As Integer

        IsUnitSI = False

        With UnitFamily(FamilyType)
            For i = 1 To .NumUnits
                If .UnitType(i).Name = UnitString AndAlso (.UnitType(i).System = 2 Or .UnitType(i).System = 0) Then
                    IsUnitSI = True
                    Exit Function
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Only units with Status 1 count, so a unit that exists in the family but has any other status
    ''' returns False. In EXE_Mode, errors such as an out-of-range FamilyType are skipped, and the
    ''' result stays False.
    ''' </summary>
    Public Function IsUnitsInFamily(FamilyType As Integer, CheckUnitName As String) As Boolean
        Dim i As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        IsUnitsInFamily = False

        With UnitFamily(FamilyType)
            For i = 1 To .NumUnits
                If .UnitType(i).Name = CheckUnitName And .UnitType(i).Status = 1 Then
                    IsUnitsInFamily = True
                    Exit Function
                End If
            Next
        End With

    End Function

    Friend Sub Load_Area_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_AREA)
    End Sub

    Friend Sub Load_Conductivity_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_CONDUCTIVITY)
    End Sub

    Friend Sub Load_ConvectionCoefficent_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_CONV_COEFF)
    End Sub
    Friend Sub Load_Density_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_DENSITY)
    End Sub
    Friend Sub Load_Diameter_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_DIAMETER)
    End Sub
    Friend Sub Load_Power_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_POWER)
    End Sub
    Friend Sub Load_HeatRate_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_HEAT_RATE)
    End Sub
    Friend Sub Load_Enthalpy_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_ENTHALPY)
    End Sub
    Friend Sub Load_HeatFlux_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_HEAT_FLUX)
    End Sub
    Friend Sub Load_Length_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_LENGTH)
    End Sub
    Friend Sub Load_MassFlowRate_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_FLOW_RATE_MASS)
    End Sub
    Friend Sub Load_Monetary_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_CURRENCY)
    End Sub
    ''' <summary>
    ''' With PercentOnly, the combo holds the single "Percent" entry with its family index as item
    ''' data, and that entry is selected. Otherwise it is filled like every other family.
    ''' </summary>
    Friend Sub Load_Percent_Units(Combo As AFTComboBox, Optional ByVal PercentOnly As Boolean = False)
        If Not PercentOnly Then
            LoadUnitsInControl(Combo, UNIT_TYPE_PERCENT)
            Return
        End If
        With Combo
            .BindStart()
            .AFTListAdd("Percent", GetUnitIndex(UNIT_TYPE_PERCENT, "Percent"))
            .BindEnd()
            .SelectedIndex = 0
        End With
    End Sub
    Friend Sub Load_Pressure_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_PRESSURE)
    End Sub
    Friend Sub Load_Kinematic_Viscosity_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_KINE_VISC)
    End Sub
    Friend Sub Load_SurfaceTension_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_SURFAC_TENS)
    End Sub
    Friend Sub Load_PressureDifferential_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_PRES_DIFF)
    End Sub
    Friend Sub Load_PressureGradient_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_DP_DL)
    End Sub
    Friend Sub Load_Resistance_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_RESIST_COEFF)
    End Sub

    Friend Sub Load_SpecificHeat_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_SPEC_HEAT)
    End Sub

    Friend Sub Load_Temperature_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_TEMPERATURE)
    End Sub

    Friend Sub Load_TemperatureDiff_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_TEMP_DIFF)
    End Sub
    Friend Sub Load_ThermalResistance_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_THERM_RES)
    End Sub
    Friend Sub Load_Velocity_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_VELOCITY)
    End Sub
    Friend Sub Load_Viscosity_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_VISCOSITY)
    End Sub
    Friend Sub Load_Volume_Units(Combo As ComboBox)
        LoadUnitsInControl(Combo, UNIT_TYPE_VOLUME)
    End Sub
    Friend Sub Load_VolumetricFlowRate_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_FLOW_RATE_VOL)
    End Sub
    Friend Sub Load_PressureAbsolute_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_PRES_ABS)
    End Sub
    Friend Sub Load_SpecificVolume_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_SPECIFIC_VOLUME)
    End Sub
    Friend Sub Load_Beta_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_BETA)
    End Sub
    Friend Sub Load_WeightPerLength_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_WT_PER_LENGTH)
    End Sub
    Friend Sub Load_Time_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_TIME)
    End Sub
    Friend Sub Load_Energy_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_ENERGY)
    End Sub
    Friend Sub Load_Mass_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_MASS)
    End Sub
    Friend Sub Load_HeadGradient_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_HEAD_GRADIENT)
    End Sub
    Friend Sub Load_Cv_Units(Combo As Control)
        LoadUnitsInControl(Combo, UNIT_TYPE_VALVE_CV)
    End Sub

    ''' <summary>
    ''' Families up to 37 are filled from UnitFamily, but only with units whose Status is 1. Then
    ''' one item is selected: the preferred unit, else the family's entry for the current unit
    ''' system, else the first item. In EXE_Mode, runtime errors are skipped rather than raised.
    ''' </summary>
    Friend Sub LoadUnitsInControl(LocalList As Control, UnitType As Integer)
        Dim i, TotUnits, index As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        'Loads the specified list control with the enabled units of the
        'given unit family.

        If UnitType <= 37 Then
            ' Families are numbered 0 to 37, matching the loops in ReadUnitConfig and
            ' RemoveAllCustomUnits.
            TotUnits = UnitFamily(UnitType).NumUnits

            With UnitFamily(UnitType)
                If TypeOf LocalList Is AFTListBox Then
                    With DirectCast(LocalList, AFTListBox)
                        .BindStart()
                        For i = 1 To TotUnits
                            ' The item data is the unit's position in the family, not its list
                            ' position, so skipped units leave gaps. For example, if unit 2 has
                            ' Status 2, the second listed item carries data 3.
                            If UnitFamily(UnitType).UnitType(i).Status = 1 Then .AFTListAdd(UnitFamily(UnitType).UnitType(i).Name, i)
                        Next i
                        .BindEnd()
                    End With
                ElseIf TypeOf LocalList Is AFTComboBox Then
                    With DirectCast(LocalList, AFTComboBox)
                        .BindStart()
                        For i = 1 To TotUnits
                            If UnitFamily(UnitType).UnitType(i).Status = 1 Then .AFTListAdd(UnitFamily(UnitType).UnitType(i).Name, i)
                        Next i
                        .BindEnd()
                    End With
                ElseIf TypeOf LocalList Is ComboBox Then
                    With DirectCast(LocalList, ComboBox)
                        ' Plain ComboBox and ListBox controls are cleared first and get names
                        ' only, so their list positions do not map to family positions.
                        .Items.Clear()

                        For i = 1 To TotUnits
                            If UnitFamily(UnitType).UnitType(i).Status = 1 Then .Items.Add(UnitFamily(UnitType).UnitType(i).Name)
                        Next i
                    End With
                ElseIf TypeOf LocalList Is ListBox Then
                    With DirectCast(LocalList, ListBox)
                        .Items.Clear()

                        For i = 1 To TotUnits
                            If UnitFamily(UnitType).UnitType(i).Status = 1 Then .Items.Add(UnitFamily(UnitType).UnitType(i).Name)
                        Next i
                    End With
                End If
            End With

            'Select pref units if a valid pref units is listed, otherwise
            'try setting a default to English or SI units based on the current
            'unit system, otherwise just select the first item

            If TypeOf LocalList Is AFTComboBox Then
                ' An AFTComboBox is given only the preferred unit and has no fallback here. Every
                ' other control goes through the index search below, and only ComboBox and ListBox
                ' instances get a selection from it.
                With DirectCast(LocalList, AFTComboBox)
                    .AFTListSetSelectedItem(ParameterData.PreferredUnits(UnitType))
                End With
            Else

                ' -1 stands for "not found" at each fallback stage.
                index = -1

                If TypeOf LocalList Is ComboBox Then
                    With DirectCast(LocalList, ComboBox)
                        index = Find_ComboBox_ListIndex((DirectCast(LocalList, ComboBox)), ParameterData.PreferredUnits(UnitType))
                    End With
                ElseIf TypeOf LocalList Is ListBox Then
                    With DirectCast(LocalList, ListBox)
                        index = Find_ListBox_ListIndex((DirectCast(LocalList, ListBox)), ParameterData.PreferredUnits(UnitType))
                    End With
                End If

                If index >= 0 Then
                    If TypeOf LocalList Is ComboBox Then
                        With DirectCast(LocalList, ComboBox)
                            .SelectedIndex = index
                        End With
                    ElseIf TypeOf LocalList Is ListBox Then
                        With DirectCast(LocalList, ListBox)
                            .SelectedIndex = index
                        End With
                    End If
                Else


                    If TypeOf LocalList Is ComboBox Then
                        With DirectCast(LocalList, ComboBox)
                            ' The family is indexed by the current UnitSystem value to pick the
                            ' name to search for. This is the English-or-SI default that the
                            ' comment above describes.
                            index = Find_ComboBox_ListIndex((DirectCast(LocalList, ComboBox)), UnitFamily(UnitType)(ParameterData.UnitSystem))
                        End With
                    ElseIf TypeOf LocalList Is ListBox Then
                        With DirectCast(LocalList, ListBox)
                            index = Find_ListBox_ListIndex((DirectCast(LocalList, ListBox)), UnitFamily(UnitType)(ParameterData.UnitSystem))
                        End With
                    End If

                    If index >= 0 Then
                        If TypeOf LocalList Is ComboBox Then
                            With DirectCast(LocalList, ComboBox)
                                .SelectedIndex = index
                            End With
                        ElseIf TypeOf LocalList Is ListBox Then
                            With DirectCast(LocalList, ListBox)
                                .SelectedIndex = index
                            End With
                        End If
                    Else
                        If TypeOf LocalList Is ComboBox Then
                            With DirectCast(LocalList, ComboBox)
                                ' The Count guard keeps an empty list, for example one whose units
                                ' are all disabled, from getting an invalid index.
                                If .Items.Count > 0 Then .SelectedIndex = 0
                            End With
                        ElseIf TypeOf LocalList Is ListBox Then
                            With DirectCast(LocalList, ListBox)
                                If .Items.Count > 0 Then .SelectedIndex = 0
                            End With
                        End If
                    End If

                End If
            End If

        Else

            ' Families above 37 get no units. Only the control's child controls are cleared, and
            ' an existing selection is kept.
            LocalList.Controls.Clear()

            If TypeOf LocalList Is ComboBox Then
                With DirectCast(LocalList, ComboBox)
                    If .SelectedIndex < 0 Then .SelectedIndex = 0
                End With
            ElseIf TypeOf LocalList Is ListBox Then
                With DirectCast(LocalList, ListBox)
                    If .SelectedIndex < 0 Then .SelectedIndex = 0
                End With
            End If

        End If
    End Sub

    ''' <summary>
    ''' Lists units with Status 2, the complement of LoadUnitsInControl's Status 1 filter. A unit
    ''' with any other status appears in neither list.
    ''' </summary>
    Friend Sub LoadUnUsedUnitsInControl(List As ListBox, UnitType As Integer)

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim x As Integer

        'Loads the specified listboxes with the list of unused
        'units obtained from the data file.

        List.Items.Clear()
        ' The ListBox is cleared each time, so repeated calls replace the list rather than
        ' appending to it.
        With UnitFamily(UnitType)
            For x = 1 To .NumUnits
                If .UnitType(x).Status = 2 Then
                    List.Items.Add(.UnitType(x).Name)
                End If
            Next x
        End With

    End Sub
    ''' <summary>
    ''' Returns the reciprocal of the factor that Convert_To_USDollars returns for the same name.
    ''' For example, a ConvertMultiply of 2 gives 2 there and 0.5 here. The name is trimmed first,
    ''' and with Option Compare Text "u.s. dollars" also takes the neutral path.
    ''' </summary>
    Friend Function Convert_From_USDollars(Units As String) As Double
        Dim FoundIndex As Integer
        Dim msg As Object

        Units = Trim(Units)
        If Units = "U.S. Dollars" Then

            Convert_From_USDollars = 1.0#

        Else

            ' GetCustomIndex returns a position greater than 0 when the name is found in family
            ' 20.
            FoundIndex = UnitFamily(20).GetCustomIndex(Units)

            If FoundIndex > 0 Then

                With UnitFamily(20).UnitType(FoundIndex)

                    Convert_From_USDollars = 1.0# / .ConvertMultiply

                End With

            Else

                'Shouldnt occur - give notice if it does
                'Unknown units value given
                msg = "An incorrect set of units was passed to the monetary" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                ' After the warning, the caller gets a factor of 1, so processing continues as if
                ' the amount were already in U.S. dollars.
                Beep()
                MsgBox(msg, MsgBoxStyle.Exclamation, AFTAppName)

                'Use a neutral conversion factor
                Convert_From_USDollars = 1.0#

            End If

        End If

    End Function
    ''' <summary>
    ''' Returns the family 20 ConvertMultiply factor for the named currency, or 1 for "U.S. Dollars"
    ''' and for unknown names.
    ''' </summary>
    Friend Function Convert_To_USDollars(Units As String) As Double
        Dim FoundIndex As Integer
        Dim msg As Object

        Units = Trim(Units)
        If Units = "U.S. Dollars" Then

            Convert_To_USDollars = 1.0#

        Else

            FoundIndex = UnitFamily(20).GetCustomIndex(Units)

            If FoundIndex > 0 Then

                Convert_To_USDollars = UnitFamily(20).UnitType(FoundIndex).ConvertMultiply

            Else

                'Shouldnt occur - give notice if it does
                'Unknown units value given
                msg = "An incorrect set of units was passed to the monetary" & " conversion routine. Subsequent processing may be in error. Unknown units are:" & vbCrLf & vbCrLf & Space(6) & Units
                ' The user is warned and the neutral factor of 1 is returned, so the calling
                ' calculation is not interrupted.
                Beep()
                MsgBox(msg, MsgBoxStyle.Exclamation, AFTAppName)

                'Use a neutral conversion factor
                Convert_To_USDollars = 1.0#

            End If

        End If

    End Function
    ''' <summary>
    ''' For each family 0 to 37, reads that family's configuration line and enables or disables each
    ''' unit named in it. A leading "*" disables the unit. Units that the line does not mention keep
    ''' their current state, and a family whose line is not found is left untouched.
    ''' </summary>
    Friend Sub ReadUnitConfig(ErrLocation As String)
        Dim x, y, index, TextLoc, saveStat, unitState As Integer
        Dim template As Long
        Dim Buffer As String = ""

        For x = 0 To 37
            With UnitFamily(x)
                GetInputLine(.FamilyName, template, Buffer, ErrLocation)
                If template > 0 Then
                    ' TempArray is declared with an upper bound of 46 and filled from index 1.
                    ' TextLoc starts at -1 and ends as the last filled index, so a line that
                    ' yields no entries runs the loop zero times.
                    Dim TempArray(46) As String
                    TextLoc = -1
                    ' Parsing errors from GetStringArray are reported against the family name
                    ' rather than the caller's location.
                    ErrLocation = .FamilyName
                    GetStringArray(Buffer, 1, TextLoc, TempArray, saveStat, ErrLocation)
                    If saveStat = 0 Then
                        index = 0
                        For y = 1 To TextLoc
                            If VB.Left(TempArray(y), 1) = "*" Then
                                unitState = 2
                                ' The "*" is overwritten with a space and then trimmed away, so
                                ' the bare name can be matched against the family's names.
                                Mid(TempArray(y), 1, 1) = " "
                                TempArray(y) = VB.Trim(TempArray(y))
                            Else
                                unitState = 1
                            End If
                            ' This is a fast path that assumes the file lists units in family
                            ' order, so the next entry is first checked against the next slot. The
                            ' clamp stops the slot from running past NumUnits when the file has
                            ' more entries than the family.
                            index = index + 1
                            If index > .NumUnits Then index = .NumUnits
                            If TempArray(y) = .UnitType(index).Name Then
                                If unitState = 2 Then
                                    DisableUnits(x, index)
                                Else
                                    EnableUnits(x, index)
                                End If
                            Else
                                ' When the positional guess misses, the name is looked up directly
                                ' and index jumps to where it was found. The next entry is then
                                ' checked against the slot after it. For example, if "m" is found
                                ' at 3 while index was 2, the next entry is tried at slot 4, or at
                                ' NumUnits if 4 is past the end.
                                index = GetUnitIndex(x, TempArray(y))
                                If index > 0 Then
                                    If unitState = 2 Then
                                        DisableUnits(x, index)
                                    Else
                                        EnableUnits(x, index)
                                    End If
                                Else
                                    ' An unknown name resets the guess, so the following entry is
                                    ' checked against slot 1.
                                    index = 0
                                End If
                            End If
                        Next y
                    End If

                End If

            End With

        Next x

    End Sub
    Friend Sub RemoveAllCustomUnits()
        Dim x As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If


        For x = 0 To 37
            ' RemoveCustomUnits is called on every family 0 to 37. In EXE_Mode, an error in one
            ' family does not stop the others.
            UnitFamily(x).RemoveCustomUnits()

        Next x

    End Sub
    Friend Sub SelectAllUnits(List As RENVEVIACheckedListBox, FamilyType As Integer)

        Dim i As Integer

        With UnitFamily(FamilyType)
            For i = 1 To .NumUnits
                EnableUnits(FamilyType, i)
                ' The checked item is addressed by the same 1-based family position i that is
                ' enabled, so the list must hold the family's units in family order.
                List.RENVEVIAListSetCheckedItem(i, True)
            Next
        End With

    End Sub
    ''' <summary>
    ''' Only enables units: those with System 1 or 0. Units that are already enabled but outside
    ''' that system are not disabled, and List is not updated here.
    ''' </summary>
    Friend Sub SelectEnglishUnits(List As RENVEVIACheckedListBox, FamilyType As Integer)
        Dim i As Integer

        With UnitFamily(FamilyType)
            For i = 1 To .NumUnits
                If .UnitType(i).System = 1 Or .UnitType(i).System = 0 Then
                    EnableUnits(FamilyType, i)
                End If
            Next
        End With

    End Sub
    ''' <summary>
    ''' Same as SelectEnglishUnits, but for System 2 or 0. Nothing is disabled and List is left
    ''' unchanged.
    ''' </summary>
    Friend Sub SelectMetricUnits(List As RENVEVIACheckedListBox, FamilyType As Integer)
        Dim i As Integer

        With UnitFamily(FamilyType)
            For i = 1 To .NumUnits
                If .UnitType(i).System = 2 Or .UnitType(i).System = 0 Then
                    EnableUnits(FamilyType, i)
                End If
            Next
        End With

    End Sub

End Module
