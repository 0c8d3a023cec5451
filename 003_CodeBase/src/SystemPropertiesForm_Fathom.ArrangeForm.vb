' Arranges the controls of a properties form to suit the active scenario and slurry mode, and
' checks the solids concentration entry before it is accepted. ArrangeForm first handles read-only
' scenarios and derives FormDisplayMode from SlurryMode and the basic slurry option. It then
' applies one of four layouts (Jalbelia, simple slurry, advanced slurry or standard fluids) by
' toggling visibility and moving controls to fixed pixel positions, and hides further options when
' ComplexityLevel is 100 or more. IsConcentrationOK checks the solids amount against limits that
' depend on the concentration type and units, and sends the user to the Slurry Data tab when the
' field is empty. Option Compare Text makes string comparisons here case-insensitive, including
' the "Percent" unit test.
Option Compare Text

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Partial Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

#Region " Form Initializations "

    ''' <summary>
    ''' Lays out the form in a fixed order: read-only state, display mode, layout branch, final tab,
    ''' then complexity trimming. The later steps overwrite positions, visibility and tab choices
    ''' set by the earlier ones.
    ''' </summary>
    Private Sub ArrangeForm()

        ' In EXE_Mode, a failing layout statement is skipped and the rest still run, so a missing
        ' or misbehaving control cannot stop the form from opening. Outside that mode, errors
        ' propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        SetFormStyles(Me, 0)

        Dim smode As slurrymodeEnum
        With COMPDATA.ScenarioMgr
            'Modify the form for read-only if necessary
            If .ActiveScenario.ReadOnlyScenarioFlag > 0 Then
                ' For read-only scenarios, OK is both disabled and hidden and Cancel is
                ' relabelled, so Close becomes the only way to leave the form.
                With Me.BTN_OK
                    .Enabled = False
                    .Visible = False
                End With
                Me.BTN_Cancel.Text = "Close"
                Me.LBL_ReadOnly.Visible = True
            End If

            'Some controls are disabled for some slurry modes
            smode = SlurryMode()
            ' Settling slurry is simple only when the basic type is checked. Jalbelia is always
            ' advanced, and any other slurry mode uses the normal layout.
            If smode = slurrymodeEnum.slurrymodeSettling Then
                If OPT_SlurryType_Basic.Checked Then
                    FormDisplayMode = formmodeEnum.formmodeSimpleSlurry
                Else
                    FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry
                End If
            ElseIf smode = slurrymodeEnum.slurrymodeJalbelia Then
                FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry
            Else
                FormDisplayMode = formmodeEnum.formmodeNormal
            End If

            ClearOverrides()

            Cursor.Current = Cursors.Default

            ' At ComplexityLevel 100 or more, Same As Parent is hidden outright. Otherwise it
            ' stays visible but is disabled when the scenario manager's CurrentNumber is 1.
            If ComplexityLevel >= 100 Then
                Me.BTN_SameAsParent.Visible = False
            ElseIf .CurrentNumber = 1 Then
                Me.BTN_SameAsParent.Enabled = False
            End If
        End With

        ' Jalbelia mode is tested before FormDisplayMode, so it gets this layout even though
        ' FormDisplayMode was set to advanced slurry above. When mvarFormUsageType is 3, Jalbelia
        ' falls through to the advanced slurry branch instead.
        If smode = slurrymodeEnum.slurrymodeJalbelia And Not (mvarFormUsageType = formusageEnum.formusageGroupProperties) Then
            'Adjust Jalbelia controls
            OPT_Database_BayerLiquor.Visible = True
            FRM_TorneviaPhase.Left = 473
            EnableControlsInContainer(Me, FRM_BayerLiquor, False, False, True)
            Load_SpecificHeat_Units(CMB_SpecificHeatUnits)
            Load_Conductivity_Units(CMB_ThermalConductivityUnits)
            SSTab_SlurryData.TabVisible = True
            OPT_SlurryCalcMethod_Detailed.Checked = True
            FRM_CalcMethod.Visible = False
            ' With the calculation-method frame hidden, the solid-properties frame moves to the
            ' top of the tab and its rows are packed upward at fixed offsets. The user-source
            ' option is hidden, which leaves the database source as the visible choice.
            FRM_SolidProps.Top = 8
            OPT_SolidSource_User.Visible = False
            OPT_SolidSource_Database.Top = 42
            CMB_SolidName.Top = 42
            ' Calculated is checked before FRM_MExponent is hidden, so the hidden frame still
            ' holds a defined choice; Xi and K below follow the same pattern.
            OPT_SolidMCalc_Calculated.Checked = True
            FRM_MExponent.Visible = False
            LBL_SolidProps.Top = 76
            FRM_TermVelParam.Top = 96
            OPT_TermVelParam_K.Visible = False
            OPT_TermVelParam_Xi.Checked = True
            OPT_TermVelParam_Xi.Top = 26
            TXT_SolidTermVelParam.Top = 26
            CHK_SolidTermVelParamOverride.Top = 28
            ' del is how far the density, D50 and D85 rows must move up so the density label sits
            ' 16 px below the terminal-velocity frame. For example, with the label at 250 and a 60
            ' px frame at 96, del = 250 - (96 + 60 + 16) = 78, and the label moves to 172.
            Dim del As Integer = LBL_SolidDensity.Top - (FRM_TermVelParam.Top + FRM_TermVelParam.Height + 16)
            LBL_SolidDensity.Top = LBL_SolidDensity.Top - del
            TXT_SolidDensity.Top = TXT_SolidDensity.Top - del
            CMB_SolidDensityUnits.Top = CMB_SolidDensityUnits.Top - del
            CHK_SolidDensityOverride.Top = CHK_SolidDensityOverride.Top - del
            LBL_SolidD50.Top = LBL_SolidD50.Top - del
            TXT_SolidD50.Top = TXT_SolidD50.Top - del
            CMB_SolidD50Units.Top = CMB_SolidD50Units.Top - del
            CHK_SolidD50Override.Top = CHK_SolidD50Override.Top - del
            LBL_SolidD85.Top = LBL_SolidD85.Top - del
            TXT_SolidD85.Top = TXT_SolidD85.Top - del
            CMB_SolidD85Units.Top = CMB_SolidD85Units.Top - del
            CHK_SolidD85Override.Top = CHK_SolidD85Override.Top - del
            ' The frame is resized to end 16 px below the D85 text box, which is now its lowest
            ' visible row after the shift.
            FRM_SolidProps.Height = TXT_SolidD85.Top + TXT_SolidD85.Height + 16
            FRM_FluidProps.Visible = False
            ' Fluid properties are hidden, so the slurry-properties frame takes the top slot with
            ' a reduced height of 109.
            FRM_SlurryProps.Top = 8
            FRM_SlurryProps.Height = 109
            LBL_SlurryViscModel.Visible = False
            CMB_SlurryModel.Visible = False
            LBL_Mus.Visible = False
            TXT_Mus.Visible = False
            LBL_SlurryAlias.Visible = False
            TXT_SlurryAlias.Visible = False
            LBL_BedCb.Visible = False
            TXT_BedCb.Visible = False
            CMB_BedCbUnits.Visible = False
            BTN_SlurryResetAlias.Visible = False
            BTN_CalcSlurryProps.Enabled = False
            'New slurry viscosity override appears same as Jalbelia from the beginning
            CHK_SlurryViscosityOverride.Top = 67
            ' The left and width values are copied from the concentration row's label, text box
            ' and unit combo. This makes the viscosity override row line up with those columns.
            CHK_SlurryViscosityOverride.Left = LBL_ConcType.Left
            CHK_SlurryViscosityOverride.Width = LBL_ConcType.Width
            CHK_SlurryViscosityOverride.Height = 30
            CHK_SlurryViscosityOverride.Text = "Override Viscosity"
            TXT_SlurryViscosity.Top = 74
            TXT_SlurryViscosity.Left = TXT_SolidAmount.Left
            TXT_SlurryViscosity.Width = TXT_SolidAmount.Width
            CMB_SlurryViscosityUnits.Top = TXT_SlurryViscosity.Top
            CMB_SlurryViscosityUnits.Left = CMB_SolidConcentrationUnits.Left
            CMB_SlurryViscosityUnits.Width = CMB_SolidConcentrationUnits.Width
            ' The check-state handler is called directly with a fresh EventArgs, so whatever it
            ' applies runs now, after the repositioning, without waiting for the user to toggle
            ' the box.
            CHK_SlurryViscosityOverride_CheckStateChanged(CHK_SlurryViscosityOverride, New System.EventArgs)
            FRM_VsmCalc.Visible = False
            LBL_BulkModulus.Visible = False
            TXT_BulkModulus.Visible = False
            CMB_BulkModulusUnits.Visible = False
            LBL_Optional_BulkModulus.Visible = False
            BTN_VariableG.Visible = False
            BTN_EditFluids.Enabled = True
            BTN_EditSolidDB.Visible = True
            LBL_SolidBulkModulus.Visible = False
            TXT_SolidBulkModulus.Visible = False
            CMB_SolidBulkModulusUnits.Visible = False
            CHK_SolidBulkModulusOverride.Visible = False
            SSTab.SelectedIndex = 0
        ElseIf FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Then
            'Configures the slurry-only mode
            SSTab_FluidData.TabVisible = False
            SSTab_ViscosityModel.TabVisible = False
            SSTab_SlurryData.TabVisible = True
            SSTab_SystemData.TabVisible = True
            ' All eight pure-fluid and slurry property boxes get False for each of EnableTextBox's
            ' three flags in this layout.
            EnableTextBox(TXT_PureFluidDensity, False, False, False)
            EnableTextBox(TXT_PureFluidViscosity, False, False, False)
            EnableTextBox(TXT_PureFluidVP, False, False, False)
            EnableTextBox(TXT_PureFluidBulkModulus, False, False, False)
            EnableTextBox(TXT_SlurryDensity, False, False, False)
            EnableTextBox(TXT_SlurryViscosity, False, False, False)
            EnableTextBox(TXT_SlurryVP, False, False, False)
            EnableTextBox(TXT_SlurryBulkModulus, False, False, False)
            FRM_FluidProps.Visible = True
            ' The slurry frame starts at 89 and is 279 high, so FRM_VsmCalc below lands at 89 +
            ' 279 + 3 = 371.
            FRM_SlurryProps.Top = 89
            FRM_SlurryProps.Height = 279
            LBL_SlurryBulkModulus.Visible = False
            TXT_PureFluidBulkModulus.Visible = False
            TXT_SlurryBulkModulus.Visible = False
            CMB_SlurryBulkModulusUnits.Visible = False
            FRM_VsmCalc.Top = FRM_SlurryProps.Top + FRM_SlurryProps.Height + 3
            LBL_SlurryViscModel.Visible = True
            CMB_SlurryModel.Visible = True
            LBL_BedCb.Visible = True
            TXT_BedCb.Visible = True
            CMB_BedCbUnits.Visible = True
            LBL_SlurryAlias.Visible = True
            TXT_SlurryAlias.Visible = True
            BTN_SlurryResetAlias.Visible = True
            BTN_CalcSlurryProps.Enabled = True
            ' When GetOption reports -1 for the solid-properties frame, No Solids is checked so
            ' the frame has a selected option.
            If GetOption(FRM_SolidProps, -1) = -1 Then OPT_SolidSource_NoSolids.Checked = True
            BTN_EditFluids.Enabled = False
            BTN_EditSolidDB.Visible = True
            BTN_EditFluids.Left = 135
            BTN_SameAsParent.Left = 8
            LBL_SolidBulkModulus.Visible = False
            TXT_SolidBulkModulus.Visible = False
            CMB_SolidBulkModulusUnits.Visible = False
            CHK_SolidBulkModulusOverride.Visible = False
            FRM_SolidProps.Height = 335
            SSTab.SelectedTab = SSTab_SlurryData
        ElseIf FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
            'Configure the advanced settling slurry and Jalbelia slurry mode

            'Bayer Liquor changes
            If EnableJalbeliaFeatures Then
                OPT_Database_BayerLiquor.Visible = True
                EnableControlsInContainer(Me, FRM_BayerLiquor, False, False, True)
                Load_SpecificHeat_Units(CMB_SpecificHeatUnits)
                Load_Conductivity_Units(CMB_ThermalConductivityUnits)
            End If

            SSTab_FluidData.TabVisible = True
            SSTab_SlurryData.TabVisible = True
            SSTab_SystemData.TabVisible = True
            SSTab_ViscosityModel.TabVisible = False
            FRM_FluidProps.Visible = False
            ' Fluid properties are hidden, so the slurry frame moves up to the calculation-method
            ' frame's top.
            FRM_SlurryProps.Top = FRM_CalcMethod.Top
            FRM_SlurryProps.Height = 145
            LBL_SlurryBulkModulus.Visible = False
            TXT_PureFluidBulkModulus.Visible = False
            TXT_SlurryBulkModulus.Visible = False
            CMB_SlurryBulkModulusUnits.Visible = False
            FRM_VsmCalc.Top = FRM_SlurryProps.Top + FRM_SlurryProps.Height + 3
            LBL_BedCb.Visible = True
            TXT_BedCb.Visible = True
            CMB_BedCbUnits.Visible = True
            LBL_SlurryAlias.Visible = False
            TXT_SlurryAlias.Visible = False
            BTN_SlurryResetAlias.Visible = False
            BTN_CalcSlurryProps.Enabled = False

            'Adjust fluid selection controls to allow for slurries with 
            '               many fluids present
            Dim widen As Integer = 80
            Dim increase As Integer = 16
            LVW_AvailableFluids.Width = 453 - widen
            TVW_ProjectFluids.Width = 334 - widen
            BTN_Search.Left = 388 - widen
            BTN_Remove.Left = 357 - widen
            BTN_EditMixture.Left = 357 - widen
            BTN_AddToDatabase.Left = 357 - widen
            LBL_PropNote.Left = 480 - widen
            FRM_Constant.Left = 473 - widen
            FRM_Constant.Width = 290 + widen
            BTN_CreateMixture.Left = 137
            BTN_Add.Left = 12
            ' The pressure and temperature rows sit 4 px higher than in the standard layout: label
            ' tops 21 and 45, boxes 17 and 41. The calculate button sits at 79 instead of 85 and
            ' is 20 px wider.
            LBL_Pressure.Top = 21
            TXT_Pressure.Top = LBL_Pressure.Top - 4
            CMB_PressureUnits.Top = LBL_Pressure.Top - 4
            LBL_Temperature.Top = LBL_Pressure.Top + 24
            TXT_Temperature.Top = LBL_Temperature.Top - 4
            CMB_TemperatureUnits.Top = LBL_Temperature.Top - 4
            LBL_TempRange.Top = LBL_Temperature.Top + 17
            BTN_Calculate.Width = 156
            BTN_Calculate.Left = 109
            BTN_Calculate.Top = LBL_TempRange.Top + 17
            LBL_PureFluidHeaderAdv.Visible = True
            LBL_SlurryHeaderAdv.Visible = True
            ' Unit combos move right by widen (189 + 80 = 269), leaving room for the extra slurry
            ' value column.
            CMB_DensityUnits.Left = 189 + widen
            CMB_ViscosityUnits.Left = 189 + widen
            CMB_VaporPressureUnits.Left = 189 + widen
            CMB_SpecificHeatUnits.Left = 189 + widen
            CMB_ThermalConductivityUnits.Left = 189 + widen
            CMB_BulkModulusUnits.Left = 189 + widen
            ' increase / 2 is a floating-point division converted back to an integer Top, so the
            ' label lands at 164 + 8 = 172 and the optional note at 185. The vapor-pressure box
            ' and combo drop the full 16 px, to 176.
            LBL_VaporPressure.Top = 164 + increase / 2
            LBL_Optional.Top = 177 + increase / 2
            TXT_VaporPressure.Top = 160 + increase
            CMB_VaporPressureUnits.Top = 160 + increase
            
            'With the header taking up another line this space is slightly cramped.
            TXT_SlurryDensityAdv.Top = TXT_Density.Top
            TXT_SlurryViscosityAdv.Top = TXT_Viscosity.Top
            TXT_SlurryVaporPressureAdv.Top = TXT_VaporPressure.Top
            ' The advanced override checkbox goes 22 px under the slurry viscosity box, which has
            ' just been aligned with the pure-fluid viscosity row.
            CHK_ViscosityOverrideAdv.Top = TXT_SlurryViscosityAdv.Top + 22

            TXT_SlurryDensityAdv.Visible = True
            TXT_SlurryViscosityAdv.Visible = True
            CHK_ViscosityOverrideAdv.Visible = True
            TXT_SlurryVaporPressureAdv.Visible = True

            OPT_PropertyVariation_HT.Visible = False
            OPT_PropertyVariation_HTMultFluid.Visible = False
            CHK_ConstantDensity.Visible = False

            ' The heat-transfer options are hidden, so FRM_Constant is cut to end 8 px below the
            ' Variable option. The property note is then placed 10 px under the frame.
            FRM_Constant.Height = OPT_PropertyVariation_Variable.Top + OPT_PropertyVariation_Variable.Height + 8
            LBL_PropNote.Top = FRM_Constant.Top + FRM_Constant.Height + 10
            LBL_PropNote.Width = 290 + widen
            BTN_EditFluids.Enabled = True
            BTN_EditSolidDB.Visible = True
            LBL_BulkModulus.Visible = False
            TXT_BulkModulus.Visible = False
            TXT_SlurryBulkModulusAdv.Visible = False
            CMB_BulkModulusUnits.Visible = False
            LBL_Optional_BulkModulus.Visible = False
            BTN_VariableG.Visible = False
            LBL_SolidBulkModulus.Visible = False
            TXT_SolidBulkModulus.Visible = False
            CMB_SolidBulkModulusUnits.Visible = False
            CHK_SolidBulkModulusOverride.Visible = False
            ' Both slurry layouts give the solid-properties frame the same 335 px height.
            FRM_SolidProps.Height = 335
            SSTab.SelectedTab = SSTab_FluidData
        Else
            'Standard multiple fluids configuration
            SSTab_FluidData.TabVisible = True
            SSTab_ViscosityModel.TabVisible = True
            SSTab_SystemData.TabVisible = True
            SSTab_SlurryData.TabVisible = False
            'Width of the available and project fluid list box
            LVW_AvailableFluids.Width = 453
            TVW_ProjectFluids.Width = 334
            BTN_Search.Left = 388
            BTN_Remove.Left = 357
            BTN_EditMixture.Left = 357
            BTN_AddToDatabase.Left = 357
            LBL_PropNote.Left = 413
            LBL_PropNote.Width = 360
            FRM_Constant.Left = 473
            FRM_Constant.Width = 290
            'The constant pressure and temperature frame values
            LBL_Pressure.Top = 25
            TXT_Pressure.Top = 21
            CMB_PressureUnits.Top = 21
            LBL_Temperature.Top = 49
            TXT_Temperature.Top = 45
            CMB_TemperatureUnits.Top = 45
            LBL_TempRange.Top = 68
            BTN_Calculate.Width = 136
            BTN_Calculate.Left = 69
            BTN_Calculate.Top = 85
            LBL_PureFluidHeaderAdv.Visible = False
            LBL_SlurryHeaderAdv.Visible = False
            CMB_DensityUnits.Left = 189
            CMB_ViscosityUnits.Left = 189
            CMB_VaporPressureUnits.Left = 189
            CMB_SpecificHeatUnits.Left = 189
            CMB_ThermalConductivityUnits.Left = 189
            CMB_BulkModulusUnits.Left = 189
            LBL_VaporPressure.Top = 164
            LBL_Optional.Top = 177
            TXT_VaporPressure.Top = 160
            CMB_VaporPressureUnits.Top = 160
            TXT_SlurryDensityAdv.Visible = False
            TXT_SlurryViscosityAdv.Visible = False
            CHK_ViscosityOverrideAdv.Visible = False
            TXT_SlurryVaporPressureAdv.Visible = False
            TXT_SlurryBulkModulusAdv.Visible = False
            BTN_EditFluids.Enabled = True
            ' The standard layout is the only one that hides the solid database edit button.
            BTN_EditSolidDB.Visible = False
            LBL_BulkModulus.Visible = False
            TXT_BulkModulus.Visible = False
            CMB_BulkModulusUnits.Visible = False
            LBL_Optional_BulkModulus.Visible = False
            BTN_VariableG.Visible = False
            SSTab.SelectedIndex = 0
        End If

        ' This overrides the tab chosen inside each branch above. The final tab is Slurry Data in
        ' simple slurry mode and Fluid Data in every other mode, Jalbelia included.
        If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Then
            SSTab.SelectedTab = SSTab_SlurryData
        Else
            SSTab.SelectedTab = SSTab_FluidData
        End If

        ' Complexity trimming runs after the layout branches, so it overrides their settings, for
        ' example hiding BTN_VariableG and the Tornevia option in every mode.
        If ComplexityLevel >= 100 Then
            'Disable viscosity options for simple solver
            OPT_PropertyVariation_Variable.Visible = False
            ' The heat-transfer option takes the slot of the hidden Variable option. The ampersand
            ' in its new text makes W its keyboard accelerator, and the frame is resized to end 12
            ' px below it.
            OPT_PropertyVariation_HT.Top = OPT_PropertyVariation_Variable.Top

            OPT_PropertyVariation_HT.Text = "Heat Transfer &With Energy Balance"
            FRM_Constant.Height = OPT_PropertyVariation_HT.Top + OPT_PropertyVariation_HT.Height + 12
            OPT_Database_Tornevia.Visible = False
            ' ASME Steam moves into the place of the hidden Tornevia option.
            OPT_Database_ASMESteam.Left = OPT_Database_Tornevia.Left
            BTN_AddToDatabase.Visible = False
            BTN_EditFluids.Visible = False
            ' Constant ambient pressure is checked before the pressure-source options are hidden,
            ' so the hidden group keeps that choice.
            OPT_ConstantAmbientPressure.Checked = True
            OPT_ConstantAmbientPressure.Visible = False
            OPT_SubZeroDensity.Visible = False
            OPT_PAmbientTable.Visible = False
            BTN_PAmbientTable.Visible = False
            ' The ambient pressure row moves to 25, and gravity goes 14 px below that label's
            ' bottom. For example, a 13 px label puts gravity at 52. The environment frame is then
            ' sized to enclose the gravity row and the pressure unit combo.
            LBL_AmbientPressure.Top = 25
            TXT_AmbientPressure.Top = LBL_AmbientPressure.Top
            CMB_AmbientPressureUnits.Top = LBL_AmbientPressure.Top
            LBL_Gravity.Top = LBL_AmbientPressure.Top + LBL_AmbientPressure.Height + 14
            TXT_Gravity.Top = LBL_Gravity.Top
            BTN_VariableG.Visible = False
            FRM_Environment.Height = LBL_Gravity.Top + LBL_Gravity.Height + 18
            FRM_Environment.Width = CMB_AmbientPressureUnits.Left + CMB_AmbientPressureUnits.Width + 15

            FRM_Transition.Visible = False
            FRM_NSLFittings.Visible = False

        End If

        ' AppName is trimmed before " Default" is appended, so " Name " yields "Name Default".
        BTN_NonNewtonianAppDefault.Text = AppName.Trim & " Default"

    End Sub

    ''' <summary>
    ''' Returns True when the solids concentration passes, or when GetOption returns 0 so there is
    ''' nothing to check. Otherwise it shows a message, switches tabs and leaves the result False.
    ''' </summary>
    Private Function IsConcentrationOK() As Boolean
        'Check that there is data in the Solids Concentration field if solids are present
        Dim failed As Boolean = False

        ' GetOption's numeric result is used as a Boolean, so any nonzero value, including -1,
        ' runs the checks and only 0 skips them.
        If GetOption(FRM_SolidProps, -1) Then
            ' Only an empty or Nothing text stops here. Whitespace-only text goes on to the
            ' magnitude check.
            If String.IsNullOrEmpty(TXT_SolidAmount.Text) Then
                ShowMessage("No solids concentration has been entered on the Slurry Model tab.",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                failed = True
                ' The last selection wins, so the Slurry Data tab, where the field lives, is the
                ' one left showing.
                SSTab.SelectedIndex = 0 'Activate the Fluid Data tab
                SSTab.SelectedTab = SSTab_SlurryData
                With TXT_SolidAmount
                    ' Focus is attempted only on an enabled, visible box, since WinForms will not
                    ' move focus to a hidden or disabled control.
                    If .Enabled And .Visible Then .Focus()
                End With
                ' Leaving here skips the final assignment, so the function returns its default
                ' value, False.
                Exit Function
            End If

            ' CMB_SlurryConcType must have a selected item whose value holds a concentration-type
            ' enum; the member is read late-bound. Types not listed in the cases get no magnitude
            ' check and pass.
            Select Case CMB_SlurryConcType.SelectedItem.value
                ' Grams per litre and solids ratio are checked with 0 as both limit values.
                Case CFluid.conctypeEnum.conctypeGramsPerLiter,
                        CFluid.conctypeEnum.conctypeSolidsRatio

                    CheckParameterMagnitude(TXT_SolidAmount, "Solids Concentration", 0, magnitudeValueTypeEnum.notLessThan,
                                        0, magnitudeValueTypeEnum.notMoreThan, failed, False)

                ' Volume and mass fractions use a second limit that depends on the unit shown.
                Case CFluid.conctypeEnum.conctypeVolFraction,
                        CFluid.conctypeEnum.conctypeMassFraction

                    ' Under Option Compare Text, "percent" or "PERCENT" also matches. For example,
                    ' 25 is checked against 100, while the same amount given as 0.25 in other
                    ' units is checked against 1.0.
                    If CMB_SolidConcentrationUnits.Text = "Percent" Then

                        CheckParameterMagnitude(TXT_SolidAmount, "Solids Concentration", 0, magnitudeValueTypeEnum.notLessThan,
                                            100.0!, magnitudeValueTypeEnum.notLessThan, failed, False)
                    Else

                        CheckParameterMagnitude(TXT_SolidAmount, "Solids Concentration", 0, magnitudeValueTypeEnum.notLessThan,
                                            1.0!, magnitudeValueTypeEnum.notLessThan, failed, False)
                    End If
            End Select

        End If


        ' The result is the inverse of failed as it stands after the concentration type was
        ' checked.
        IsConcentrationOK = Not failed

    End Function

#End Region

End Class
