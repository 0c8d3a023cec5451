' Works out, checks and lays out the fluid-property part of the form. Three routines fetch the
' allowed temperature span at the entered pressure from ASMEMod97, Tornevia or RefProp. Each
' stores the ends in the shared TempMaxTemperature and TempMinTemperature fields in the preferred
' temperature unit, then calls UpdateTemperatureRange to write LBL_TempRange. LayoutControls,
' ArrangeControlStates and UpdateTemperatureRange all branch on the same fluid-type index from
' GetFluidTypeFromForm, so a new type must be added to each. DataOnCloseOK gathers every field
' check into one pass/fail result before the form closes.
Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

    Private Sub ShowSteamCalcTempLimits()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim AcctProp As Integer
        Dim PropertyValue As Double
        Dim temp_sng As Single

        ' The phase option read here is later compared with CP_LIQUID and CP_GAS in the other
        ' limit routines and is passed unchanged to the steam routine.
        AcctProp = GetOption(FRM_TorneviaPhase, -1)
        temp_sng = Common.CSingle(TXT_Pressure.Text, False, False)
        ' Pressure goes to the empty target unit, which is what the property routines take. The
        ' extra parentheses around temp_sng make VB pass a copy even if the parameter is ByRef.
        PropertyValue = UNITS.ConvertPressure((temp_sng), CMB_PressureUnits.Text, "", True)
        ' The two fields are handed over here and read back straight after, so the routine's
        ' results arrive through them rather than through a return value.
        ASMEMod97.CalcSteamCalcTempLimits(AcctProp, PropertyValue, TempMaxTemperature, TempMinTemperature)
        ' UpdateTemperatureRange both prints these values and converts them back to "" to test
        ' them, so they must be in the preferred unit before it runs.
        TempMaxTemperature = UNITS.ConvertTemperature(TempMaxTemperature, "", COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
        TempMinTemperature = UNITS.ConvertTemperature(TempMinTemperature, "", COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
        UpdateTemperatureRange()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True only when no check set Cancel and CloseFormFlag is still True afterwards. Each
    ''' check receives the shared Cancel flag, so every field is checked even after an earlier one
    ''' fails.
    ''' </summary>
    Private Function DataOnCloseOK() As Boolean
        On Error Resume Next

        Dim Cancel As Boolean

        Cancel = False

        ' Set before the checks, so a False left over from an earlier attempt cannot block this
        ' one and only a failure during this pass clears it.
        CloseFormFlag = True

        'Check the pressure range
        If (OPT_ConstantAmbientPressure.Checked = True) Or (OPT_SubZeroDensity.Checked = True) Then
            ChkSpecWinPress(TXT_AmbientPressure, CMB_AmbientPressureUnits, "Ambient Pressure", Cancel, True)
        End If

        'Check the density value
        If OPT_SubZeroDensity.Checked = True Then
            Common.CheckParameterMagnitude(TXT_SubZeroDensity, "Sub-Zero Density", 0.0!, 1, 0.0!, 2, Cancel, False)
        End If

        Common.CheckParameterMagnitude(TXT_Density, "Density", 0.0!, 1, 0.0!, 2, Cancel, False)
        ' The upper bound is the number now typed in TXT_Turbulent, so the laminar value is
        ' checked against the turbulent one rather than a fixed limit.
        Common.CheckParameterMagnitude(TXT_Laminar, "Laminar Reynolds Number", 0.0!, 1, Common.CSingle(TXT_Turbulent.Text, False, False), 1, Cancel, False)
        Common.CheckParameterMagnitude(TXT_Turbulent, "Turbulent Reynolds Number", 0.0!, 1, 1.0!, 2, Cancel, False)
        Common.CheckParameterMagnitude(TXT_Viscosity, "Viscosity", 0.0!, 1, 0.0!, 2, Cancel, False)
        ChkSpecWinPress(TXT_VaporPressure, CMB_VaporPressureUnits, "Vapor Pressure", Cancel, True)

        ' Index 0 and any index not listed add no extra checks. Case 4 reuses the K and n boxes
        ' for rigidity and yield stress, and TXT_Dryness is held to 0 through 100 in both cases 1
        ' and 2.
        Select Case CMB_ViscModel.SelectedIndex
            Case 1
                Common.CheckParameterMagnitude(TXT_Correction, "Correction Factor", 0.0!, 1, 0.0!, 2, Cancel, False)
                Common.CheckParameterMagnitude(TXT_Dryness, "Pulp & Dryness", 0.0!, 1, 100.0!, 0, Cancel, False)
            Case 2
                Common.CheckParameterMagnitude(TXT_Dryness, "Pulp & Dryness", 0.0!, 1, 100.0!, 0, Cancel, False)
            Case 3
                Common.CheckParameterMagnitude(TXT_ViscModelValue_K, "K value", 0.0!, 1, 0.0!, 2, Cancel, False)

            Case 4
                Common.CheckParameterMagnitude(TXT_ViscModelValue_K, "Coefficent of Rigidity", 0.0!, 1, 0.0!, 2, Cancel, False)
                Common.CheckParameterMagnitude(TXT_ViscModelValue_n, "Yield Stress", 0.0!, 1, 0.0!, 2, Cancel, False)
        End Select

        ' Types 1 to 4 need valid solids data only in settling-slurry mode, while type 5 always
        ' needs it. Other types skip the solids check.
        Select Case GetFluidTypeFromForm()
            Case 1 To 4
                If IsSettlingSlurryMode() = True Then
                    If IsSolidsInfoOK() = False Then Cancel = True
                End If
            Case 5
                If IsSolidsInfoOK() = False Then Cancel = True
        End Select

        'Check globals to see if error has occured
        If CloseFormFlag = False Then Cancel = True

        ' A failed check and a cleared CloseFormFlag lead to the same False result.
        If Cancel = True Then
            DataOnCloseOK = False
        Else
            DataOnCloseOK = True
        End If
    End Function

    ''' <summary>
    ''' Takes the name from the first node of TVW_ProjectFluids, so at least one project fluid node
    ''' must exist. It also derives the alias from that name and drops all mixtures from
    ''' CurrentFluidObj.
    ''' </summary>
    Private Sub SaveStandardFluid()
        On Error Resume Next

        With CurrentFluidObj
            .FluidName = TVW_ProjectFluids.Nodes.Item(0).Text
            .FluidNameAlias = GetAliasName(.FluidName)
            .ClearAllMixtures()
        End With

    End Sub
    ''' <summary>
    ''' Stores the Tornevia minimum and maximum temperatures at the entered pressure, in the
    ''' preferred temperature unit. The fluid is saved first so the property routine sees the
    ''' current definition. With no project fluids, nothing is calculated.
    ''' </summary>
    Private Sub CalcTorneviaTempLimits()
        'Find the max temperature by saving the data and running the GetTorneviaProperty routine
        'with propertynb set to 1 and phase set to -1. Error code 1 means vapor pressure higher
        'than pressure.

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim PropertyValue As Double
        Dim ErrorCode As Integer
        Dim i As Integer
        Dim AcctProp As Integer
        Dim temp_sng As Single

        AcctProp = GetOption(FRM_TorneviaPhase, -1)

        temp_sng = Common.CSingle(TXT_Pressure.Text, False, False)
        ' Pressure is converted to internal units before the fluid is saved and is used for both
        ' the maximum and the minimum call.
        PropertyValue = UNITS.ConvertPressure((temp_sng), CMB_PressureUnits.Text, "", True)

        'save the fluid definition for the gettorneviaproperty routine
        SaveTorneviaFluid()

        'if no fluids defined then just exit
        If COMPDATA.SystemData.NumberOfProjectFluids = 0 Then
            ' The cursor is reset here because this early exit skips the reset at the end of the
            ' routine.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ' Tornevia is initialised only once and on demand, before its first property call.
        If TorneviaInitializedFlag = False Then
            UpdateTornevia()
        End If

        ' The global accuracy is saved in i and replaced by the form's choice just for these
        ' calls. Both the error exit and the normal path put it back, so any new exit after this
        ' line must restore it too.
        i = COMPDATA.SystemData.InterpolationAccuracy
        COMPDATA.SystemData.InterpolationAccuracy = GetOption(FRM_PropertyAccuracy, -1)

        ' An LDB fluid uses fixed arguments and ignores the phase option. For other fluids, a
        ' phase that is neither CP_LIQUID nor CP_GAS leaves TempMaxTemperature at its previous
        ' value.
        If IsLDBFluid() = True Then
            TempMaxTemperature = Tornevia.AFTGetTorneviaPropertyPT(1, PropertyValue, 0, 1, ErrorCode, 0, True, 1)
        Else
            If AcctProp = CP_LIQUID Then
                TempMaxTemperature = Tornevia.AFTGetTorneviaPropertyPT(1, PropertyValue, 0, -1, ErrorCode, AcctProp, True, 1)
            ElseIf AcctProp = CP_GAS Then
                TempMaxTemperature = Tornevia.AFTGetTorneviaPropertyPT(1, PropertyValue, 0, 1, ErrorCode, AcctProp, True, 1)
            End If
        End If

        'now calculate the min temperature
        If AcctProp = CP_LIQUID Then
            ' ErrorCode is written again by this call, so the test below sees the code from the
            ' last Tornevia call made.
            TempMinTemperature = Tornevia.AFTGetTorneviaPropertyPT(1, PropertyValue, 0, 2, ErrorCode, AcctProp, True, 1)
        ElseIf AcctProp = CP_GAS Then
            TempMinTemperature = Tornevia.AFTGetTorneviaPropertyPT(1, PropertyValue, 0, -1, ErrorCode, AcctProp, True, 1)
        End If

        ' A positive ErrorCode reports the error, restores the interpolation accuracy and the
        ' cursor and leaves without converting or displaying a range.
        If ErrorCode > 0 Then
            ' On this path the fields stay in internal units and LBL_TempRange keeps its previous
            ' text.
            Solver3.TorneviaError(ErrorCode, "", True)
            COMPDATA.SystemData.InterpolationAccuracy = i
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            'set focus
            'pressure error
            If ErrorCode = 1 Or ErrorCode = 2 Then
                With TXT_Temperature
                    ' Focus is moved only to a box that is both enabled and visible.
                    If .Enabled = True And .Visible = True Then .Focus()
                End With
                'temperature error
            ElseIf ErrorCode = 3 Or ErrorCode = 4 Then
                With TXT_Pressure
                    If .Enabled = True And .Visible = True Then .Focus()
                End With
            End If

            Exit Sub
        End If

        'restore the interpolation accuracy and then update the lists
        COMPDATA.SystemData.InterpolationAccuracy = i

        ' Tornevia returns internal units, so an empty source unit is used here.
        TempMaxTemperature = UNITS.ConvertTemperature(TempMaxTemperature, "", COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
        TempMinTemperature = UNITS.ConvertTemperature(TempMinTemperature, "", COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
        UpdateTemperatureRange()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Like CalcTorneviaTempLimits, but it first tests the pressure against the equation-of-state
    ''' bounds for CurrentFluidObj.RefPropComposition. Only a pressure inside those bounds produces
    ''' a temperature span.
    ''' </summary>
    Private Sub ShowRefPropTempLimits()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim AcctProp As Integer
        Dim Temperature As Double
        Dim Pressure As Double

        Dim temp_sng As Single

        Dim PressureCalc As Double
        Dim temp_dbl As Double


        AcctProp = GetOption(FRM_TorneviaPhase, -1)

        temp_sng = Common.CSingle(TXT_Temperature.Text, False, False)
        Temperature = UNITS.ConvertTemperature(temp_sng, CMB_TemperatureUnits.Text, "")

        temp_sng = Common.CSingle(TXT_Pressure.Text, False, False)
        Pressure = UNITS.ConvertPressure((temp_sng), CMB_PressureUnits.Text, "", True)

        ' PressureCalc holds the same internal-unit pressure as Pressure and is the value compared
        ' with the bounds and passed to RefProp.
        PressureCalc = UNITS.ConvertPressure((temp_sng), CMB_PressureUnits.Text, "", True)

        'save the fluid definition for the gettorneviaproperty routine
        SaveRefPropFluid()

        'if no fluids defined then just exit
        If COMPDATA.SystemData.NumberOfProjectFluids = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ' Runs after SaveRefPropFluid has stored the fluid and before any RefProp query on the
        ' fluid's composition.
        RefProp.ConfigureProjectFluidCompositionArrays()
        'call the routine
        Dim iMixNum As Integer
        iMixNum = 1
        Dim MaxPressure As Double
        Dim MinPressure As Double
        MaxPressure = RefProp.GetEOSMaxP(CurrentFluidObj.RefPropComposition)
        MinPressure = RefProp.GetEOSMinP(CurrentFluidObj.RefPropComposition)

        ' When out of range, the label is blanked and the limit is shown in the preferred pressure
        ' unit, rounded to six decimals. For example, a bound of 1234.56789012 appears as
        ' 1234.56789. The temperature fields keep their old values.
        If PressureCalc > MaxPressure Then
            LBL_TempRange.Text = ""
            temp_dbl = UNITS.ConvertPressure(MaxPressure, "psia", COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE), True)
            Dim tmpString As String = "Pressure is above the maximum of " & Math.Round(temp_dbl, 6) & " " & COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE)
            COMMON.ShowMessage(tmpString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            LBL_TempRange.Text = ""
        ElseIf PressureCalc < MinPressure Then
            LBL_TempRange.Text = ""
            temp_dbl = UNITS.ConvertPressure(MinPressure, "psia", COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE), True)
            Dim tmpString As String = "Pressure is below the minimum of " & Math.Round(temp_dbl, 6) & " " & COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_PRESSURE)
            COMMON.ShowMessage(tmpString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
        Else
            ' RefProp returns both ends in deg. R, which is why the conversions below name that
            ' unit rather than the empty internal unit.
            TempMinTemperature = CType(RefProp.GetMinTemp_FromPandPhase(PressureCalc, CurrentFluidObj.RefPropComposition, AcctProp), Single)
            TempMaxTemperature = CType(RefProp.GetMaxTemp_FromPandPhase(PressureCalc, CurrentFluidObj.RefPropComposition, AcctProp), Single)
            TempMaxTemperature = UNITS.ConvertTemperature(TempMaxTemperature, "deg. R", COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
            TempMinTemperature = UNITS.ConvertTemperature(TempMinTemperature, "deg. R", COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
            UpdateTemperatureRange()
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Blanks the shown property values. The two slurry viscosity boxes are cleared only when their
    ''' override box is unchecked, so a viscosity the user entered as an override is kept.
    ''' </summary>
    Private Sub ClearProperties()
        TXT_Density.Text = ""
        TXT_Viscosity.Text = ""
        TXT_BulkModulus.Text = ""
        TXT_VaporPressure.Text = ""
        TXT_SpecificHeat.Text = ""
        TXT_ThermalConductivity.Text = ""

        TXT_SlurryDensityAdv.Text = ""
        If CHK_ViscosityOverrideAdv.CheckState = System.Windows.Forms.CheckState.Unchecked Then TXT_SlurryViscosityAdv.Text = ""
        TXT_SlurryVaporPressureAdv.Text = ""
        TXT_SlurryBulkModulusAdv.Text = ""
        TXT_PureFluidDensity.Text = ""
        TXT_PureFluidViscosity.Text = ""
        TXT_PureFluidVP.Text = ""
        TXT_PureFluidBulkModulus.Text = ""

        TXT_SlurryDensity.Text = ""
        If CHK_SlurryViscosityOverride.CheckState = System.Windows.Forms.CheckState.Unchecked Then TXT_SlurryViscosity.Text = ""
        TXT_SlurryVP.Text = ""
        TXT_SlurryBulkModulus.Text = ""
    End Sub

    ''' <summary>
    ''' Index is the fluid type, 0 through 7. Each Select sets only the controls its cases name, so
    ''' an index missing from a block leaves those controls as they were. For example,
    ''' FRM_PropertyAccuracy keeps its visibility for types 2 and 7.
    ''' </summary>
    Private Sub LayoutControls(ByRef Index As Integer)

        'handle the alias textbox
        If EnableJalbeliaFeatures = True Then AdjustBayerControls(Index)

        'set the tab pages
        Select Case Index
            Case 0
                LBL_Alias.Text = "Na&me:"
                ' In both placements the label sits 3 pixels below the box top (62 against 59, and
                ' 327 against 324), which keeps the caption in line with the text.
                LBL_Alias.Top = 62
                TXT_Alias.Top = 59
                'Move the text box over to the right to have enough room for the caption.
                TXT_Alias.Left = 52
                BTN_ResetAlias.Visible = False
                LBL_Alias.Enabled = True
                TXT_Alias.Enabled = True
                LBL_Alias.Visible = True
                TXT_Alias.Visible = True
                LBL_Optional.Visible = True
            Case 1, 2, 3, 4, 6, 7
                LBL_Alias.Text = "Al&ias:"
                LBL_Alias.Top = 327
                TXT_Alias.Top = 324
                'Move the text box back to the default position.
                TXT_Alias.Left = 47
                BTN_ResetAlias.Visible = True
                LBL_Alias.Visible = True
                TXT_Alias.Visible = True
                LBL_Optional.Visible = True
            Case 5
                BTN_ResetAlias.Visible = False
                LBL_Alias.Visible = False
                TXT_Alias.Visible = False
                LBL_Optional.Visible = False
        End Select

        Select Case Index
            Case 0
                LBL_AvailableFluids.Visible = False
                LVW_AvailableFluids.Visible = False
                TVW_ProjectFluids.Visible = False
                LBL_ProjectFluids.Visible = False
                BTN_Add.Visible = False
            Case 1, 2, 3, 5, 6, 7
                LBL_AvailableFluids.Visible = True
                LVW_AvailableFluids.Visible = True
                TVW_ProjectFluids.Visible = True
                LBL_ProjectFluids.Visible = True
                BTN_Add.Visible = True
            Case 4
                LBL_AvailableFluids.Visible = False
                LVW_AvailableFluids.Visible = False
                TVW_ProjectFluids.Visible = True
                LBL_ProjectFluids.Visible = True
                BTN_Add.Visible = False
        End Select

        Select Case Index
            Case 0, 4
                BTN_Remove.Visible = False
                BTN_AddToDatabase.Visible = False
            Case 1, 5
                BTN_Remove.Visible = True
                ' The database button is shown only below complexity level 100. Otherwise it keeps
                ' whatever visibility it had.
                If ComplexityLevel < 100 Then BTN_AddToDatabase.Visible = True
            Case 2, 3, 6, 7
                BTN_Remove.Visible = True
                BTN_AddToDatabase.Visible = False
        End Select

        Select Case Index
            Case 0 To 7
                FRM_MixFractionBasis.Visible = False
                BTN_EditMixture.Visible = False
                BTN_CreateMixture.Visible = False
                FRM_MixFractionBasis.Visible = False
        End Select

        Select Case Index
            Case 0, 1, 4, 5, 6
                FRM_PropertyAccuracy.Visible = False
            Case 3
                FRM_PropertyAccuracy.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' The order matters: every control in FRM_Constant is enabled and the property data fields are
    ''' disabled first, and then the branches below re-enable what the current fluid type needs.
    ''' Moving those branches earlier would let the general reset undo them.
    ''' </summary>
    Private Sub ArrangeControlStates()
        Dim bgColor As System.Drawing.Color
        Dim ActColor As System.Drawing.Color
        Dim Index As Integer

        Common.EnableControlsInContainer(Me, FRM_Constant, True, False, True)
        DisablePropertyDataFields()

        ' The ambient pressure box's current colour serves as the normal background whenever
        ' highlighting is off, or for fields that are never highlighted.
        ActColor = TXT_AmbientPressure.BackColor


        'Set the highlight colors
        If COMPDATA.ParameterData.Highlight Then
            bgColor = GetHighlightColor()
        Else
            bgColor = ActColor
        End If

        Index = GetFluidTypeFromForm()

        Select Case Index
            Case 1, 2, 3, 4, 5, 6, 7

                ' With the slurry viscosity override on for type 5, the viscosity unit cannot be
                ' changed.
                If ((Index = 5) And (CHK_SlurryViscosityOverride.CheckState = System.Windows.Forms.CheckState.Checked)) Then
                    CMB_ViscosityUnits.Enabled = False
                Else
                    CMB_ViscosityUnits.Enabled = True
                End If

                CMB_DensityUnits.Enabled = True
                CMB_VaporPressureUnits.Enabled = True
                BTN_Calculate.Enabled = True

            ' Type 0 takes property values typed by the user, so Calculate is turned off. Vapor
            ' pressure gets the normal colour even when highlighting is on.
            Case 0
                EnableTextBox(TXT_Density, True, False, False)
                EnableTextBox(TXT_Viscosity, True, False, False)
                EnableTextBox(TXT_VaporPressure, True, False, False)
                TXT_Density.BackColor = bgColor
                TXT_Viscosity.BackColor = bgColor
                TXT_VaporPressure.BackColor = ActColor
                CMB_DensityUnits.Enabled = True
                CMB_ViscosityUnits.Enabled = True
                CMB_VaporPressureUnits.Enabled = True
                BTN_Calculate.Enabled = False
        End Select

        Select Case Index
            Case 1, 5
                EnableTextBox(TXT_Temperature, True, False, False)
                LBL_Temperature.Enabled = True
                CMB_TemperatureUnits.Enabled = True
                TXT_Temperature.BackColor = bgColor

                LBL_Pressure.Enabled = False
                TXT_Pressure.Enabled = False
                CMB_PressureUnits.Enabled = False
                TXT_Pressure.Text = ""
                ' The unqualified BackColor is the form's own, so the cleared pressure box takes
                ' the form's colour instead of a field colour.
                TXT_Pressure.BackColor = BackColor

                If IsSettlingSlurryMode() = True Then
                    ' A settling slurry with no solid source turns off every advanced slurry field
                    ' and its viscosity override.
                    If OPT_SolidSource_NoSolids.Checked = True Then
                        LBL_SlurryHeaderAdv.Enabled = False
                        EnableTextBox(TXT_SlurryDensityAdv, False, True, False)
                        EnableTextBox(TXT_SlurryViscosityAdv, False, True, False)
                        EnableTextBox(TXT_SlurryVaporPressureAdv, False, True, False)
                        EnableTextBox(TXT_SlurryBulkModulusAdv, False, True, False)
                        CHK_ViscosityOverrideAdv.Enabled = False
                    End If
                End If

            Case 2, 3, 6, 7
                EnableTextBox(TXT_Temperature, True, False, False)
                LBL_Temperature.Enabled = True
                CMB_TemperatureUnits.Enabled = True
                TXT_Temperature.BackColor = bgColor

                ' An LDB fluid takes temperature only: pressure is cleared and disabled, and
                ' liquid phase is forced with the gas option off.
                If IsLDBFluid() = False Then
                    EnableTextBox(TXT_Pressure, True, False, False)
                    LBL_Pressure.Enabled = True
                    CMB_PressureUnits.Enabled = True
                    TXT_Pressure.BackColor = bgColor
                    OPT_Phase_Gas.Enabled = True
                Else
                    TXT_Pressure.Text = ""
                    EnableTextBox(TXT_Pressure, False, False, False)
                    LBL_Pressure.Enabled = False
                    CMB_PressureUnits.Enabled = False
                    OPT_Phase_Gas.Enabled = False
                    OPT_Phase_Liquid.Checked = True
                End If

            Case 4
                EnableTextBox(TXT_Temperature, True, False, False)
                LBL_Temperature.Enabled = True
                CMB_TemperatureUnits.Enabled = True
                TXT_Temperature.BackColor = bgColor

                EnableTextBox(TXT_Pressure, True, False, False)
                LBL_Pressure.Enabled = True
                CMB_PressureUnits.Enabled = True
                TXT_Pressure.BackColor = bgColor
                ' These options are only ever disabled here; nothing in this routine enables them
                ' again when the phase or usage changes.
                If mvarFormUsageType = formusageEnum.formusageSystemProperties And GetOption(FRM_TorneviaPhase, -1) = CP_GAS Then
                    OPT_PropertyVariation_HT.Enabled = False
                    OPT_PropertyVariation_HTMultFluid.Enabled = False
                End If

        End Select

    End Sub



    ''' <summary>
    ''' Type 1 reads the span from CurrentFluidObj's own limits, or shows a percentage span when its
    ''' independent variable type is 1 or 2. Types 2, 3, 4, 6 and 7 use the shared fields and show
    ''' them only when the maximum, converted back to internal units, is above zero. Otherwise the
    ''' label keeps its previous text, and type 5 never changes it.
    ''' </summary>
    Private Sub UpdateTemperatureRange()
        Dim TempMin As Single
        Dim TempMax As Single


        Select Case GetFluidTypeFromForm
            Case 1
                With CurrentFluidObj
                    Select Case .IndependentVariableType
                        Case 0

                            TempMin = UNITS.ConvertTemperature(.MinTemp, .TemperatureUnits, COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
                            TempMax = UNITS.ConvertTemperature(.MaxTemp, .TemperatureUnits, COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
                            ' Values are shown with at most two decimals, so 212.456 prints as
                            ' 212.46. A minimum within 0.05 of zero, such as -0.02, is written as
                            ' the fixed text 0.0.
                            If Math.Abs(TempMin) > 0.05 Then
                                LBL_TempRange.Text = "Range: " + Format((TempMin), "#####.##").Trim + " to " & Format((TempMax), "#####.##").Trim & " " & COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
                            Else
                                LBL_TempRange.Text = "Range: 0.0 to " & Format((TempMax), "#####.##").Trim & " " & COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
                            End If
                            LBL_TempRange.Visible = True
                        Case 1, 2
                            ' For independent variable types 1 and 2 the label shows a fixed 0 to
                            ' 100 percent span instead of converted temperatures.
                            LBL_TempRange.Text = "Range: 0 to 100 percent"
                            LBL_TempRange.Visible = True
                    End Select
                End With

            Case 2, 3
                If (UNITS.ConvertTemperature(TempMaxTemperature, COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE), "") > 0) Then
                    If Math.Abs(TempMinTemperature) > 0.05 Then 'we were getting -0.0 for the value of tempmin which showed a wierd 0 error box
                        LBL_TempRange.Text = "Range: " + Format((TempMinTemperature), "#####.##").Trim + " to " & Format((TempMaxTemperature), "#####.##").Trim & " " & COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
                    Else 'this is for the tempmin to be 0.0
                        LBL_TempRange.Text = "Range: 0.0 to " & Format((TempMaxTemperature), "#####.##").Trim & " " & COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
                    End If
                    LBL_TempRange.Visible = True
                End If
            Case 4
                If (UNITS.ConvertTemperature(TempMaxTemperature, COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE), "") > 0) Then
                    If Math.Abs(TempMinTemperature) > 0.05 Then
                        LBL_TempRange.Text = "Range: " + Format((TempMinTemperature), "#####.##").Trim + " to " & Format((TempMaxTemperature), "#####.##").Trim & " " & COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
                    Else
                        LBL_TempRange.Text = "Range: 0.0 to " & Format((TempMaxTemperature), "#####.##").Trim & " " & COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
                    End If
                    LBL_TempRange.Visible = True
                End If
            Case 6, 7
                If (UNITS.ConvertTemperature(TempMaxTemperature, COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE), "") > 0) Then
                    If Math.Abs(TempMinTemperature) > 0.05 Then 'we were getting -0.0 for the value of tempmin which showed a wierd 0 error box
                        LBL_TempRange.Text = "Range: " + Format((TempMinTemperature), "#####.##").Trim + " to " & Format((TempMaxTemperature), "#####.##").Trim & " " & COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
                    Else 'this is for the tempmin to be 0.0
                        LBL_TempRange.Text = "Range: 0.0 to " & Format((TempMaxTemperature), "#####.##").Trim & " " & COMPDATA.ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
                    End If
                    LBL_TempRange.Visible = True
                End If

            Case 0
                LBL_TempRange.Visible = False
        End Select
    End Sub

End Class
