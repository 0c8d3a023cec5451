' Copies the current fluid's slurry solids settings into the form's solids controls, and resets
' those settings to a no-solids state. It also builds a default water slurry fluid, stores Bayer
' values typed into text boxes onto the fluid, and decides whether the HT property-variation
' options can be picked. Every method reads or writes the shared CurrentFluidObj field, so the
' fluid must exist before LoadSolidInfo, ResetSolidsObjInfo, SaveBayerUserSpecifiedFluid or
' SetHTOption run; SetupSimpleFluidObj creates it when absent. ResetSolidsObjInfo sets
' NumSolidsAdded to zero, so a later LoadSolidInfo forces the source to None and shows the
' no-solids option.
Partial Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

    ''' <summary>
    ''' Fills the solids frame from CurrentFluidObj in three steps: it normalises the stored solid
    ''' source, clears the frame's options, then fills controls by source. TemperatureDegC is used
    ''' only to evaluate temperature-dependent density and bulk modulus. Only the Database branch
    ''' reads the Changed flags; elsewhere each result is overwritten unread.
    ''' </summary>
    Private Sub LoadSolidInfo(ByRef TemperatureDegC As Single)
        Dim Changed As Boolean
        Dim TempStr As String
        Dim temp As Single
        Dim index As Integer
        Dim Solid As CSolids

        ' The fluid must already exist; each member reference below without an explicit object
        ' resolves against it.
        With CurrentFluidObj

            ' A fluid with no solids is always shown as having no solids, whatever source it had
            ' stored. With Jalbelia features on, a fluid that has solids but source None is
            ' treated as a database solid.
            If .NumSolidsAdded = 0 Then
                .FluidSolidSource = solidsourceEnum.solidsourceNone
            ElseIf EnableJalbeliaFeatures Then
                If .FluidSolidSource = solidsourceEnum.solidsourceNone Then
                    .FluidSolidSource = solidsourceEnum.solidsourceDatabase
                End If
            End If

            ' Runs before any option button below is set, so the Select Case works on a frame that
            ' ClearOptions has already processed.
            Call Common.ClearOptions(FRM_SolidProps)

            ' A source outside these three cases leaves the controls as ClearOptions left them,
            ' and only the closing ToggleHighlightTwice call still runs.
            Select Case .FluidSolidSource
                Case solidsourceEnum.solidsourceNone
                    OPT_SolidSource_NoSolids.Checked = True
                    CMB_VSMCalcMethod.SelectedIndex = 0

                Case solidsourceEnum.solidsourceUser
                    Solid = .FluidSolid

                    OPT_SolidSource_User.Checked = True
                    ' Density is evaluated at the caller's temperature; a zero or negative result
                    ' leaves the text box unchanged rather than showing it.
                    temp = Solid.GetDensityValue(TemperatureDegC)
                    If temp > 0 Then TXT_SolidDensity.Text = ToSTR(temp)

                    Changed = Change_ComboBox_ListIndex(CMB_SolidDensityUnits, Solid.DensityUnits)
                    If Solid.d50 > 0 Then TXT_SolidD50.Text = ToSTR(Solid.d50)
                    If Solid.d85 > 0 Then TXT_SolidD85.Text = ToSTR(Solid.d85)
                    ' D50 and D85 share one stored unit, so both unit combos are set from
                    ' d50d85Units.
                    Changed = Change_ComboBox_ListIndex(CMB_SolidD50Units, Solid.d50d85Units)
                    Changed = Change_ComboBox_ListIndex(CMB_SolidD85Units, Solid.d50d85Units)
                    temp = Solid.GetBulkModulusValue(TemperatureDegC)
                    If temp > 0 Then TXT_SolidBulkModulus.Text = ToSTR(temp)
                    Changed = Change_ComboBox_ListIndex(CMB_SolidBulkModulusUnits, Solid.BulkModulusUnits)
                    ' The sign of VoVs selects the parameter: for example VoVs = 3 checks Xi and
                    ' shows 3, VoVs = -2.5 checks K and shows 2.5. Zero checks neither option and
                    ' empties the box.
                    If Solid.VoVs > 0 Then
                        OPT_TermVelParam_Xi.Checked = True
                        TXT_SolidTermVelParam.Text = ToSTR(Solid.VoVs)
                    ElseIf Solid.VoVs < 0 Then
                        OPT_TermVelParam_K.Checked = True
                        TXT_SolidTermVelParam.Text = ToSTR(Math.Abs(Solid.VoVs))
                    Else
                        TXT_SolidTermVelParam.Text = ""
                    End If
                    ' Cleared first so that only the last branch, which holds an actual exponent,
                    ' shows a number.
                    TXT_SolidM.Text = ""
                    ' Three bands of MExponent: below the GetSpecialOutputFlags(0, True) result
                    ' checks User with an empty box; otherwise below -0.5 checks Calculated;
                    ' anything else is shown as a user value. Assuming it is not below the flag
                    ' value, -0.7 checks Calculated while 1.7 shows 1.7.
                    If Solid.MExponent < GetSpecialOutputFlags(0, True) Then
                        OPT_SolidMCalc_User.Checked = True
                    ElseIf Solid.MExponent < -0.5 Then
                        OPT_SolidMCalc_Calculated.Checked = True
                    Else
                        OPT_SolidMCalc_User.Checked = True
                        TXT_SolidM.Text = ToSTR(Solid.MExponent)
                    End If
                    ' Only a flag of exactly 1 fills the form-level raw data via CopyMeFrom; any
                    ' other value just marks it unused, leaving mvarLocalSlurryMRawData as it was.
                    If Solid.MRawDataUsed = 1 Then
                        LocalSlurryMRawDataUsed = 1
                        mvarLocalSlurryMRawData.CopyMeFrom(Solid.MRawData)
                    Else
                        LocalSlurryMRawDataUsed = 0
                    End If
                    ' Clears only the local variable; the fluid keeps its FluidSolid.
                    Solid = Nothing
                    ' A negative index from AFTListGetIndex means the stored type is not in the
                    ' list, and the current selection is kept.
                    index = CMB_SlurryConcType.AFTListGetIndex(.SolidConcentrationType)
                    If index > -1 Then CMB_SlurryConcType.SelectedIndex = index
                    If .SolidConcentration > 0 Then TXT_SolidAmount.Text = ToSTR(.SolidConcentration)
                    ' For a solids ratio no stored units are applied; the units combo only gets a
                    ' BindStart/BindEnd pair.
                    If .SolidConcentrationType = CFluid.conctypeEnum.conctypeSolidsRatio Then
                        CMB_SolidConcentrationUnits.BindStart()
                        CMB_SolidConcentrationUnits.BindEnd()
                    Else
                        Changed = Change_ComboBox_ListIndex(CMB_SolidConcentrationUnits, .SolidConcentrationUnits)
                    End If
                    ' In simple slurry form mode the override goes to the simple viscosity box,
                    ' otherwise to the advanced one.
                    If .OverrideViscosity Then
                        If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Then
                            CHK_SlurryViscosityOverride.CheckState = CheckState.Checked
                            Changed = Change_ComboBox_ListIndex(CMB_SlurryViscosityUnits, .NewViscosityUnits)
                            TXT_SlurryViscosity.Text = ToSTR(.NewViscosity)
                            Call EnableTextBox(TXT_SlurryViscosity, True)
                            Call ChangeTextBoxEditing(True, TXT_SlurryViscosity)
                        Else
                            CHK_ViscosityOverrideAdv.CheckState = CheckState.Checked
                            Changed = Change_ComboBox_ListIndex(CMB_ViscosityUnits, .NewViscosityUnits)
                            TXT_SlurryViscosityAdv.Text = ToSTR(.NewViscosity)
                            Call EnableTextBox(TXT_SlurryViscosityAdv, True)
                            Call ChangeTextBoxEditing(True, TXT_SlurryViscosityAdv)
                        End If
                    End If
                    ' Maps VsmValue to a method index: positive with known units gives 2 and shows
                    ' the value; below -1.5 gives 1; all else gives 0. For example -1, the value
                    ' ResetSolidsObjInfo stores, gives 0, while -2 gives 1. A positive value with
                    ' unknown units also falls to 0.
                    If (.VsmValue > 0) And (UnitsExist(.VsmUnits)) Then
                        CMB_VSMCalcMethod.SelectedIndex = 2
                        TXT_VsmValue.Text = .VsmValue
                        Changed = Change_ComboBox_ListIndex(CMB_VsmUnits, .VsmUnits)
                    ElseIf .VsmValue < -1.5 Then
                        CMB_VSMCalcMethod.SelectedIndex = 1
                    Else
                        CMB_VSMCalcMethod.SelectedIndex = 0
                    End If
                    ' The handler is invoked directly so its work is done for the index just set.
                    Call CMB_VSMCalcMethod_Click(CMB_VSMCalcMethod, New System.EventArgs)
                    ' Mu_s is shown only under the minimal calculation method, BedCb only
                    ' otherwise; the other box keeps its earlier text.
                    If OPT_SlurryCalcMethod_Minimal.Checked Then
                        If .Mu_s > 0 Then
                            TXT_Mus.Text = ToSTR(.Mu_s)
                        Else
                            TXT_Mus.Text = ""
                        End If
                    End If
                    If Not OPT_SlurryCalcMethod_Minimal.Checked Then
                        If .BedCb > 0 Then
                            TXT_BedCb.Text = ToSTR(.BedCb)
                            Changed = Change_ComboBox_ListIndex(CMB_BedCbUnits, .BedCbUnits)
                        Else
                            TXT_BedCb.Text = ""
                        End If
                    End If

                Case solidsourceEnum.solidsourceDatabase
                    ' Inside this block the leading dot refers to the fluid's solid; after End
                    ' With it refers to CurrentFluidObj again.
                    With .FluidSolid

                        OPT_SolidSource_Database.Checked = True

                        ' The stored name is passed through AddFluidComma before being matched
                        ' against the combo list.
                        TempStr = AddFluidComma(.SolidName, True)
                        Changed = Change_ComboBox_ListIndex(CMB_SolidName, TempStr)
                        ' Changed is False when no list entry matched. The user is warned and
                        ' switched to the user source option, and the rest of the solid's values
                        ' are still loaded into the controls.
                        If Not (Changed) Then
                            Call MsgBox("The solids data '" & TempStr & "' was not found in the database.", MsgBoxStyle.Exclamation, AFTAppName)
                            OPT_SolidSource_User.Checked = True
                        End If

                        ' A nonzero flag shows the stored override value and units and enables
                        ' their editing. Otherwise the database value is evaluated at the caller's
                        ' temperature with the solid's own units.
                        If (.OverrideDensityFlag <> 0) Then
                            CHK_SolidDensityOverride.CheckState = CheckState.Checked
                            TXT_SolidDensity.Text = ToSTR(.OverrideDensityValue)
                            Changed = Change_ComboBox_ListIndex(CMB_SolidDensityUnits, .OverrideDensityUnits)
                            Call EnableTextBox(TXT_SolidDensity, True)
                            Call ChangeTextBoxEditing(True, TXT_SolidDensity)
                            CMB_SolidDensityUnits.Enabled = True
                        Else
                            CHK_SolidDensityOverride.CheckState = CheckState.Unchecked
                            TXT_SolidDensity.Text = ToSTR(.GetDensityValue(TemperatureDegC))
                            Changed = Change_ComboBox_ListIndex(CMB_SolidDensityUnits, .DensityUnits)
                        End If

                        ' The D50 value shown is the same either way; the flag only picks which
                        ' unit field applies and whether the box is made editable.
                        If (.OverrideD50 <> 0) Then
                            CHK_SolidD50Override.CheckState = CheckState.Checked
                            If .d50 > 0 Then TXT_SolidD50.Text = ToSTR(.d50)
                            Changed = Change_ComboBox_ListIndex(CMB_SolidD50Units, .OverrideD50Units)
                            Call EnableTextBox(TXT_SolidD50, True)
                            Call ChangeTextBoxEditing(True, TXT_SolidD50)
                            CMB_SolidD50Units.Enabled = True
                        Else
                            CHK_SolidD50Override.CheckState = CheckState.Unchecked
                            If .d50 > 0 Then TXT_SolidD50.Text = ToSTR(.d50)
                            Changed = Change_ComboBox_ListIndex(CMB_SolidD50Units, .d50d85Units)
                        End If

                        ' Same pattern as D50: the flag picks OverrideD85Units or the shared
                        ' d50d85Units and controls editing.
                        If (.OverrideD85 <> 0) Then
                            CHK_SolidD85Override.CheckState = CheckState.Checked
                            If .d85 > 0 Then TXT_SolidD85.Text = ToSTR(.d85)
                            Changed = Change_ComboBox_ListIndex(CMB_SolidD85Units, .OverrideD85Units)
                            Call EnableTextBox(TXT_SolidD85, True)
                            Call ChangeTextBoxEditing(True, TXT_SolidD85)
                            CMB_SolidD85Units.Enabled = True
                        Else
                            CHK_SolidD85Override.CheckState = CheckState.Unchecked
                            If .d85 > 0 Then TXT_SolidD85.Text = ToSTR(.d85)
                            Changed = Change_ComboBox_ListIndex(CMB_SolidD85Units, .d50d85Units)
                        End If

                        ' Like density: the override value, or the bulk modulus evaluated at the
                        ' caller's temperature.
                        If (.OverrideBulkModulusFlag <> 0) Then
                            CHK_SolidBulkModulusOverride.CheckState = CheckState.Checked
                            TXT_SolidBulkModulus.Text = ToSTR(.OverrideBulkModulusValue)
                            Changed = Change_ComboBox_ListIndex(CMB_SolidBulkModulusUnits, .OverrideBulkModulusUnits)
                            Call EnableTextBox(TXT_SolidBulkModulus, True)
                            Call ChangeTextBoxEditing(True, TXT_SolidBulkModulus)
                            CMB_SolidBulkModulusUnits.Enabled = True
                        Else
                            CHK_SolidBulkModulusOverride.CheckState = CheckState.Unchecked
                            TXT_SolidBulkModulus.Text = ToSTR(.GetBulkModulusValue(TemperatureDegC))
                            Changed = Change_ComboBox_ListIndex(CMB_SolidBulkModulusUnits, .BulkModulusUnits)
                        End If

                        ' Both options are unchecked and enabled before one is picked. Unlike the
                        ' user-defined branch, a VoVs of zero here checks K and shows 0, since
                        ' only a positive value selects Xi.
                        If (.OverrideVoVs <> 0) Then
                            OPT_TermVelParam_K.Checked = False
                            OPT_TermVelParam_K.Enabled = True
                            OPT_TermVelParam_Xi.Checked = False
                            OPT_TermVelParam_Xi.Enabled = True
                            CHK_SolidTermVelParamOverride.CheckState = CheckState.Checked
                            If .VoVs > 0 Then
                                OPT_TermVelParam_Xi.Checked = True
                            Else
                                OPT_TermVelParam_K.Checked = True
                            End If
                            TXT_SolidTermVelParam.Text = ToSTR(System.Math.Abs(.VoVs))
                            Call EnableTextBox(TXT_SolidTermVelParam, True)
                            Call ChangeTextBoxEditing(True, TXT_SolidTermVelParam)
                        Else
                            CHK_SolidTermVelParamOverride.CheckState = CheckState.Unchecked
                            If .VoVs > 0 Then
                                OPT_TermVelParam_Xi.Checked = True
                            Else
                                OPT_TermVelParam_K.Checked = True
                            End If
                            TXT_SolidTermVelParam.Text = ToSTR(System.Math.Abs(.VoVs))
                        End If
                        ' Cleared so only the user-value band shows an exponent; both sides of the
                        ' override test apply the same three bands as the user-defined branch.
                        TXT_SolidM.Text = ""
                        ' A nonzero override additionally unchecks and enables both M options
                        ' before the band check picks one.
                        If (.OverrideMExponent <> 0) Then
                            OPT_SolidMCalc_User.Checked = False
                            OPT_SolidMCalc_User.Enabled = True
                            OPT_SolidMCalc_Calculated.Checked = False
                            OPT_SolidMCalc_Calculated.Enabled = True
                            CHK_SolidMOverride.CheckState = CheckState.Checked
                            If .MExponent < GetSpecialOutputFlags(0, True) Then
                                OPT_SolidMCalc_User.Checked = True
                            ElseIf .MExponent < -0.5 Then
                                OPT_SolidMCalc_Calculated.Checked = True
                            Else
                                OPT_SolidMCalc_User.Checked = True
                                TXT_SolidM.Text = ToSTR(.MExponent)
                            End If
                        Else
                            CHK_SolidMOverride.CheckState = CheckState.Unchecked
                            If .MExponent < GetSpecialOutputFlags(0, True) Then
                                OPT_SolidMCalc_User.Checked = True
                            ElseIf .MExponent < -0.5 Then
                                OPT_SolidMCalc_Calculated.Checked = True
                            Else
                                OPT_SolidMCalc_User.Checked = True
                                TXT_SolidM.Text = ToSTR(.MExponent)
                            End If
                        End If

                        ' Same rule as the user-defined branch: only a flag of 1 fills the
                        ' form-level raw data.
                        If .MRawDataUsed = 1 Then
                            LocalSlurryMRawDataUsed = 1
                            mvarLocalSlurryMRawData.CopyMeFrom(.MRawData)
                        Else
                            LocalSlurryMRawDataUsed = 0
                        End If

                    End With

                    ' This is true only when OverrideViscosity is set. Unlike the user-defined
                    ' branch, the simple viscosity box is also used when SlurryMode() is Jalbelia,
                    ' not just in the simple slurry form mode.
                    If Not CurrentFluidObj.OverrideViscosity = False Then
                        If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Or SlurryMode() = slurrymodeEnum.slurrymodeJalbelia Then
                            CHK_SlurryViscosityOverride.CheckState = CheckState.Checked
                            Changed = Change_ComboBox_ListIndex(CMB_SlurryViscosityUnits, CurrentFluidObj.NewViscosityUnits)
                            TXT_SlurryViscosity.Text = ToSTR(CurrentFluidObj.NewViscosity)
                            Call EnableTextBox(TXT_SlurryViscosity, True)
                            Call ChangeTextBoxEditing(True, TXT_SlurryViscosity)
                        Else
                            CHK_ViscosityOverrideAdv.CheckState = CheckState.Checked
                            Changed = Change_ComboBox_ListIndex(CMB_ViscosityUnits, CurrentFluidObj.NewViscosityUnits)
                            TXT_SlurryViscosityAdv.Text = ToSTR(CurrentFluidObj.NewViscosity)
                            Call EnableTextBox(TXT_SlurryViscosityAdv, True)
                            Call ChangeTextBoxEditing(True, TXT_SlurryViscosityAdv)
                        End If
                    End If
                    ' SolidConcentrationType here is read from CurrentFluidObj, because the inner
                    ' With block has ended.
                    index = CMB_SlurryConcType.AFTListGetIndex(.SolidConcentrationType)
                    If index > -1 Then
                        CMB_SlurryConcType.SelectedIndex = index
                    End If

                    If CurrentFluidObj.SolidConcentration > 0 Then
                        TXT_SolidAmount.Text = ToSTR(CurrentFluidObj.SolidConcentration)
                    End If

                    ' As in the user-defined branch, a solids ratio gets only a BindStart/BindEnd
                    ' pair on the units combo.
                    If CurrentFluidObj.SolidConcentrationType = CFluid.conctypeEnum.conctypeSolidsRatio Then
                        CMB_SolidConcentrationUnits.BindStart()
                        CMB_SolidConcentrationUnits.BindEnd()
                    Else
                        Changed = Change_ComboBox_ListIndex(CMB_SolidConcentrationUnits, CurrentFluidObj.SolidConcentrationUnits)
                    End If

                    ' Same VsmValue-to-index mapping as the user-defined branch, followed by the
                    ' same direct handler call.
                    If (CurrentFluidObj.VsmValue > 0) And (UnitsExist(CurrentFluidObj.VsmUnits)) Then
                        CMB_VSMCalcMethod.SelectedIndex = 2
                        TXT_VsmValue.Text = CurrentFluidObj.VsmValue
                        Changed = Change_ComboBox_ListIndex(CMB_VsmUnits, CurrentFluidObj.VsmUnits)
                    ElseIf CurrentFluidObj.VsmValue < -1.5 Then
                        CMB_VSMCalcMethod.SelectedIndex = 1
                    Else
                        CMB_VSMCalcMethod.SelectedIndex = 0
                    End If
                    Call CMB_VSMCalcMethod_Click(CMB_VSMCalcMethod, New System.EventArgs)
                    If OPT_SlurryCalcMethod_Minimal.Checked Then
                        If CurrentFluidObj.Mu_s > 0 Then
                            TXT_Mus.Text = ToSTR(CurrentFluidObj.Mu_s)
                        Else
                            TXT_Mus.Text = ""
                        End If
                    End If
                    If Not OPT_SlurryCalcMethod_Minimal.Checked Then
                        If CurrentFluidObj.BedCb > 0 Then
                            TXT_BedCb.Text = ToSTR(CurrentFluidObj.BedCb)
                            Changed = Change_ComboBox_ListIndex(CMB_BedCbUnits, CurrentFluidObj.BedCbUnits)
                        Else
                            TXT_BedCb.Text = ""
                        End If
                    End If


            End Select
        End With

        ' Runs after every source case, including None.
        Call ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Returns the fluid to a no-solids state. NumSolidsAdded = 0 makes the next LoadSolidInfo
    ''' force the source to None. VsmValue = -1 lies between 0 and -1.5, so the method combo falls
    ''' back to index 0.
    ''' </summary>
    Private Sub ResetSolidsObjInfo()

        With CurrentFluidObj
            .NumSolidsAdded = 0
            ' Only solid slot 0 is reset; NumSolidsAdded was set to zero just before.
            Call .ResetSolidObj(0)
            .SolidConcentration = 0
            .SolidConcentrationUnits = "None"

            .OverrideViscosity = False
            .NewViscosityUnits = "None"

            .OverrideSolidDensity = False
            .OverrideD50 = False
            .OverrideD85 = False
            .OverrideSolidBulkModulus = False
            .OverrideVoVs = False
            .OverrideMExponent = False

            .VsmValue = -1
            .VsmUnits = "None"
            .Mu_s = 0
            .BedCb = 0
        End With

    End Sub

    ''' <summary>
    ''' Creates CurrentFluidObj when absent, then turns it into the fixed database water fluid used
    ''' for simple slurries and shows its valid temperature range. Earlier fluid settings are
    ''' overwritten only in the fields set here and by SetUpCustomFluidData.
    ''' </summary>
    Private Sub SetupSimpleFluidObj()

        If CurrentFluidObj Is Nothing Then
            CurrentFluidObj = New CFluid
        End If

        Dim index As Integer
        Dim MinT, MaxT As Single

        With CurrentFluidObj

            .FluidType = FluidTypeEnum.Fluid_Database
            .FluidName = "Water at 1 atm"
            .FluidNameAlias = "Water slurry"

            ' The parentheses make VB pass the fluid name as a temporary value, so the call cannot
            ' reassign FluidName through that argument. The returned index is not read afterwards.
            Call SetUpCustomFluidData((CurrentFluidObj.FluidName), CurrentFluidObj, 0, index)
            TXT_SlurryAlias.Text = .FluidNameAlias

            ' The range limits are converted from the fluid's own temperature units to the
            ' preferred units before being shown.
            MinT = ConvertTemperature(.MinTemp, .TemperatureUnits, ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
            MaxT = ConvertTemperature(.MaxTemp, .TemperatureUnits, ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
            ' The # pattern shows no digit for a zero value, so a minimum within 0.05 of zero,
            ' such as -0.03 or 0.02, is written as the literal 0.0. A minimum of 10.25 prints as
            ' 10.25.
            If Math.Abs(MinT) > 0.05 Then
                LBL_SimpleTempRange.Text = "Range: " & Format(MinT, "#####.##").Trim & " to " & Format(MaxT, "#####.##").Trim & " " & ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
            Else
                LBL_SimpleTempRange.Text = "Range: 0.0 to " & Format(MaxT, "#####.##").Trim & " " & ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE)
            End If

        End With

    End Sub

    ''' <summary>
    ''' Turns the fluid into an unspecified, editable fluid named after the first tree node, removes
    ''' its mixtures, and stores the six Bayer text box values.
    ''' </summary>
    Private Sub SaveBayerUserSpecifiedFluid()

        ' Only in EXE_Mode is a failing step skipped, for example CSng on non-numeric text, so the
        ' remaining assignments still run. Otherwise the error leaves the method at that line, and
        ' earlier fields are already changed.
        If EXE_Mode Then
            On Error Resume Next
        End If

        With CurrentFluidObj

            .FluidName = TVW_ProjectFluids.Nodes(0).Text
            .FluidType = FluidTypeEnum.Unspecified_Fluid
            .FluidNameAlias = .FluidName
            .DBSourceNum = 0
            .FluidReadOnly = False

            ' Mixtures are cleared before the Bayer values are set, so the fluid holds only the
            ' values entered here.
            .ClearAllMixtures()

            .BayerTA = CSng(TXT_BayerTA.Text)
            .BayerTC = CSng(TXT_BayerTC.Text)
            .BayerA = CSng(TXT_BayerA.Text)
            .BayerCl = CSng(TXT_BayerCl.Text)
            .BayerSO4 = CSng(TXT_BayerSO4.Text)
            .BayerTOC = CSng(TXT_BayerTOC.Text)

        End With


    End Sub

    ''' <summary>
    ''' Enables or disables both HT property-variation options. The conditions are tested in order
    ''' and the first match wins, so the final Else enables them only when none applies. It reads
    ''' the Variable option's Enabled state, so that must be set before this runs.
    ''' </summary>
    Private Sub SetHTOption()
        If (HTModel(CurrentFluidObj) = 0 And GetFluidTypeFromForm() <= FluidTypeEnum.Fluid_Database) Then
            OPT_PropertyVariation_HT.Enabled = False
            OPT_PropertyVariation_HTMultFluid.Enabled = False
        ElseIf ((GetOption(FRM_TorneviaPhase, -1) = CP_GAS) And (OPT_Database_Tornevia.Checked Or OPT_Database_ASMESteam.Checked)) Then
            OPT_PropertyVariation_HT.Enabled = False
            OPT_PropertyVariation_HTMultFluid.Enabled = False
            If OPT_PropertyVariation_HT.Checked = True Or OPT_PropertyVariation_HTMultFluid.Checked = True Then
                OPT_PropertyVariation_Constant.Checked = True
            End If
        ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            OPT_PropertyVariation_HT.Enabled = False
            OPT_PropertyVariation_HTMultFluid.Enabled = False
        ElseIf OPT_PropertyVariation_Variable.Enabled = False Then
            OPT_PropertyVariation_HT.Enabled = False
            OPT_PropertyVariation_HTMultFluid.Enabled = False
        Else
            OPT_PropertyVariation_HT.Enabled = True
            OPT_PropertyVariation_HTMultFluid.Enabled = True
        End If

    End Sub

#End Region

End Class
