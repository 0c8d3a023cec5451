' Keeps program-wide settings in module-level state: ParameterData holds the unit system,
' preferred units and atmospheric pressure, OutputData holds number formatting and shown columns,
' and a list holds recent fluids. InitializeProjectObjects sizes the arrays, chooses metric units,
' loads the unit and output defaults, then calls Read_INI_File. GenerateNumberFormat turns the
' OutputData choices and a value range into a composite format string such as "{0:#,###0.000}".
' Change_ComboBox_ListIndex selects a combo box item by its text.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Public Module CompData

    Friend ParameterData As ParameterSpecs

    Friend OutputData As OutputStyle

    ''' <summary>
    ''' GenerateNumberFormat reads DecAlign, Limit and Exponential: DecAlign 1 ignores the value
    ''' range, DecAlign 2 or more falls back once the range spans more than Limit decades, and a
    ''' nonzero Exponential always gives scientific notation.
    ''' </summary>
    Friend Structure OutputStyle
        Dim ShownParameters() As ShownParameter
        Dim Digits As Integer
        Dim DecAlign As Integer
        Dim Limit As Integer
        Dim Exponential As Integer
        Dim ShortNames() As Integer
        Dim WrapHeaders() As Integer
        Dim RowColOrder() As rowcolEnum
        Dim Title As String
    End Structure

    Friend RecentFluids() As CFluid
    Friend MaxRecentFluids As Integer
    Friend NumRecentFluids As Integer

    Friend Structure ShownParameter
        Dim PropertyIndex As Integer
        Dim Units As String
    End Structure

    Structure ParameterSpecs
        Dim UnitSystem As Integer
        Dim PreferredUnits() As String
        Dim PAtmPSIA As Double
        Dim AtmosphericPressure As Double
        Dim AtmosphericPressureUnits As String
    End Structure

    Friend Sub InitializeProjectObjects()
        If EXE_Mode Then On Error Resume Next
        With OutputData
            ' ReDim (1) creates two elements, indices 0 and 1, and ReDim without Preserve discards
            ' earlier contents.
            ReDim OutputData.ShortNames(1)
            ReDim OutputData.WrapHeaders(1)
            ReDim OutputData.RowColOrder(1)
        End With
        ' This gives 38 entries, 0 to 37, matching the loop in LoadUnitPrefDefaults, which indexes
        ' the array without checking and so must run after this line.
        ReDim ParameterData.PreferredUnits(37)
        ' Must be set before LoadUnitPrefDefaults, which passes UnitSystem to GetDefaultUnits.
        ParameterData.UnitSystem = unitsystemEnum.unitsystemMetric

        LoadUnitPrefDefaults()
        LoadOutputPrefDefaults()

        ' Runs after both default loaders, so anything it assigns replaces the defaults.
        Read_INI_File(0)
    End Sub

    Friend Sub LoadINIControlDefaults()
        LogUsersToFile = True
    End Sub

    Friend Function GenerateNumberFormat(ByVal MinimumValue As Double, ByVal MaximumValue As Double, ByVal MinimumDigits As Integer) As String
        If EXE_Mode Then On Error Resume Next
        Dim minexpon As Integer
        Dim j, maxexpon, dig As Integer
        Dim NumberFormat As String

        'Set variables based on user selection
        Dim Exponential As Integer = OutputData.Exponential

        'Calculate number formatting
        If OutputData.DecAlign = 1 Then  'free floating
            dig = MinimumDigits
            maxexpon = 0
        Else    'given dig limits
            If MaximumValue <> 0 AndAlso Not Double.IsNaN(MaximumValue) AndAlso Not Double.IsInfinity(MaximumValue) Then
                ' Int of ln(x) divided by 2.302585 (ln 10) is the floor of log10 |x|, the decimal
                ' exponent: 12345 gives 4 and 0.05 gives -2. The 1.00001 factor keeps exact powers
                ' such as 1000 from rounding down to one exponent too low.
                maxexpon = VB.Int(System.Math.Log(Math.Abs(MaximumValue) * 1.00001) / 2.302585)
            Else
                ' A zero, NaN or infinite maximum counts as exponent 1. An unusable minimum then
                ' copies the maximum's exponent, which makes the spread 0.
                maxexpon = 1
            End If
            If MinimumValue <> 0 AndAlso Not Double.IsNaN(MinimumValue) AndAlso Not Double.IsInfinity(MinimumValue) Then
                minexpon = VB.Int(System.Math.Log(Math.Abs(MinimumValue) * 1.00001) / 2.302585)
            Else
                minexpon = maxexpon
            End If
            If MaximumValue = 0 AndAlso MinimumValue = 0 Then minexpon = maxexpon
            ' dig grows by the number of decades between the maximum and the minimum, so the
            ' smallest value still shows MinimumDigits significant digits. For example, max 12345,
            ' min 1.5 and MinimumDigits 4 give 4 + 4 - 0 = 8.
            dig = MinimumDigits + maxexpon - minexpon

            If OutputData.DecAlign >= 2 Then
                ' When the spread exceeds Limit, DecAlign 2 drops alignment as DecAlign 1 does,
                ' and higher values force exponential through the local copy only;
                ' OutputData.Exponential itself is not changed.
                If (maxexpon - minexpon) > OutputData.Limit Then
                    If OutputData.DecAlign = 2 Then  'free floating
                        dig = MinimumDigits
                        maxexpon = 0
                    Else
                        dig = MinimumDigits
                        Exponential = -1
                    End If
                End If
            End If

        End If

        NumberFormat = "{0:"
        ' An exponent of -3 or below, which covers values under 0.01, always gives exponential
        ' output; MinimumDigits 4 gives "{0:0.000E+00}".
        If Exponential <> 0 OrElse maxexpon <= -3 Then  'exponential output
            NumberFormat = NumberFormat & "0."
            For k = 1 To MinimumDigits - 1
                NumberFormat = NumberFormat & "0"
            Next
            NumberFormat = NumberFormat & "E+00"   '5 dig + 'E+00'
        ElseIf maxexpon - minexpon >= 8 Then   'change to exponential
            NumberFormat = NumberFormat & "0."
            For k = 1 To MinimumDigits - 1
                NumberFormat = NumberFormat & "0"
            Next
            NumberFormat = NumberFormat & "E+00"
        ElseIf maxexpon < 0 Then   'small number output
            ' Exponents -1 and -2 get fixed decimals: max and min 0.05 with MinimumDigits 4 give
            ' dig - maxexpon - 1 = 5 zeros, "{0:0.00000}", which prints 0.05000.
            NumberFormat = NumberFormat & "0."
            For k = 1 To (dig - maxexpon - 1)
                NumberFormat = NumberFormat & "0"
            Next
        ElseIf maxexpon >= 9 Then
            NumberFormat = NumberFormat & "0."
            For k = 1 To MinimumDigits - 1
                NumberFormat = NumberFormat & "0"
            Next
            NumberFormat = NumberFormat & "E+00"
        Else
            ' One # per decade above the ones digit, with a comma wherever a multiple of three
            ' places lies to its right. Max 12345 gives "#,###0", and dig 8 then adds ".000", so
            ' 1.5 prints as 1.500.
            For j = 1 To maxexpon
                NumberFormat = NumberFormat & "#"
                If j <> maxexpon Then   'add comma frequently
                    If (maxexpon - j) Mod 3 = 0 Then NumberFormat = NumberFormat & ","
                End If
            Next j
            NumberFormat = NumberFormat & "0"
            ' With DecAlign 1, maxexpon is 0, so this gives "0." followed by MinimumDigits - 1
            ' zeros.
            If dig > maxexpon Then
                NumberFormat = NumberFormat & "."   'add decimal point??
                For k = 1 To (dig - maxexpon - 1)
                    NumberFormat = NumberFormat & "0"
                Next k
            End If
        End If
        NumberFormat = NumberFormat & "}"
        Return NumberFormat
    End Function

    ''' <summary>
    ''' Needs PreferredUnits already sized and UnitSystem set. It fills all 38 entries from
    ''' GetDefaultUnits, resets atmospheric pressure to 1 atm, and stores ConvertPressure's result
    ''' for that pressure in PAtmPSIA.
    ''' </summary>
    Friend Sub LoadUnitPrefDefaults()
        With ParameterData
            Dim j As Integer
            For j = 0 To 37
                .PreferredUnits(j) = GetDefaultUnits(j, .UnitSystem)
            Next

            .AtmosphericPressure = 1.0
            .AtmosphericPressureUnits = "atm"
            .PAtmPSIA = ConvertPressure(.AtmosphericPressure, .AtmosphericPressureUnits, "")
        End With
    End Sub

    'the Change_ComboBox_ListIndex function was copied from Utility.bas.
    Friend Function Change_ComboBox_ListIndex(ByVal Combo As System.Windows.Forms.ComboBox, ByVal ComboBox_Text As String, Optional Unused1 As Boolean = False, Optional Unused2 As Boolean = False, Optional Unused3 As Boolean = False) As Boolean

        ' The three optional flags are accepted but never read.
        Dim ListIndex As Integer
        Dim Found As Integer
        'Finds proper List index given Combobox.Text and changes the Combobox list index if different.
        ListIndex = Combo.SelectedIndex
        Found = Find_ComboBox_ListIndex(Combo, ComboBox_Text)
        Combo.SelectedIndex = Found

        ' If the text was not found, the selection is now cleared, so the earlier index is put
        ' back. Each assignment to SelectedIndex can raise SelectedIndexChanged, so handlers may
        ' see the cleared state first.
        If Combo.SelectedIndex < 0 Then   'restore listindex
            Combo.SelectedIndex = ListIndex
        End If
        ' True only when the text was found in the list.
        Return Found >= 0
    End Function

End Module
