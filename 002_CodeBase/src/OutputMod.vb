''' <summary>
''' Builds the table of 32 COutputParam entries in PropOutputParams that describes each fluid
''' property that can be output, derives from it the default list of shown properties with their
''' units, and uses it to label grid columns and fill unit combo boxes. SetUpOutputParamObjects must
''' run first, because LoadOutputPrefDefaults reads each entry's AppDefault, DisplayOrder and unit
''' fields and writes the ordered result into CompData.OutputData.ShownParameters. BuildGridHeader
''' and LoadParamComboBox look entries up by the same array index. Entries with DisplayOrder -1 are
''' kept out of the defaults and keep that marker.
''' </summary>
Module OutputMod

    ''' <summary>
    ''' Returns the header text as a String held in an Object. Short names take the VRText symbol
    ''' and add units only when UseUnits is set and Units is not EMPTY_VALUE; long names take
    ''' OutputCtrlName and add units whenever UseUnits is set. WrapHeader puts the units on a second
    ''' line. For Pressure with units "bar": short unwrapped gives "P (bar)", short wrapped gives
    ''' "P", a line break, "(bar)", and long unwrapped gives "Pressure  (bar)".
    ''' </summary>
    Friend Function BuildGridHeader(ByVal Index As Integer, ByVal ShortName As Boolean, _
        ByVal WrapHeader As Boolean, ByVal UseUnits As Boolean, ByVal Units As String) _
        As Object

        Dim HeadName As String = ""

        If ShortName Then
            ' Entries that set no VRText, such as the saturated liquid and vapor entries, give an
            ' empty symbol here.
            HeadName = PropOutputParams(Index).VRText
            'For shortnames wrapping check units
            If UseUnits AndAlso WrapHeader AndAlso Units <> EMPTY_VALUE Then
                ' The line break goes in only when units will follow, so a wrapped short header
                ' without units stays on one line.
                HeadName = HeadName & vbNewLine
            Else
                HeadName = HeadName & " "
            End If
            If UseUnits AndAlso Units <> EMPTY_VALUE Then
                HeadName = HeadName & "(" & Units & ")"
            End If

        Else
            If WrapHeader Then
                If UseUnits Then
                    HeadName = PropOutputParams(Index).OutputCtrlName & vbNewLine & "(" & Units & ")"
                Else
                    HeadName = PropOutputParams(Index).OutputCtrlName
                End If
            Else
                'units at end
                If UseUnits Then
                    ' Two spaces separate name and units here, against one space on the short-name
                    ' path.
                    HeadName = PropOutputParams(Index).OutputCtrlName & "  (" & Units & ")"
                Else
                    HeadName = PropOutputParams(Index).OutputCtrlName
                End If
            End If

        End If

        ' Trimming removes the trailing space the short-name path adds when no units follow, so "P
        ' " becomes "P".
        BuildGridHeader = Trim$(HeadName)

    End Function

    ''' <summary>
    ''' Creates a new COutputParam for each index 0 to 31, replacing any earlier entries. Shared
    ''' defaults are assigned first, then the Select Case overrides only what differs for each
    ''' property. Every index from 1 to 31 has its own case, so only index 0 reaches Case Else and
    ''' is marked Undefined. The AppDefault values 1 to 11 given here, each used once, are the
    ''' default display positions read by LoadOutputPrefDefaults.
    ''' </summary>
    Friend Sub SetUpOutputParamObjects()

        ' In EXE_Mode a failing statement is skipped and the loop goes on, so one bad entry does
        ' not stop the rest of the table being built; otherwise the error goes to the caller.
        If EXE_Mode Then
            On Error Resume Next 'gracefully fail reading prefs
        End If

        Dim i As Integer

        For i = 0 To 31
            PropOutputParams(i) = New COutputParam
            With PropOutputParams(i)
                .ID = i

                .ObjType = TorneviaOutputType.TEXT_BOX_OUTPUT
                ' DisplayOrder 0 means available but not in the default list; cases set -1 to hide
                ' an entry, and LoadOutputPrefDefaults leaves -1 entries as they are.
                .DisplayOrder = 0
                ' AppDefault 0 keeps the property out of the default shown list; a positive value
                ' is its position in that list.
                .AppDefault = 0
                .VRText = "" 'used for all graphs
                .CanBeSorted = True
                .InputType = False
                .TextOnlyOutput = False
                .Units = EMPTY_VALUE 'default
                .OutputGroup = 0

                ' Cases appear out of numeric order; the index, not the order in the source,
                ' decides which property a slot holds. ShownParameters stores these indices as
                ' PropertyIndex, so renumbering a case changes which property a stored index
                ' refers to.
                Select Case i
                    Case 1
                        .OutputCtrlName = "Pressure"
                        .HeaderText = "Pressure"
                        .VRText = "P"
                        .Description = "Pressure"
                        .UsesUnits = True
                        .UnitType = UnitType.PressureUnit
                        .AppDefault = 2

                    Case 2
                        .OutputCtrlName = "Temperature"
                        .HeaderText = "Temperature"
                        .VRText = "T"
                        .Description = "Temperature"
                        .UsesUnits = True
                        .UnitType = UnitType.TemperatureUnit
                        .AppDefault = 3

                    Case 4
                        .OutputCtrlName = "Density"
                        .HeaderText = "Density"
                        .VRText = "Rho"
                        .Description = "Density (inverse of Specific Volume)."
                        .UsesUnits = True
                        .UnitType = UnitType.DensityUnit
                        .AppDefault = 4

                    Case 5
                        .OutputCtrlName = "Specific Volume"
                        .HeaderText = "Specific Volume"
                        .VRText = "v"
                        .Description = "Specific Volume (inverse of Density)."
                        .UsesUnits = True
                        .UnitType = UnitType.SpecificVolumeUnit

                    Case 3
                        .OutputCtrlName = "Enthalpy"
                        .HeaderText = "Enthalpy"
                        .VRText = "h"
                        .Description = "Enthalpy"
                        .UsesUnits = True
                        .UnitType = UnitType.SpecificEnergyUnit
                        .AppDefault = 5

                    Case 7
                        .OutputCtrlName = "Internal Energy"
                        .HeaderText = "Int. Energy"
                        .VRText = "u"
                        .Description = "Internal Energy"
                        .UsesUnits = True
                        .UnitType = UnitType.SpecificEnergyUnit

                    Case 6
                        .OutputCtrlName = "Entropy"
                        .HeaderText = "Entropy"
                        .VRText = "s"
                        .Description = "Entropy"
                        .UsesUnits = True
                        .UnitType = UnitType.SpecificEntropyUnit

                    Case 8
                        .OutputCtrlName = "Quality"
                        .HeaderText = "Quality"
                        .VRText = "X"
                        .Description = "Two-phase property that defines the percentage of vapor."
                        .UsesUnits = True
                        .UnitType = UnitType.QualityUnit
                        .AppDefault = 9

                    Case 9
                        .OutputCtrlName = "Saturated Liquid"
                        .HeaderText = "Sat. Liquid"
                        .Description = "Saturated liquid"
                        .UsesUnits = False
                        .UnitType = UnitType.UnitTypeNone
                        ' Saturated liquid and vapor keep DisplayOrder -1 and set no VRText, so
                        ' they never enter the default list and their symbol stays empty.
                        .DisplayOrder = -1

                    Case 10
                        .OutputCtrlName = "Saturated Vapor"
                        .HeaderText = "Sat. Vapor"
                        .Description = "Saturated vapor"
                        .UsesUnits = False
                        .UnitType = UnitType.UnitTypeNone
                        .DisplayOrder = -1

                    Case 11
                        .OutputCtrlName = "Phase"
                        .HeaderText = "Phase"
                        .VRText = "Phase"
                        .Description = "Phase of the fluid."
                        .UsesUnits = False
                        .UnitType = UnitType.UnitTypeNone
                        .TextOnlyOutput = True
                        ' Phase is text only and has AppDefault 1, which makes it the first entry
                        ' of the default list.
                        .AppDefault = 1

                    Case 23
                        .OutputCtrlName = "Saturation Pressure"
                        .HeaderText = "Sat. Pressure"
                        .VRText = "PSat"
                        .Description = "Also known as Vapor Pressure - pressure which results in fluid reaching the liquid or vapor saturation line at specified temperature."
                        .UsesUnits = True
                        .UnitType = UnitType.PressureUnit
                        .AppDefault = 11

                    Case 19
                        .OutputCtrlName = "Compressibility Factor"
                        .HeaderText = "Comp. Factor"
                        .VRText = "Z"
                        .Description = "Compressibility Factor is a correction factor for gas departure from ideal gas law. Only meaningful for gases."
                        .UsesUnits = False
                        .UnitType = UnitType.UnitTypeNone

                    Case 14
                        .OutputCtrlName = "Specific Heat, cp"
                        .HeaderText = "Specific Heat, cp"
                        .VRText = "Cp"
                        .Description = "Specific Heat at constant pressure - also called Heat Capacity. Not precisely defined for two-phase states."
                        .UsesUnits = True
                        .UnitType = UnitType.SpecificEntropyUnit
                        .AppDefault = 6

                    Case 15
                        .OutputCtrlName = "Specific Heat, cv"
                        .HeaderText = "Specific Heat, cv"
                        .VRText = "Cv"
                        .Description = "Specific Heat at constant volume - also called Heat Capacity. Not precisely defined for two-phase states."
                        .UsesUnits = True
                        .UnitType = UnitType.SpecificEntropyUnit
                    Case 13
                        .OutputCtrlName = "Viscosity"
                        .HeaderText = "Viscosity"
                        .VRText = "Mu"
                        .Description = "Dynamic Viscosity. Not precisely defined for two-phase states."
                        .UsesUnits = True
                        .UnitType = UnitType.ViscosityUnit
                        .AppDefault = 7

                    Case 12
                        .OutputCtrlName = "Thermal Conductivity"
                        .HeaderText = "Thermal Cond."
                        .VRText = "k"
                        .Description = "Thermal Conductivity. Not precisely defined for two-phase states."
                        .UsesUnits = True
                        .UnitType = UnitType.ThermalConductivityUnit
                        .AppDefault = 8

                    Case 16
                        .OutputCtrlName = "Sonic Velocity"
                        .HeaderText = "Sonic Vel."
                        .VRText = "Vsonic"
                        .Description = "The speed of sound in the fluid. Not meaningful for two-phase states."
                        .UsesUnits = True
                        .UnitType = UnitType.VelocityUnit

                    Case 17
                        .OutputCtrlName = "Isentropic Expansion Coef., Gamma"
                        .HeaderText = "Gamma"
                        .VRText = "Gamma"
                        .Description = "Exponent that governs the change in pressure with density during isentropic process. For a perfect gas it equals Cp/Cv. Only meaningful for gases.  Equals -(v/P)(dP/dv) at constant entropy."
                        .UsesUnits = False
                        .UnitType = UnitType.UnitTypeNone

                    Case 18
                        .OutputCtrlName = "Prandtl Number"
                        .HeaderText = "Prandtl #"
                        .VRText = "Pr"
                        .Description = "Dimensionless parameter equal to the product of dynamic viscosity and specific heat at constant pressure divided by thermal conductivity (mu*cp/k). Not meaningful for two-phase states."
                        .UsesUnits = False
                        .UnitType = UnitType.UnitTypeNone

                    Case 21
                        .OutputCtrlName = "Bulk Modulus of Elasticity"
                        .HeaderText = "Bulk Modulus"
                        .VRText = "Kb"
                        .Description = "The Bulk Modulus of Elasticity is a material property characterizing the compressibility of a fluid - how easy a unit volume of a fluid can be changed when changing the pressure working upon it."
                        .UsesUnits = True
                        .UnitType = UnitType.PressureUnit

                    Case 20
                        .OutputCtrlName = "Kinematic Viscosity"
                        .HeaderText = "Kin. Viscosity"
                        .VRText = "Nu"
                        .Description = "Kinematic viscosity. Equal to the dynamic viscosity (referred to as 'viscosity' in " & AFTAppName & ") divided by the density."
                        .UsesUnits = True
                        .UnitType = UnitType.KinematicViscosityUnit

                    Case 22
                        .OutputCtrlName = "Saturation Temperature"
                        .HeaderText = "Sat. Temp."
                        .VRText = "TSat"
                        .Description = "Temperature which results in fluid reaching the liquid or vapor saturation line at specified pressure."
                        .UsesUnits = True
                        .UnitType = UnitType.TemperatureUnit

                    Case 26
                        .OutputCtrlName = "Temp. Superheat/Subcooled"
                        .HeaderText = "T Super/Sub"
                        .VRText = "TSuper"
                        .Description = "Temperature difference relative to the saturation temperature."
                        .UsesUnits = True
                        .UnitType = UnitType.TempDiffUnit
                        .AppDefault = 10

                    Case 29
                        .OutputCtrlName = "Molecular Weight"
                        .HeaderText = "Mol. Weight"
                        .VRText = "MW"
                        .Description = "Molecular Weight"
                        .UsesUnits = False

                    Case 30
                        .OutputCtrlName = "Critical Pressure"
                        .HeaderText = "Crit. Pressure"
                        .VRText = "PC"
                        .Description = "Critical Pressure - pressure at top of dome."
                        .UsesUnits = True
                        .UnitType = UnitType.PressureUnit

                    Case 31
                        .OutputCtrlName = "Critical Temperature"
                        .HeaderText = "Crit. Temp."
                        .VRText = "TC"
                        .Description = "Critical Temperature - temperature at top of dome."
                        .UsesUnits = True
                        .UnitType = UnitType.TemperatureUnit

                    Case 27
                        .OutputCtrlName = "Surface Tension"
                        .HeaderText = "Surf. Tension"
                        .VRText = "Surf. Ten."
                        .Description = "Surface Tension is only defined for liquids."
                        .UsesUnits = True
                        .UnitType = UnitType.SurfaceTensionUnit

                    Case 28
                        .OutputCtrlName = "Volume Expansivity"
                        .HeaderText = "Vol. Expansivity"
                        .VRText = "Beta"
                        .Description = "Volumetric cofficient of thermal expansion. Not meaningful for two-phase states. Equals (1/v)(dv/dT) at constant pressure."
                        .UsesUnits = True
                        .UnitType = UnitType.VolumeExpansivityUnit

                    Case 24, 25
                        ' Indices 24 and 25 are hidden in the same way as the Case Else entry:
                        ' DisplayOrder -1, not sortable, and flagged as input and text only.
                        .DisplayOrder = -1
                        .OutputCtrlName = "Skip For Tornevia"
                        .HeaderText = "Skip for Tornevia"
                        .VRText = "Skip for Tornevia"
                        .Description = "Skip For Tornevia"
                        .UsesUnits = False
                        .UnitType = UnitType.UnitTypeNone
                        .CanBeSorted = False
                        .InputType = True
                        .TextOnlyOutput = True

                    Case Else

                        'use this for everything else
                        .DisplayOrder = -1
                        .OutputCtrlName = "Undefined"
                        .HeaderText = "Undefined"
                        .VRText = "Undefined"
                        .Description = "Undefined"
                        .UsesUnits = False
                        .UnitType = UnitType.UnitTypeNone
                        .CanBeSorted = False
                        .InputType = True
                        .TextOnlyOutput = True

                End Select

                ' The copies are taken after the Select so each ENGLISH field holds this entry's
                ' final text, including the Undefined text and the empty VRText of entries that
                ' set none.
                .OutputCtrlNameENGLISH = .OutputCtrlName
                .HeaderTextENGLISH = .HeaderText
                .VRTextENGLISH = .VRText

            End With
        Next i

    End Sub

    ''' <summary>
    ''' Each visible entry with a positive AppDefault goes into the defaultOrder and defaultUnits
    ''' slot numbered by its AppDefault. Those slots are then copied into ShownParameters from index
    ''' 1, and the output format options are reset. Index 0 of PropOutputParams is never read.
    ''' Running this again gives the same result, because it only moves DisplayOrder between 0 and
    ''' AppDefault and never sets -1.
    ''' </summary>
    Public Sub LoadOutputPrefDefaults()

        Dim DefaultIndex As Integer
        Dim PropNum As Integer
        Dim defaultOrder(31) As Integer
        Dim defaultUnits(31) As String
        Dim propCount As Integer

        ' DefaultIndex starts at 1 and rises once per default property, so with the eleven
        ' defaults set up it ends at 12, one past the highest slot.
        DefaultIndex = 1

        For PropNum = 1 To 31
            With PropOutputParams(PropNum)
                .GridColumn = 0
                If .AppDefault > 0 AndAlso .DisplayOrder >= 0 Then
                    DefaultIndex = DefaultIndex + 1
                    ' defaultOrder maps a display position to a property index: Phase (AppDefault
                    ' 1) puts 11 in slot 1, and Pressure (AppDefault 2) puts 1 in slot 2.
                    ' AppDefault must not exceed 31, the upper bound of these arrays.
                    defaultOrder(.AppDefault) = PropNum
                    .DisplayOrder = .AppDefault

                    ' Unit types up to 37 index PreferredUnits directly. The ElseIf is reached
                    ' only for higher unit types or for entries without units, and there
                    ' TempDiffUnit takes the preferred temperature unit.
                    If .UsesUnits AndAlso (.UnitType <= 37) Then
                        .Units = CompData.ParameterData.PreferredUnits(.UnitType)
                    ElseIf .UnitType = UnitType.TempDiffUnit Then
                        .Units = CompData.ParameterData.PreferredUnits(UnitType.TemperatureUnit)
                    Else
                        .Units = EMPTY_VALUE
                    End If

                    defaultUnits(.AppDefault) = .Units
                ' Visible entries without a default are set to 0; hidden entries keep -1.
                ElseIf .DisplayOrder >= 0 Then
                    .DisplayOrder = 0
                End If
            End With
        Next PropNum

        propCount = 0
        ' Counts the filled slots from 1 up to DefaultIndex. This equals the number of defaults
        ' only while AppDefault values run from 1 without gaps or repeats. A repeat overwrites an
        ' earlier slot, and a gap leaves the highest slot outside the copy below.
        For PropNum = 1 To DefaultIndex
            If defaultOrder(PropNum) > 0 Then
                propCount = propCount + 1
            End If
        Next

        ' ReDim without Preserve discards any earlier list. With 11 defaults the array gets
        ' indices 0 to 11, and slot 0 is not filled here.
        ReDim CompData.OutputData.ShownParameters(propCount)

        ' Length - 1 equals propCount, so ShownParameters(k) takes the property and units for
        ' display position k; for example, slot 3 gets Temperature (index 2).
        For PropNum = 1 To CompData.OutputData.ShownParameters.Length - 1
            CompData.OutputData.ShownParameters(PropNum).PropertyIndex = defaultOrder(PropNum)
            CompData.OutputData.ShownParameters(PropNum).Units = defaultUnits(PropNum)
        Next

        'set default outputs format here:
        With CompData.OutputData
            .Digits = 6
            .DecAlign = 0
            .Limit = 6
            .Exponential = 0
            .DecAlign = 0
            ' Index 0 and index 1 of ShortNames, WrapHeaders and RowColOrder hold two separate
            ' layouts. Index 0 has unwrapped headers and column data order, and index 1 has
            ' wrapped headers and row data order; ShortNames is 0 in both.
            .ShortNames(0) = 0
            .WrapHeaders(0) = 0
            .RowColOrder(0) = rowcolEnum.rowcolColData
            .ShortNames(1) = 0
            .WrapHeaders(1) = 1
            .RowColOrder(1) = rowcolEnum.rowcolRowData
        End With

    End Sub

    ''' <summary>
    ''' Fills combo with the unit choices for the property at index and then selects selectedUnits.
    ''' A property with UnitTypeNone gets BindStart followed at once by BindEnd, with nothing bound
    ''' between them. When selectedUnits is EMPTY_VALUE, no item is selected here.
    ''' </summary>
    Friend Sub LoadParamComboBox(ByVal combo As AFTComboBox, ByVal index As Integer, ByVal selectedUnits As String)
        ' In EXE_Mode a failing call is skipped instead of reaching the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        With PropOutputParams(index)
            If .UnitType = UnitType.UnitTypeNone Then
                combo.BindStart()
                combo.BindEnd()
            Else
                LoadUnitsInControl(combo, .UnitType)
                If selectedUnits <> EMPTY_VALUE Then combo.AFTListSetSelectedItem(selectedUnits)
            End If
        End With

    End Sub

End Module
