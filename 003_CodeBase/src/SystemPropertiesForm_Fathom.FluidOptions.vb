' Handles the option buttons on the fluid-options part of the system properties form: the fluid
' property source (Tornevia, user-specified constants or RefProp), the mixture fraction basis, the
' property accuracy, the phase, and how properties vary with temperature. The three database
' handlers act only when their own button becomes checked. Each resets the solid-source panels,
' asks before discarding a project tree with more than one node, and calls LayoutControls with a
' database code. Each then clears and reloads the fluid lists and stores the same code in
' LastDatabaseChoice (2, 0 or 6). The basis and accuracy handlers clear TorneviaInitializedFlag
' and recalculate only when both pressure and temperature text are present, while the phase and
' variation handlers reload the viscosity model list and set which frames are visible.
Option Compare Text

#Region "Imports"

Imports System.Math
Imports RENVEVIA.UnitConversion
Imports MathTools

#End Region

Partial Friend Class SystemPropertiesForm_Fathom
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Sets up the form for Tornevia fluids and records database code 2, unless the user declines
	''' to lose an existing mixture.
	''' </summary>
	Private Sub OPT_Database_Tornevia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Database_Tornevia.CheckedChanged
		Dim ans As DialogResult
		Dim Msg As String

		Try

            ' CheckedChanged also fires on the button that loses its check, so returning here
            ' means only the newly selected source runs its setup.
            If OPT_Database_Tornevia.Checked = False Then GoTo ExitPoint

			' The no-solids handler is called directly because setting Checked to True raises no
			' event if the button was already checked.
			If EnableJalbeliaFeatures Then
				EnableControlsInContainer(Me, FRM_BayerLiquor, False, False, True)
				EnableControlsInContainer(Me, FRM_SolidProps, False, False, True)
				OPT_SolidSource_NoSolids.Checked = True
				Call OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs())
			End If

			If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
				EnableControlsInContainer(Me, FRM_SolidProps, True, False, False)
				EnableControlsInContainer(Me, FRM_SlurryProps, True, False, False)

				' Replays the handler of whichever solid source is now selected so the panels
				' match the re-enabled frames; a return value other than 0, 1 or 2 replays
				' nothing.
				Select Case GetOption(FRM_SolidProps, -1)
					Case 0
						Call OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs()) 'Turns on solid panels
					Case 1
						Call OPT_SolidSource_User_CheckedChanged(OPT_SolidSource_User, New System.EventArgs()) 'Turns on solid panels
					Case 2
						Call OPT_SolidSource_Database_CheckedChanged(OPT_SolidSource_Database, New System.EventArgs()) 'Turns off solid panels
				End Select

			End If

            'If switching from Unknon or Reprop
            '----------------------------------
            If TVW_ProjectFluids.Nodes.Count > 1 And LoadFlag = False Then
                ' Only a tree with more than one node counts as a mixture, and the prompt is
                ' skipped while LoadFlag is set, so loading a project switches silently.
                Msg = "If you switch databases the mixture information will be lost. Do you still want to change databases?"

                ' Button2 is the default, so pressing Enter answers No and keeps the current data.
                ans = ShowMessage(Msg, CType(MessageBoxButtons.YesNo, Integer), CType(MessageBoxIcon.Exclamation, Integer), Me, -1, MessageBoxDefaultButton.Button2, Nothing)

                If ans = DialogResult.No Then
                    ' The RefProp handler is detached while its button is re-checked so its setup,
                    ' which clears the tree, does not run; Exit Sub then leaves LastDatabaseChoice
                    ' unchanged.
                    RemoveHandler OPT_Database_RefProp.CheckedChanged, AddressOf OPT_Database_RefProp_CheckedChanged
                    OPT_Database_RefProp.Checked = True
                    AddHandler OPT_Database_RefProp.CheckedChanged, AddressOf OPT_Database_RefProp_CheckedChanged
                    If OPT_Database_RefProp.Enabled = True And OPT_Database_RefProp.Visible = True Then OPT_Database_RefProp.Focus()
                    Exit Sub
                End If
            End If

            ' The layout code passed here is the same value stored in LastDatabaseChoice at the
            ' end, 2 for Tornevia.
            Call LayoutControls(2) 'This sublime routine fixes all the clutter caused by the changing databases.

            BTN_EditMixture.Enabled = False
            BTN_EditMixture.Visible = True
            BTN_EditFluids.Enabled = True
			BTN_AddToDatabase.Enabled = False
			BTN_Add.Enabled = True
			BTN_Remove.Enabled = False
			TXT_Alias.Text = ""
			LVW_AvailableFluids.Enabled = True
            LVW_AvailableFluids.Items.Clear()
            ' Clearing the tree here means Nodes.Count is 0 at the later check, so Create Mixture
            ' is enabled whenever Tornevia is available.
            TVW_ProjectFluids.Nodes.Clear()
			LBL_TempRange.Visible = False
			BTN_Search.Visible = False
            FRM_MixFractionBasis.Left = 165
			FRM_PropertyAccuracy.Visible = True
			FRM_PropertyAccuracy.Enabled = True
			FRM_MixFractionBasis.Visible = True
			FRM_MixFractionBasis.Enabled = True

			LBL_Looking.Visible = True
			' DoEvents lets the "looking" label paint before the availability check runs; it also
			' lets other queued events run in the middle of this handler.
			Application.DoEvents()

			Call CheckTorneviaAvailability()

			LBL_Looking.Visible = False

			' A TorneviaStatus of 0 is treated as unavailable: the property fields are disabled
			' and adding or creating fluids is blocked.
			If TorneviaStatus = 0 Then
				Call DisablePropertyDataFields()
				BTN_Add.Enabled = False
				BTN_CreateMixture.Enabled = False
				BTN_EditMixture.Enabled = False
			Else
				BTN_CreateMixture.Visible = True
				If TVW_ProjectFluids.Nodes.Count = 0 Then
					BTN_CreateMixture.Enabled = True
				Else
					BTN_CreateMixture.Enabled = False
				End If
			End If

            EnableControlsInContainer(Me, FRM_Constant, False, False, True) 'Disable all the controls within the Constant box.

            FRM_PropertyAccuracy.Visible = True
            FRM_MixFractionBasis.Visible = True 'Required in Single-phase Analysis. Handled separately in Mixture analysis.

            ' Loads the code 2 fluid list and then enables the accuracy and basis frames, which
            ' only apply to database fluids.
            Call LoadFluidsIntoList(2, LVW_AvailableFluids, True)
			EnableControlsInContainer(Me, FRM_PropertyAccuracy, True, False, True)
			EnableControlsInContainer(Me, FRM_MixFractionBasis, True, False, True)

			' Edit Fluids was enabled at the start of setup and ends disabled for this source.
			BTN_EditFluids.Enabled = False


            'Turn off phase selection if in Slurry mode.
            If mvarFormUsageType = formusageEnum.formusageGroupProperties Then
				' Group-properties usage hides the phase choice. In advanced slurry mode the gas
				' phase is disabled and liquid is forced.
				FRM_TorneviaPhase.Visible = False
			Else
				FRM_TorneviaPhase.Visible = True
				If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
					OPT_Phase_Gas.Enabled = False
					OPT_Phase_Liquid.Checked = True
				End If
			End If

			BTN_Search.Visible = True

			' Stored only after setup finishes; an early exit or an exception leaves the previous
			' choice in place.
			LastDatabaseChoice = 2

ExitPoint:

		Catch ex As Exception
            ' Any failure is shown to the user and the rest of the setup is skipped.
            Call ShowMessage(ex, Me, "")

        End Try

	End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : OPT_Database_TorneviaMixture_CheckedChanged_DEAD
    ' Purpose   : Empty control to compile UI.
    '---------------------------------------------------------------------------------------
    '
    Private Sub OPT_Database_TorneviaMixture_CheckedChanged_DEAD(sender As System.Object, e As System.EventArgs)

    End Sub

	''' <summary>
	''' Sets up the form for user-specified constant properties and records database code 0.
	''' </summary>
	Private Sub OPT_Database_Unspecified_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Database_Unspecified.CheckedChanged
		Dim ans As DialogResult
       Dim BackColor As System.Drawing.Color
		Dim Msg As String
		Dim Node As TreeNode

        Dim txtWhite As Boolean

		Dim Units As String
		Dim VaporPressureUnits As String
		Dim ViscosityUnits As String

		Dim StandardColor As System.Drawing.Color

        Try

            ' Runs setup only for the button that became checked, not for the one that lost its
            ' check.
            If OPT_Database_Unspecified.Checked = False Then GoTo ExitPoint

			If EnableJalbeliaFeatures Then
				EnableControlsInContainer(Me, FRM_BayerLiquor, False, False, True)
				EnableControlsInContainer(Me, FRM_SolidProps, False, False, True)
				OPT_SolidSource_NoSolids.Checked = True
				Call OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs())
			End If

			If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
				EnableControlsInContainer(Me, FRM_SolidProps, True, False, False)
				EnableControlsInContainer(Me, FRM_SlurryProps, True, False, False)

				Select Case GetOption(FRM_SolidProps, -1)
					Case 0
						Call OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs()) 'Turns on solid panels
					Case 1
						Call OPT_SolidSource_User_CheckedChanged(OPT_SolidSource_User, New System.EventArgs()) 'Turns on solid panels
					Case 2
						Call OPT_SolidSource_Database_CheckedChanged(OPT_SolidSource_Database, New System.EventArgs()) 'Turns off solid panels
				End Select

			End If

            'If switching from Tornevia or REFPROP
			'------------------------------------
			If TVW_ProjectFluids.Nodes.Count > 1 And LoadFlag = False Then
				Msg = "If you switch databases the mixture information will be lost. Do you still want to change databases?"

                ans = ShowMessage(Msg, CType(MessageBoxButtons.YesNo, Integer), CType(MessageBoxIcon.Exclamation, Integer), Me, -1, MessageBoxDefaultButton.Button2, Nothing)

                If ans = DialogResult.No Then
                    ' Answering No selects Tornevia. Its handler stays attached here, so
                    ' Tornevia's own setup then runs.
                    OPT_Database_Tornevia.Checked = True
                    If OPT_Database_Tornevia.Enabled = True And OPT_Database_Tornevia.Visible = True Then OPT_Database_Tornevia.Focus()
                    Exit Sub
                End If
            End If

            ' Layout code 0 matches the LastDatabaseChoice value stored at the end of this
            ' handler.
            Call LayoutControls(0) 'This sublime routine fixes all the clutter caused by the changing databases.

            'Set up control visibility
            '-------------------------
            BTN_EditMixture.Enabled = False
			BTN_EditFluids.Enabled = True
			BTN_AddToDatabase.Enabled = False
			BTN_Add.Enabled = True
            BTN_Remove.Enabled = False
			TXT_Alias.Text = ""
			LVW_AvailableFluids.Enabled = True
            LVW_AvailableFluids.Items.Clear()
            TVW_ProjectFluids.Nodes.Clear()
			LBL_TempRange.Visible = False
			BTN_Search.Visible = False

			'Set all the fields white -- Because Unknown Fluids start with the Density Box active.
			StandardColor = TXT_AmbientPressure.BackColor
			' A nonzero Highlight setting colors the density and viscosity boxes with the
			' highlight color; otherwise they copy the ambient pressure box's color.
			If ParameterData.Highlight <> 0 Then
				BackColor = GetHighlightColor()
			Else
				BackColor = StandardColor
			End If

			'Ensure all handles are behaving properly.
			FRM_MixFractionBasis.Visible = False
			FRM_PropertyAccuracy.Visible = False

			' The blanket DisablePropertyDataFields call must come before the three boxes below
			' are re-enabled, or they would stay disabled.
			EnableControlsInContainer(Me, FRM_Constant, True, False, True)
            DisablePropertyDataFields()

            Call EnableTextBox(TXT_Density, True, False, False)
            Call EnableTextBox(TXT_Viscosity, True, False, False)
            Call EnableTextBox(TXT_VaporPressure, True, False, False)
            TXT_Density.BackColor = BackColor
            TXT_Viscosity.BackColor = BackColor
            CMB_DensityUnits.Enabled = True
            CMB_ViscosityUnits.Enabled = True
            CMB_VaporPressureUnits.Enabled = True

            Call LoadFluidsIntoList(0, LVW_AvailableFluids, True)

			'Create a node to store this in the project files..
            Node = AddNodeToTreeView(TVW_ProjectFluids, "", "n1", "User Specified", -1, Nothing)

            EnableControlsInContainer(Me, FRM_PropertyAccuracy, False, False, True)
            EnableControlsInContainer(Me, FRM_MixFractionBasis, False, False, True)

			'Get the units on these boxes so we can set standard/highlight style.
            Units = CMB_DensityUnits.Text
            Call Load_Density_Units(CMB_DensityUnits)
            txtWhite = Change_ComboBox_ListIndex(CMB_DensityUnits, Units.Trim(), False, False, False)

            ViscosityUnits = CMB_ViscosityUnits.Text
            Call Load_Viscosity_Units(CMB_ViscosityUnits)
            txtWhite = Change_ComboBox_ListIndex(CMB_ViscosityUnits, ViscosityUnits.Trim(), False, False, False)

            VaporPressureUnits = CMB_VaporPressureUnits.Text
            Call Load_Pressure_Units(CMB_VaporPressureUnits)
            txtWhite = Change_ComboBox_ListIndex(CMB_VaporPressureUnits, VaporPressureUnits.Trim(), False, False, False)
			' Constant properties allow no heat transfer variation, so the constant option is
			' forced and both variable options are disabled.
			SystemData.HeatXferAvailable = 0
			OPT_PropertyVariation_Constant.Checked = True
			OPT_PropertyVariation_HT.Enabled = False
            OPT_PropertyVariation_HTMultFluid.Enabled = False
            BTN_CreateMixture.Enabled = False

            ' The alias key is kept in the Tag, and the box shows the name that GetAliasName
            ' returns for it.
            Call AddNewAlias("User Specified")
            TXT_Alias.Tag = "User Specified"
            TXT_Alias.Text = GetAliasName(CStr(TXT_Alias.Tag))

            'If in Slurry mode.
            '------------------
            FRM_TorneviaPhase.Visible = False 'This is never needed for Unknown Fluid mode.

            If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
				' The no-solids handler runs before the solid and slurry frames are disabled, so
				' those frames end disabled whatever the handler set.
				OPT_SolidSource_NoSolids.Checked = True
				Call OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs()) 'Turns on solid panels
				EnableControlsInContainer(Me, FRM_SolidProps, False, False, False)
				EnableControlsInContainer(Me, FRM_SlurryProps, False, False, False)
			End If

            If TXT_Density.Enabled = True And TXT_Density.Visible = True Then TXT_Density.Focus()
            ' Focus is moved only to a box that can accept it, then code 0 is recorded.
            LastDatabaseChoice = 0

ExitPoint:

        Catch ex As Exception
            Call ShowMessage(ex, Me, "")

        End Try

    End Sub

    ''' <summary>
    ''' Sets up the form for RefProp fluids and records database code 6.
    ''' </summary>
    Private Sub OPT_Database_RefProp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Database_RefProp.CheckedChanged
		Dim ans As DialogResult
		Dim Msg As String

		Try

            ' Runs setup only for the button that became checked, not for the one that lost its
            ' check.
            If OPT_Database_RefProp.Checked = False Then GoTo ExitPoint

            If EnableJalbeliaFeatures Then
				EnableControlsInContainer(Me, FRM_BayerLiquor, False, False, True)
				EnableControlsInContainer(Me, FRM_SolidProps, False, False, True)
				OPT_SolidSource_NoSolids.Checked = True
				Call OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs())
			End If

			If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
				EnableControlsInContainer(Me, FRM_SolidProps, True, False, False)
				EnableControlsInContainer(Me, FRM_SlurryProps, True, False, False)

				Select Case GetOption(FRM_SolidProps, -1)
					Case 0
						Call OPT_SolidSource_NoSolids_CheckedChanged(OPT_SolidSource_NoSolids, New System.EventArgs()) 'Turns on solid panels
					Case 1
						Call OPT_SolidSource_User_CheckedChanged(OPT_SolidSource_User, New System.EventArgs()) 'Turns on solid panels
					Case 2
						Call OPT_SolidSource_Database_CheckedChanged(OPT_SolidSource_Database, New System.EventArgs()) 'Turns off solid panels
				End Select

			End If

			'If switching from Unknon or Reprop
			'-----------------------------------
			If TVW_ProjectFluids.Nodes.Count > 1 And LoadFlag = False Then
				Msg = "If you switch databases the mixture information will be lost. Do you still want to change databases?"

                ans = ShowMessage(Msg, CType(MessageBoxButtons.YesNo, Integer), CType(MessageBoxIcon.Exclamation, Integer), Me, -1, MessageBoxDefaultButton.Button2, Nothing)

                If ans = DialogResult.No Then
                    ' Answering No selects Tornevia with its handler attached, so Tornevia's setup
                    ' runs in place of this one.
                    OPT_Database_Tornevia.Checked = True
                    If OPT_Database_Tornevia.Enabled = True And OPT_Database_Tornevia.Visible = True Then OPT_Database_Tornevia.Focus()
                    Exit Sub
                End If
            End If

			' Layout code 6 matches the LastDatabaseChoice value stored at the end of this
			' handler.
			Call LayoutControls(6)


            BTN_EditMixture.Enabled = False
            BTN_EditMixture.Visible = True
            BTN_EditFluids.Enabled = True
			BTN_AddToDatabase.Enabled = False
			BTN_Add.Enabled = True
			BTN_Remove.Enabled = False
			TXT_Alias.Text = ""
			LVW_AvailableFluids.Enabled = True
            LVW_AvailableFluids.Items.Clear()
            TVW_ProjectFluids.Nodes.Clear()
			LBL_TempRange.Visible = False
			BTN_Search.Visible = False

			FRM_MixFractionBasis.Visible = True
			FRM_PropertyAccuracy.Visible = True
			' Both frames are made visible so their positions are valid. The basis frame then
			' takes the accuracy frame's place, and the accuracy frame is hidden.
			FRM_MixFractionBasis.Left = FRM_PropertyAccuracy.Left
			FRM_PropertyAccuracy.Visible = False 'Grayed out for this option.

			OPT_MixtureFraction_Mass.Enabled = True
			OPT_MixtureFraction_Mole.Enabled = True

			BTN_CreateMixture.Visible = True
			' The tree was cleared just above, so this branch always enables Create Mixture.
			If TVW_ProjectFluids.Nodes.Count = 0 Then
				BTN_CreateMixture.Enabled = True
			Else
				BTN_CreateMixture.Enabled = False
			End If
			EnableControlsInContainer(Me, FRM_Constant, False, False, True) 'Disable all the controls within the Constant box.

			Call LoadFluidsIntoList(6, LVW_AvailableFluids, True) 'Will be called by load routine otherwise.

			' Accuracy stays disabled for this source, while the mass or mole basis stays
			' selectable.
			EnableControlsInContainer(Me, FRM_PropertyAccuracy, False, False, True)
			EnableControlsInContainer(Me, FRM_MixFractionBasis, True, False, True)

			BTN_EditFluids.Enabled = False

			If mvarFormUsageType = formusageEnum.formusageGroupProperties Then
				FRM_TorneviaPhase.Visible = False
			Else
				FRM_TorneviaPhase.Visible = True

				If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
					OPT_Phase_Gas.Enabled = False
					OPT_Phase_Liquid.Checked = True
				End If

			End If

			BTN_Search.Visible = True

			' Stored only when setup completes without an exception.
			LastDatabaseChoice = 6

ExitPoint:

        Catch ex As Exception
            Call ShowMessage(ex, Me, "")

        End Try

    End Sub

	''' <summary>
	''' Clearing the flag forces Tornevia to re-initialize. A mass/mole switch fires this handler
	''' and the mole one, so the recalculation can run twice.
	''' </summary>
	Private Sub OPT_MixtureFraction_Mass_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_MixtureFraction_Mass.CheckedChanged
        TorneviaInitializedFlag = False
        If TXT_Pressure.Text <> "" And TXT_Temperature.Text <> "" Then
            Call CalculateTorneviaProps()
        End If

    End Sub

	''' <summary>
	''' Mirrors the mass handler: forces re-initialization and recalculates once pressure and
	''' temperature both have text.
	''' </summary>
	Private Sub OPT_MixtureFraction_Mole_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_MixtureFraction_Mole.CheckedChanged
        TorneviaInitializedFlag = False
        If TXT_Pressure.Text <> "" And TXT_Temperature.Text <> "" Then
            Call CalculateTorneviaProps()
        End If

    End Sub

	''' <summary>
	''' Runs on both check and uncheck; in system-properties usage SetHTOption is called first.
	''' </summary>
	Private Sub OPT_Phase_Gas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Phase_Gas.CheckedChanged
		'Read inverse with _Liquid

        If (mvarFormUsageType = formusageEnum.formusageSystemProperties) Then Call SetHTOption()

		'Only reload this if the standard items have been unloaded.
        If CMB_ViscModel.AFTList.Count > 1 Then
            ' Reloads with the True argument only when the list holds more than one item; the
            ' liquid handler uses the opposite test with False.
            Call Load_ViscModel_Text(CMB_ViscModel, True)
        End If

        ' The old property values belong to the other phase, so they are blanked. They are
        ' refilled by replaying the pressure box's Leave handler when a pressure is entered.
        TXT_Density.Text = ""
        TXT_Viscosity.Text = ""
        TXT_VaporPressure.Text = ""
        If TXT_Pressure.Text <> "" Then
            Call TXT_Pressure_Leave(TXT_Pressure, New System.EventArgs())
        End If

    End Sub

	Private Sub OPT_Phase_Liquid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Phase_Liquid.CheckedChanged
		' Does nothing until Loaded is set, so restoring the phase during form load triggers no
		' reload or recalculation.
		If Loaded = False Then Exit Sub
        If (mvarFormUsageType = formusageEnum.formusageSystemProperties) Then Call SetHTOption()

		'Only reload this if the standard items have been unloaded.
		If CMB_ViscModel.AFTList.Count <= 1 Then
			' Reloads the default list with False only when one or no items remain.
			Call Load_ViscModel_Text(CMB_ViscModel, False)
        End If

        TXT_Density.Text = ""
        TXT_Viscosity.Text = ""
        TXT_VaporPressure.Text = ""
        If TXT_Pressure.Text <> "" Then
            Call TXT_Pressure_Leave(TXT_Pressure, New System.EventArgs())
        End If
    End Sub

	''' <summary>
	''' Changing accuracy invalidates the Tornevia setup, so the flag is cleared and properties are
	''' recalculated when pressure and temperature are both set.
	''' </summary>
	Private Sub OPT_PropertyAccuracy_High_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_PropertyAccuracy_High.CheckedChanged
        TorneviaInitializedFlag = False
        If TXT_Pressure.Text <> "" And TXT_Temperature.Text <> "" Then
            Call CalculateTorneviaProps()
        End If

    End Sub

	Private Sub OPT_PropertyAccuracy_Standard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_PropertyAccuracy_Standard.CheckedChanged

		' Same as the high-accuracy handler: the flag is cleared, and recalculation waits for both
		' pressure and temperature text.
		TorneviaInitializedFlag = False
		If TXT_Pressure.Text <> "" And TXT_Temperature.Text <> "" Then
			Call CalculateTorneviaProps()
		End If

	End Sub

	Private Sub OPT_PropertyVariation_Constant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_PropertyVariation_Constant.CheckedChanged
		' The current model is saved before the list is reloaded, because reloading replaces the
		' items.
		Dim NonNewtModel As viscModelConsts 'Used to avoid reload issue.

        If OPT_PropertyVariation_Constant.Checked = False Then GoTo ExitPoint

        ' Constant properties disable the constant-density option and hide the variable-property
        ' note.
        HeatTransferPropertiesChanged = True
        CHK_ConstantDensity.Enabled = False
        CHK_ConstantDensity.CheckState = System.Windows.Forms.CheckState.Unchecked
        LBL_PropNote.Visible = False

		'Load the viscosity model selection box with the
		'defaults since they may not be loaded.
        DoNotChangeSelection = True
        NonNewtModel = CType(CMB_ViscModel.AFTListSelectedValue(), viscModelConsts)

		Call Load_ViscModel_Text(CMB_ViscModel, False)

        CMB_ViscModel.AFTListSetSelectedItem(NonNewtModel)
        DoNotChangeSelection = False

        ' The non-Newtonian frame shows only in system-properties usage with a model other than
        ' Newtonian, Wilson-Addie-Clift or SRC 2-layer.
        If mvarFormUsageType = formusageEnum.formusageSystemProperties And CMB_ViscModel.SelectedItem.Value <> GlobalMod.viscModelConsts.viscNewtonian And CMB_ViscModel.SelectedItem.Value <> GlobalMod.viscModelConsts.viscWilsonAddieClift And CMB_ViscModel.SelectedItem.Value <> GlobalMod.viscModelConsts.viscSRC2Layer Then
			FRM_KNonNewtonian.Visible = True
		Else
			FRM_KNonNewtonian.Visible = False
		End If

        TXT_NewtonianOnlyWarning.Visible = False

		' Below complexity level 100 in system-properties usage, the fittings and non-Newtonian
		' frames are shown whatever model was chosen above.
		If mvarFormUsageType = formusageEnum.formusageSystemProperties And GlobalMod.ComplexityLevel < 100 Then
			FRM_NSLFittings.Visible = True
			FRM_KNonNewtonian.Visible = True
		End If

ExitPoint:

	End Sub

	''' <summary>
	''' Turns on temperature-dependent properties and shows variable-property note 2 in
	''' system-properties usage.
	''' </summary>
	Private Sub OPT_PropertyVariation_HT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_PropertyVariation_HT.CheckedChanged

		If OPT_PropertyVariation_HT.Checked = False Then GoTo ExitPoint

        HeatTransferPropertiesChanged = True
        CHK_ConstantDensity.Enabled = True
        CHK_ConstantDensity.CheckState = System.Windows.Forms.CheckState.Unchecked

        If mvarFormUsageType = formusageEnum.formusageSystemProperties Then
            LBL_PropNote.Visible = True
            LBL_PropNote.Text = GetVariablePropertyNote(2)
        End If

		'Force all viscosity models to be available.
		Call Load_ViscModel_Text(CMB_ViscModel, True)
		FRM_KNonNewtonian.Visible = False
		TXT_NewtonianOnlyWarning.Visible = True

		If mvarFormUsageType = formusageEnum.formusageSystemProperties And GlobalMod.ComplexityLevel < 100 Then
			FRM_NSLFittings.Visible = True
			FRM_KNonNewtonian.Visible = True
		End If

ExitPoint:

	End Sub

	''' <summary>
	''' Same as the heat-transfer option, but uses note 3.
	''' </summary>
	Private Sub OPT_PropertyVariation_HTMultFluid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_PropertyVariation_HTMultFluid.CheckedChanged
		If OPT_PropertyVariation_HTMultFluid.Checked = False Then GoTo ExitPoint

        HeatTransferPropertiesChanged = True
        CHK_ConstantDensity.Enabled = True
        CHK_ConstantDensity.CheckState = System.Windows.Forms.CheckState.Unchecked

        If mvarFormUsageType = formusageEnum.formusageSystemProperties Then
            LBL_PropNote.Visible = True
            LBL_PropNote.Text = GetVariablePropertyNote(3)
        End If

		'Force all viscosity models to be available.
		Call Load_ViscModel_Text(CMB_ViscModel, True)
		FRM_KNonNewtonian.Visible = False
		TXT_NewtonianOnlyWarning.Visible = True

		If mvarFormUsageType = formusageEnum.formusageSystemProperties And GlobalMod.ComplexityLevel < 100 Then
			FRM_NSLFittings.Visible = True
			FRM_KNonNewtonian.Visible = True
		End If

        ' The constant-density box is enabled above and disabled again here, so for this option it
        ' ends disabled and unchecked.
        CHK_ConstantDensity.Enabled = False
        CHK_ConstantDensity.CheckState = System.Windows.Forms.CheckState.Unchecked

ExitPoint:

	End Sub

End Class
