' Drives the fluid-properties dialog's database choices, the labelling of the
' temperature/concentration input, unit conversion of the viscosity-model constants, the
' correction-factor options and the pipe-group variant of the form. Each database option handler
' acts only when its button becomes checked. It resets the solids and slurry frames and asks
' before discarding a multi-node mixture. It then lays out the controls, clears and reloads the
' fluid lists, and records LastDatabaseChoice last. ShowGroupFluid must run in order: save
' COMPDATA.SystemData, initialise the form, pick CurrentFluidObj, overwrite the system data with
' the pipe's values, then call Load_SystemData. The helpers share CurrentFluidObj, LoadFlag and
' mvarFormUsageType.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports C1.Win.C1FlexGrid
Partial Friend Class SystemPropertiesForm_Fathom
	Inherits System.Windows.Forms.Form
	
	'------------------------------------------------------------------------------------------------
	' Forces the text box to display temperature and label the text box with the appropriate unit.

    Private Sub SetupIndependentType()

        ' Holds the unit text shown before the unit list is reloaded, so the user's earlier unit
        ' can be reselected afterwards.
        Dim CmbTempUnitsChan As String

        ' Slurry case: user-specified density with Composition or Concentration as the independent
        ' variable. VB's And/Or evaluate every operand, so CurrentFluidObj must not be Nothing
        ' when this runs.
        If GetFluidTypeFromForm() = CFluid.DENSITYSOURCEEnum.densitysourceUserSpecifiedDensity And (CurrentFluidObj.IndependentVariableType = CodeBase.clsIndepPropForm.independentVariableEnum.Composition Or CurrentFluidObj.IndependentVariableType = clsIndepPropForm.independentVariableEnum.Concentration) Then  'slurry
            LBL_Temperature.Text = "Solids Concen&tration:" 'Unlike VB, the &, when without a space in front of it, is interpreted as a shortcut.
            LBL_Temperature.Top = 40

            ' Replaces the unit list with the single entry "Percent" and selects it, so in this
            ' branch the field is read as a concentration percentage rather than a temperature.
            With CMB_TemperatureUnits
                .BindStart()
                .AFTListAdd("Percent", -1)
                .BindEnd()
                .SelectedIndex = 0
            End With

            ' Both heat-transfer property-variation options are switched off only in this slurry
            ' branch; the other branch leaves them to SetHTOption.
            OPT_PropertyVariation_HT.Enabled = False
            OPT_PropertyVariation_HTMultFluid.Enabled = False
        Else
            ' The Top value depends on the database, so the label lines up with the other labels
            ' for the list depth shown (21 for Bayer liquor, 45 otherwise).
            LBL_Temperature.Text = "&Temperature:" 'Unlike VB, the &, when without a space in front of it, is interpreted as a shortcut.
            If OPT_Database_BayerLiquor.Checked Then ' Make it line up with other labels based on depth of its list, the default and its tab's choice with extended output group open
                LBL_Temperature.Top = 21
            Else
                LBL_Temperature.Top = 45
            End If
            ' Captured before Load_Temperature_Units refills the combo, because the refill can
            ' change or clear the current text.
            CmbTempUnitsChan = CMB_TemperatureUnits.Text
            UNITS.Load_Temperature_Units(CMB_TemperatureUnits)
            ' With no earlier text, the selection is left to whatever the unit loader set;
            ' otherwise the old unit is looked up in the new list.
            If CmbTempUnitsChan <> vbNullString Then
                CMB_TemperatureUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_TemperatureUnits, CmbTempUnitsChan, False, False)
            End If
            SetHTOption() 'Dont want to mess with OPT_PropertyVariation_HT and OPT_PropertyVariation_HTMultFluid
        End If

        ' The Tag is written after either branch, so it always reflects the independent variable
        ' type that the label and units were just set up for.
        CMB_TemperatureUnits.Tag = ToSTR(CurrentFluidObj.IndependentVariableType)

    End Sub

    'UPGRADE_WARNING: Event TXT_VaporPressure.MouseUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub TXT_VaporPressure_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_VaporPressure.MouseUp
        ' Only when a database is chosen is the selection cleared on mouse-up, so clicking the
        ' field leaves no highlighted text; under the Unspecified option the normal selection
        ' behaviour is kept.
        If OPT_Database_Unspecified.Checked = False Then
            TXT_VaporPressure.SelectionLength = 0
        End If
    End Sub

    'UPGRADE_WARNING: Event TXT_Viscosity.MouseUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub TXT_Viscosity_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_Viscosity.MouseUp
        ' Same rule as the vapour pressure field: the selection is cleared on mouse-up unless the
        ' Unspecified database is chosen.
        If OPT_Database_Unspecified.Checked = False Then
            TXT_Viscosity.SelectionLength = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when all three tests pass: the density source is Tornevia, the project
    ''' tree has exactly one node, and the IR of the selected node lies in 600..755 inclusive. For
    ''' example, an IR of 600 or 755 passes, but 599 or 756 fails. The function also forces the
    ''' phase controls.
    ''' </summary>
    Private Function IsLDBFluid() As Boolean
        ' determine if the selected fluid is a loading/moisture fluid
        ' (it is assumed that if the current tree node is a child node, the check has already been made,
        '  for efficiency. This will be true during scan of the treeview when currentfluidobj is changing)

        Dim LDBFluid As Boolean

        ' Tests run cheapest first. The IR lookup is reached only after the density source and the
        ' single-node checks pass, and it reads SelectedNode.Tag, so a node must be selected by
        ' then.
        If GetFluidTypeFromForm() <> CFluid.DENSITYSOURCEEnum.densitysourceTorneviaDensity Then  'Fluid
            LDBFluid = False
        ElseIf TVW_ProjectFluids.Nodes.Count <> 1 Then
            LDBFluid = False
        ElseIf FLUID.SysPropGetIR(CStr(TVW_ProjectFluids.SelectedNode.Tag)) < 600 Or FLUID.SysPropGetIR(CStr(TVW_ProjectFluids.SelectedNode.Tag)) > 755 Then
            LDBFluid = False
        Else
            LDBFluid = True
        End If

        ' The return value is set before the phase controls change, but both happen on every call,
        ' so calling this for a query alone still alters the form.
        IsLDBFluid = LDBFluid

        'If it is such a fluid force it to be liquid phase (i.e. saturated)
        If LDBFluid Then
            ' A matching fluid is pinned to the liquid phase with the gas option disabled; any
            ' other fluid re-enables gas but leaves the current phase choice alone.
            OPT_Phase_Liquid.Checked = True
            OPT_Phase_Gas.Enabled = False
        Else
            OPT_Phase_Gas.Enabled = True
        End If

    End Function

    ''' <summary>
    ''' Returns False when no fluid object exists. It returns True only for user-specified density
    ''' with Concentration, a narrower test than SetupIndependentType's slurry check, which also
    ''' accepts Composition.
    ''' </summary>
    Private Function FluidIsBingham() As Boolean

        FluidIsBingham = False
        If CurrentFluidObj Is Nothing Then Exit Function
        If GetFluidTypeFromForm() = CFluid.DENSITYSOURCEEnum.densitysourceUserSpecifiedDensity And CurrentFluidObj.IndependentVariableType = clsIndepPropForm.independentVariableEnum.Concentration Then
            FluidIsBingham = True
        End If
    End Function

    ''' <summary>
    ''' Maps the option index to an explanatory note: 0 gives an empty string, and 1 to 3 give
    ''' pipe-variable, heat-transfer or multi-fluid notes. Any other index matches no Case and
    ''' returns the String default, Nothing. Index is passed ByRef but is never changed here.
    ''' </summary>
    Private Function GetVariablePropertyNote(ByRef Index As Integer) As String

        ' Assume there is now only one OPT to access this function, SampleOption(1).Tag
        ' from either the SystemProps form or the SystemDefault form. 1 = 'Pipe variable props'

        Select Case Index ' Index is actually stored as the Tag of the option button in the VB6 code
            Case 0
                GetVariablePropertyNote = ""
            Case 1
                GetVariablePropertyNote = "Note: For Variable Property modeling, the above properties are the defaults."
                GetVariablePropertyNote = GetVariablePropertyNote & " The actual properties used in each pipe depend on user input in each Pipe Properties window."
            Case 2
                ' The wording for index 2 depends on ComplexityLevel: 100 or more gives the
                ' general heat-transfer note, and anything lower names single-fluid heat transfer.
                If GlobalMod.ComplexityLevel >= 100 Then
                    GetVariablePropertyNote = "Note: For Heat Transfer modeling, the above properties are the defaults."
                    GetVariablePropertyNote = GetVariablePropertyNote & " The actual properties used in each pipe depend on user input and the final hydraulic and thermal solution."
                Else
                    GetVariablePropertyNote = "Note: For Single Fluid Heat Transfer modeling, the above properties are the defaults."
                    GetVariablePropertyNote = GetVariablePropertyNote & " The actual properties used in each pipe depend on user input and the final hydraulic and thermal solution."
                End If

            Case 3
                GetVariablePropertyNote = "Note: For Heat Transfer modeling with multiple fluids, the above fluid and its properties are merely defaults."
                GetVariablePropertyNote = GetVariablePropertyNote & " The specific fluid used in each pipe is specified in the Group Manager"
                GetVariablePropertyNote = GetVariablePropertyNote & " and the property values used in each pipe further depend on user input and the final hydraulic and thermal solution."
        End Select

    End Function

    ''' <summary>
    ''' Sets the form up to show the fluid of one pipe group. The order matters: the global system
    ''' data is saved first, because later steps overwrite it with the pipe's own values.
    ''' </summary>
    Friend Sub ShowGroupFluid(ByRef FormPipeObj As CPipe)

        ' Save the system data set for return to calling window
        mvarFormUsageType = formtypeGroupFluid
        ' This saved copy lets the caller's system data be restored after the pipe values below
        ' replace it.
        SaveSystemData.CopyMeFrom(COMPDATA.SystemData)
        CurrentFluidObj = Nothing
        ' A fresh fluid object is needed for the else branch below, which fills this object rather
        ' than replacing it.
        CurrentFluidObj = New CFluid
        LocalPipeObj = FormPipeObj

        ' Initialisation runs before the fluid lookup, so the form's controls exist before
        ' CurrentFluidObj is chosen and displayed.
        Call InitializeSysPropsForm()

        ' Only an index above 1 reuses the project fluid object directly. A result of 1, 0 or a
        ' negative index (no match) falls back to entry 1, whose data is loaded into the fresh
        ' object.
        PipeFluidObjectIndex = FLUID.FindProjectFluidIndex(SaveSystemData, LocalPipeObj.FluidName, LocalPipeObj.FluidType, 0)
        'UPGRADE_WARNING: Couldn't resolve default property of object CurrentFluidObj. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If PipeFluidObjectIndex > 1 Then
            CurrentFluidObj = COMPDATA.SystemData.ProjectFluid(PipeFluidObjectIndex)
        Else
            PipeFluidObjectIndex = 1
            CurrentFluidObj.CopyMeFromFluidData(COMPDATA.SystemData.ProjectFluid(PipeFluidObjectIndex), False, False)
        End If

        ' Setup screen display with relevant fluid and property values
        COMPDATA.SystemData.Temperature = LocalPipeObj.FluidTemperature
        ' Each value is paired with its units, so the displayed number and unit always come from
        ' the same pipe field set.
        COMPDATA.SystemData.TemperatureUnits = LocalPipeObj.FluidTemperatureUnits
        COMPDATA.SystemData.Pressure = LocalPipeObj.FluidPressure
        COMPDATA.SystemData.PressureUnits = LocalPipeObj.FluidPressureUnits
        COMPDATA.SystemData.Density = LocalPipeObj.FluidDensity
        COMPDATA.SystemData.DensityUnits = LocalPipeObj.FluidDensityUnits
        COMPDATA.SystemData.Viscosity = LocalPipeObj.FluidViscosity
        COMPDATA.SystemData.ViscosityUnits = LocalPipeObj.FluidViscosityUnits
        COMPDATA.SystemData.VaporPressure = LocalPipeObj.FluidVaporPressure
        COMPDATA.SystemData.VaporPressureUnits = LocalPipeObj.FluidVaporPressureUnits

        ' Only a database-density fluid selects the standard database option here; other density
        ' sources keep the option state set during initialisation.
        If GetFluidTypeFromForm() = CFluid.DENSITYSOURCEEnum.densitysourceDatabaseDensity Then
            OPT_Database_AFTStandard.Checked = True
        End If

        ' Parent-copy, viscosity-model and system-data tabs are hidden, and the Unspecified
        ' database is disabled, leaving only the fluid choice and its state for the group.
        BTN_SameAsParent.Visible = False

        SSTab_ViscosityModel.TabVisible = False

        SSTab_SystemData.TabVisible = False

        OPT_Database_Unspecified.Enabled = False

        Me.Text = "Pipe Fluid Properties"
        LBL_ProjectFluids.Text = "Fluid in &Current Group"

        'remove extra vertical spacing
        FRM_Constant.Height = 210

        ' Runs last so the controls show the pipe values just copied into COMPDATA.SystemData
        ' rather than the saved system values.
        Call Load_SystemData()

    End Sub

    'Secondary dimension factor for Bingham ----------------------------------------------------------
    'UPGRADE_WARNING: Event CMB_ViscModelUnits_K.SelectedIndexChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub CMB_ViscModelUnits_K_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ViscModelUnits_K.SelectedIndexChanged
        ' Converts the K value in the text box when its unit changes. The old unit is taken from
        ' the combo's Tag and the new one from its Text, and the value is multiplied by the
        ' viscosity conversion factor. For example, with a factor of 10, a K of 2.5 becomes 25.
        Dim viscModKNew, viscModKOld As Single
        Dim oldUnitStr As String
        Dim viscModelValue As Object

        ' For a Bingham fluid the value is converted whenever the old unit is known and the new
        ' text is non-empty, even if the value is zero or negative.
        If FluidIsBingham() Then
            viscModKOld = CSingle(TXT_ViscModelValue_K.Text, False, False)
            oldUnitStr = CMB_ViscModelUnits_K.Tag

            ' The Tag is empty before the first change, so the first selection after loading
            ' converts nothing and only records the unit.
            If UnitsExist(oldUnitStr) And CMB_ViscModelUnits_K.Text.Length > 0 Then
                viscModKNew = viscModKOld * UNITS.GetConversionFactor(UNIT_TYPE_VISCOSITY, oldUnitStr, CMB_ViscModelUnits_K.Text)
                TXT_ViscModelValue_K.Text = ToSTR(viscModKNew)
            End If
        ElseIf OPT_NSLConstantCalculation_Rheological.Checked Then
            viscModelValue = CMB_ViscModel.SelectedItem.Value
            If viscModelValue = viscModelConsts.viscPowerLaw OrElse viscModelValue = viscModelConsts.viscBingham Then
                viscModKOld = CSingle(TXT_ViscModelValue_K.Text, False, False)
                oldUnitStr = CMB_ViscModelUnits_K.Tag

                If UnitsExist(oldUnitStr) And viscModKOld > 0 And UnitsExist(CMB_ViscModelUnits_K.Text) Then
                    viscModKNew = viscModKOld * UNITS.GetConversionFactor(UNIT_TYPE_VISCOSITY, oldUnitStr, CMB_ViscModelUnits_K.Text)
                    TXT_ViscModelValue_K.Text = ToSTR(viscModKNew)
                End If
            End If
        End If

        ' The Tag is updated even when nothing was converted, so the next change converts from the
        ' unit now shown; leaving it stale would apply the wrong factor.
        CMB_ViscModelUnits_K.Tag = CMB_ViscModelUnits_K.Text
    End Sub

    'Secondary dimension factor for Bingham ----------------------------------------------------------
    'UPGRADE_WARNING: Event CMB_ViscModelUnits_n.SelectedIndexChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub CMB_ViscModelUnits_n_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ViscModelUnits_n.SelectedIndexChanged
        ' Converts the n value when its unit changes, using pressure conversion rather than a
        ' viscosity factor. The old unit comes from the Tag, the new one from the Text.
        Dim strenthNew As Single
        Dim strenthOld As Single
        Dim oldUnitStr As String
        Dim viscModelValue As Object

        ' A Bingham fluid converts with only a known old unit and a non-empty new text, the same
        ' guard as the K handler.
        If FluidIsBingham() Then
            strenthOld = CSingle(TXT_ViscModelValue_n.Text, False, False)
            oldUnitStr = CMB_ViscModelUnits_n.Tag

            If UnitsExist(oldUnitStr) And CMB_ViscModelUnits_n.Text.Length > 0 Then
                strenthNew = UNITS.ConvertPressure(strenthOld, oldUnitStr, CMB_ViscModelUnits_n.Text, -1)
                TXT_ViscModelValue_n.Text = ToSTR(strenthNew)
            End If
        ElseIf OPT_NSLConstantCalculation_Rheological.Checked Then
            viscModelValue = CMB_ViscModel.SelectedItem.Value
            If viscModelValue = viscModelConsts.viscPowerLaw OrElse viscModelValue = viscModelConsts.viscBingham Then
                strenthOld = CSingle(TXT_ViscModelValue_n.Text, False, False)
                oldUnitStr = CMB_ViscModelUnits_n.Tag

                If UnitsExist(oldUnitStr) And strenthOld > 0 And UnitsExist(CMB_ViscModelUnits_n.Text) Then
                    ' Although power law passes the model test above, only the Bingham model
                    ' converts here; for power law the text is kept as entered while the Tag still
                    ' moves to the new unit.
                    If CMB_ViscModel.SelectedItem.Value = viscModelConsts.viscBingham Then
                        strenthNew = UNITS.ConvertPressure(strenthOld, oldUnitStr, CMB_ViscModelUnits_n.Text, -1)
                        TXT_ViscModelValue_n.Text = ToSTR(strenthNew)
                    End If
                End If
            End If
        End If

        ' The unit is recorded unconditionally for the same reason as in the K handler: the next
        ' conversion must start from the unit on screen.
        CMB_ViscModelUnits_n.Tag = CMB_ViscModelUnits_n.Text
    End Sub
    ''' <summary>
    ''' Responds to both checking and unchecking, since Checked is not tested. It disables the
    ''' correction-factor box and empties it, so no user value remains under the automatic option.
    ''' </summary>
    Private Sub OPT_CorrectionFactor_Automatic_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_CorrectionFactor_Automatic.CheckedChanged
        Dim color_renamed As System.Drawing.Color
        Dim normalColor As System.Drawing.Color = TXT_Dryness.BackColor

        'UPGRADE_WARNING: Couldn't resolve default property of object color. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If COMPDATA.ParameterData.Highlight <> 0 Then
            color_renamed = JUNCTION.GetHighlightColor()
        Else
            color_renamed = normalColor
        End If

        EnableTextBox(TXT_Correction, False, False, False)
        TXT_Correction.Text = ""

    End Sub

    ''' <summary>
    ''' Also runs on both check and uncheck. It enables the correction-factor box and moves focus
    ''' there only if the box is enabled and visible, because Focus on a hidden or disabled control
    ''' does nothing useful.
    ''' </summary>
    Private Sub OPT_CorrectionFactor_User_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_CorrectionFactor_User.CheckedChanged
        Dim color_renamed As System.Drawing.Color
        Dim normalColor As System.Drawing.Color = TXT_Dryness.BackColor

        'UPGRADE_WARNING: Couldn't resolve default property of object color. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If COMPDATA.ParameterData.Highlight <> 0 Then
            color_renamed = JUNCTION.GetHighlightColor()
        Else
            color_renamed = normalColor
        End If

        EnableTextBox(TXT_Correction, True, False, False)

        With TXT_Correction
            If .Enabled And .Visible Then .Focus()
        End With

    End Sub

    'UPGRADE_WARNING: Event OPT_Database_AFTStandard.CheckedChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub OPT_Database_AFTStandard_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles OPT_Database_AFTStandard.CheckedChanged
        ' Reset form and load project fluids 
        Dim result As System.Windows.Forms.DialogResult
        Dim Item As System.Windows.Forms.ListViewItem
        Dim message As String

        Try

            ' CheckedChanged also fires when another option takes the check, so the handler
            ' returns early on the uncheck and does its work only once per selection.
            If Not OPT_Database_AFTStandard.Checked Then Exit Sub

            ' The handler is called directly after setting Checked because, if that option is
            ' already checked, setting Checked raises no event and the solids controls would not
            ' be reset.
            If EnableJalbeliaFeatures = True Then
                EnableControlsInContainer(Me, FRM_BayerLiquor, False, False, True)
                EnableControlsInContainer(Me, FRM_SolidProps, False, False, True)
                OPT_SolidSource_NoSolids.Checked = True
                OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs())
            End If

            ' In advanced slurry mode the solids and slurry frames are re-enabled. The handler for
            ' whichever solids option GetOption reports (0, 1 or 2) is replayed to restore
            ' dependent controls; any other value replays nothing.
            If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
                EnableControlsInContainer(Me, FRM_SolidProps, True, False, False)
                EnableControlsInContainer(Me, FRM_SlurryProps, True, False, False)
                Select Case CInt(GetOption(FRM_SolidProps, -1))
                    Case 0
                        OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs())
                    Case 1
                        OPT_SolidMCalc_User_CheckedChanged(OPT_SolidMCalc_User, New System.EventArgs())
                    Case 2
                        OPT_SolidMCalc_Calculated_CheckedChanged(OPT_SolidMCalc_Calculated, New System.EventArgs())
                End Select
            End If

            ' More than one tree node means a mixture is defined. The prompt is skipped while
            ' LoadFlag is set, so programmatic loading never asks.
            If TVW_ProjectFluids.Nodes.Count > 1 And LoadFlag = False Then
                message = "If you switch databases the mixture information will be lost. Do you still want to change databases?"
                'warn if user is switching databases on a mixture-laden form
                result = ShowMessage(message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing)
                If result = System.Windows.Forms.DialogResult.No Then
                    ' Declining always selects Tornevia, whatever database was chosen before, and
                    ' leaves LastDatabaseChoice unchanged.
                    OPT_Database_Tornevia.Checked = True
                    With OPT_Database_Tornevia
                        If .Enabled And .Visible Then .Focus()
                    End With
                    Exit Sub
                End If
            End If

            ' The layout code 1 matches the value stored in LastDatabaseChoice at the end of this
            ' handler.
            Call LayoutControls(1)

            BTN_EditMixture.Enabled = False
            BTN_EditFluids.Enabled = True
            BTN_AddToDatabase.Enabled = False
            BTN_Add.Enabled = True
            BTN_Remove.Enabled = False

            'UPGRADE_WARNING: Couldn't resolve default property of object TXT_Alias. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            TXT_Alias.Text = ""
            LVW_AvailableFluids.Enabled = True
            ' Both lists are emptied before reloading, so fluids from the previous database never
            ' remain beside the new ones.
            LVW_AvailableFluids.Items.Clear()
            TVW_ProjectFluids.Nodes.Clear()
            LBL_TempRange.Visible = False
            BTN_Search.Visible = False
            FRM_MixFractionBasis.Visible = False
            FRM_PropertyAccuracy.Visible = False

            DisablePropertyDataFields()

            EnableControlsInContainer(Me, FRM_Constant, False, False, True)

            ' The available-fluids list is filled only after the property fields and constant
            ' frame are disabled, so no stale values stay editable while the list loads.
            Call LoadFluidsIntoList(1, LVW_AvailableFluids, True)

            EnableControlsInContainer(Me, FRM_PropertyAccuracy, False, False, True)

            EnableControlsInContainer(Me, FRM_MixFractionBasis, False, False, True) 'False turns it off

            BTN_CreateMixture.Enabled = False

            FRM_TorneviaPhase.Visible = False

            ' A default fluid is preselected and scrolled into view when an item with that exact
            ' text exists; if none is found, nothing is selected.
            Item = LVW_AvailableFluids.FindItemWithText("water at 1 atm")
            If Not Item Is Nothing Then
                Item.Selected = True
                Item.EnsureVisible()
            End If

            ' Set only after every step succeeds. An exception or a declined prompt exits earlier
            ' and leaves the previous choice recorded.
            LastDatabaseChoice = 1

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

    'UPGRADE_WARNING: Event OPT_Database_ASMESteam.CheckedChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub OPT_Database_ASMESteam_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles OPT_Database_ASMESteam.CheckedChanged
        ' The steam option differs from the list-based databases. It loads no fluid list and
        ' instead places a single water node in the project tree, shows the phase frame outside
        ' group-fluid use, and finishes by setting up the independent variable and heat-transfer
        ' options.
        Dim result As System.Windows.Forms.DialogResult
        Dim message As String
        Dim Node As System.Windows.Forms.TreeNode

        Try

            If Not OPT_Database_ASMESteam.Checked Then Exit Sub

            If EnableJalbeliaFeatures = True Then
                EnableControlsInContainer(Me, FRM_BayerLiquor, False, False, True)
                EnableControlsInContainer(Me, FRM_SolidProps, False, False, True)
                OPT_SolidSource_NoSolids.Checked = True
                OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs())
            End If

            If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
                EnableControlsInContainer(Me, FRM_SolidProps, True, False, False)
                EnableControlsInContainer(Me, FRM_SlurryProps, True, False, False)
                Select Case CInt(GetOption(FRM_SolidProps, -1))
                    Case 0
                        OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs())
                    Case 1
                        OPT_SolidMCalc_User_CheckedChanged(OPT_SolidMCalc_User, New System.EventArgs())
                    Case 2
                        OPT_SolidMCalc_Calculated_CheckedChanged(OPT_SolidMCalc_Calculated, New System.EventArgs())
                End Select
            End If

            If TVW_ProjectFluids.Nodes.Count > 1 And LoadFlag = False Then
                message = "If you switch databases the mixture information will be lost. Do you still want to change databases?"
                'warn if user is switching databases on a mixture-laden form
                result = ShowMessage(message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing)
                If result = System.Windows.Forms.DialogResult.No Then
                    OPT_Database_Tornevia.Checked = True
                    With OPT_Database_Tornevia
                        If .Enabled And .Visible Then .Focus()
                    End With
                    Exit Sub
                End If
            End If

            ' Layout code 4 matches the LastDatabaseChoice value stored at the end.
            Call LayoutControls(4)

            BTN_EditMixture.Enabled = False
            BTN_EditFluids.Enabled = True
            BTN_AddToDatabase.Enabled = False
            BTN_Add.Enabled = True
            BTN_Remove.Enabled = False

            'UPGRADE_WARNING: Couldn't resolve default property of object TXT_Alias. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            TXT_Alias.Text = ""
            LVW_AvailableFluids.Enabled = True
            LVW_AvailableFluids.Items.Clear()
            TVW_ProjectFluids.Nodes.Clear()
            LBL_TempRange.Visible = False
            BTN_Search.Visible = False
            FRM_MixFractionBasis.Visible = False
            FRM_PropertyAccuracy.Visible = False

            DisablePropertyDataFields()

            EnableControlsInContainer(Me, FRM_Constant, False, False, True)

            ' The phase frame is hidden for pipe-group use. Elsewhere it is shown, and advanced
            ' slurry mode pins the phase to liquid with gas disabled.
            If mvarFormUsageType = formtypeGroupFluid Then
                FRM_TorneviaPhase.Visible = False
            Else
                FRM_TorneviaPhase.Visible = True
                If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
                    OPT_Phase_Gas.Enabled = False
                    OPT_Phase_Liquid.Checked = True
                End If
            End If

            'Load or create Water (ASME'97) entry into project fluid list
            TVW_ProjectFluids.Nodes.Clear()
            ' The tree was cleared just above, so after this it holds exactly one node. That keeps
            ' IsLDBFluid's single-node test true and the mixture warning from firing on the next
            ' switch.
            Node = AddNodeToTreeView(TVW_ProjectFluids, "", "n1", "ASME '97 Water", -1, Nothing)
            ' The node text is passed in parentheses, so a copy of the text goes to the ByRef
            ' parameter and the node itself cannot be changed through it.
            AddNewAlias((Node.Text))
            Node = Nothing

            ' Set validity screen appearance
            Call ArrangeControlStates()

            ' Format temperature textbox to display whether it's temperature or percent concentration
            Call SetupIndependentType()

            ' Focus goes to pressure only when the field is visible and enabled; otherwise focus
            ' stays where it is.
            With TXT_Pressure
                If .Visible And .Enabled Then .Focus()
            End With

            Call SetHTOption() 'Dont want to mess with OPT_PropertyVariation_HT and OPT_PropertyVariation_HTMultFluid

            LastDatabaseChoice = 4

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

    'UPGRADE_WARNING: Event OPT_Database_BayerLiquor.CheckedChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub OPT_Database_BayerLiquor_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles OPT_Database_BayerLiquor.CheckedChanged
        ' Bayer liquor follows the list-based pattern with code 5. It keeps the solids frame
        ' enabled in the flag path and sets the fluid object's Bayer units before loading the
        ' list. SetupIndependentType also checks this option to place the temperature label.
        Dim result As System.Windows.Forms.DialogResult
        Dim message As String

        Try

            If Not OPT_Database_BayerLiquor.Checked Then Exit Sub

            If EnableJalbeliaFeatures = True Then
                EnableControlsInContainer(Me, FRM_BayerLiquor, False, False, True)
                ' Unlike the other two database options, the solids frame is enabled here while
                ' the Bayer liquor frame is disabled.
                EnableControlsInContainer(Me, FRM_SolidProps, True, False, True)
                OPT_SolidSource_NoSolids.Checked = True
                OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs())
            End If

            If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
                EnableControlsInContainer(Me, FRM_SolidProps, True, False, False)
                EnableControlsInContainer(Me, FRM_SlurryProps, True, False, False)
                Select Case CInt(GetOption(FRM_SolidProps, -1))
                    Case 0
                        OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs())
                    Case 1
                        OPT_SolidMCalc_User_CheckedChanged(OPT_SolidMCalc_User, New System.EventArgs())
                    Case 2
                        OPT_SolidMCalc_Calculated_CheckedChanged(OPT_SolidMCalc_Calculated, New System.EventArgs())
                End Select
            End If

            If TVW_ProjectFluids.Nodes.Count > 1 And LoadFlag = False Then
                message = "If you switch databases the mixture information will be lost. Do you still want to change databases?"
                'warn if user is switching databases on a mixture-laden form
                result = ShowMessage(message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing)
                If result = System.Windows.Forms.DialogResult.No Then
                    OPT_Database_Tornevia.Checked = True
                    With OPT_Database_Tornevia
                        If .Enabled And .Visible Then .Focus()
                    End With
                    Exit Sub
                End If
            End If

            Call LayoutControls(5)

            BTN_EditMixture.Enabled = False
            BTN_EditFluids.Enabled = True
            BTN_AddToDatabase.Enabled = False
            BTN_Add.Enabled = True
            BTN_Remove.Enabled = False

            'UPGRADE_WARNING: Couldn't resolve default property of object TXT_Alias. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            TXT_Alias.Text = ""
            LVW_AvailableFluids.Enabled = True
            LVW_AvailableFluids.Items.Clear()
            TVW_ProjectFluids.Nodes.Clear()
            LBL_TempRange.Visible = False
            BTN_Search.Visible = False
            FRM_MixFractionBasis.Visible = False
            FRM_PropertyAccuracy.Visible = False

            'Set up Bayer units
            CurrentFluidObj.SetBayerUnits()

            DisablePropertyDataFields()

            EnableControlsInContainer(Me, FRM_Constant, False, False, True)

            Call LoadFluidsIntoList(5, LVW_AvailableFluids, True)

            EnableControlsInContainer(Me, FRM_PropertyAccuracy, False, False, True)

            EnableControlsInContainer(Me, FRM_MixFractionBasis, False, False, True)

            BTN_CreateMixture.Enabled = False

            FRM_TorneviaPhase.Visible = False

            ' Recorded last, as in the other handlers, so an exception or a declined prompt keeps
            ' the earlier database choice.
            LastDatabaseChoice = 5

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try

    End Sub

End Class
