' Event handlers and property-transfer routines for the system properties form. Clicks on the
' available-fluid list and the project-fluid tree switch Add, Remove, Edit Mixture, alias and Add
' To Database on or off, based on the fluid type the form reports. The mixture buttons open a
' modal CreateMixtureForm, then select the first tree node and pass it to
' TVW_ProjectFluids_NodeClick so the buttons match the new list. The transfer routines reload the
' shared CurrentFluidObj through SetUpCustomFluidData, evaluate density, viscosity and vapor
' pressure at the entered temperature or percentage, convert them to the chosen units and write
' the formatted results into the text boxes.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class SystemPropertiesForm_Fathom
	Inherits System.Windows.Forms.Form
	
	Private Sub LVW_AvailableFluids_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LVW_AvailableFluids.ItemSelectionChanged
		' Add is enabled for custom and pure fluids, for Tornevia only while Tornevia is available,
		' and never for multi, mixture or standard.
		Select Case GetFluidTypeFromForm
			Case FluidTypeEnum.FluidTypeMulti, FluidTypeEnum.FluidTypeMixture, FluidTypeEnum.FluidTypeStandard
				BTN_Add.Enabled = False
			Case FluidTypeEnum.FluidTypeCustom
				BTN_Add.Enabled = True
			Case FluidTypeEnum.FluidTypeTornevia
				If TorneviaStatus = TorneviaStatusEnum.torneviaLoaded Then
					BTN_Add.Enabled = True
				Else
					BTN_Add.Enabled = False
				End If
			Case FluidTypeEnum.FluidTypePureFluid
				BTN_Add.Enabled = True
		End Select
	End Sub
	
	''' <summary>
	''' A double-click runs the Add button's own click handler, but only when the Add state set
	''' above allows it.
	''' </summary>
	Private Sub LVW_AvailableFluids_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LVW_AvailableFluids.DoubleClick
		If BTN_Add.Enabled Then
			BTN_Add_Click(BTN_Add, New System.EventArgs())
		End If
	End Sub
	
	''' <summary>
	''' Each mouse press re-runs the Add check, so the button state is refreshed on every press and
	''' not only when the selection changes.
	''' </summary>
	Private Sub LVW_AvailableFluids_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LVW_AvailableFluids.MouseDown
		LVW_AvailableFluids_ClickEvent(LVW_AvailableFluids, New System.EventArgs())
	End Sub
	
	
	
	Private Sub SSTab_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab.SelectedPageChanged
		'show one tab at a time
		DisableTabs(SSTab)
	End Sub
	
	''' <summary>
	''' Replays a synthetic single left click on the currently selected node so NodeClick refreshes
	''' the buttons; nothing happens when no node is selected.
	''' </summary>
	Private Sub TVW_ProjectFluids_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TVW_ProjectFluids.MouseDown
		
		With TVW_ProjectFluids
			If .SelectedNode Is Nothing Then Exit Sub
			TVW_ProjectFluids_NodeClick(TVW_ProjectFluids, New System.Windows.Forms.TreeNodeMouseClickEventArgs(.SelectedNode, System.Windows.Forms.MouseButtons.Left, 1, 0, 0))
		End With
		
	End Sub
	
	Friend Sub TVW_ProjectFluids_NodeClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVW_ProjectFluids.NodeMouseClick
		' When EXE_Mode is set, any runtime error here is skipped and execution continues with the
		' next statement, so buttons may keep their earlier state.
		If EXE_Mode Then On Error Resume Next
		
		' Remove is never enabled for LDB fluids. Otherwise it needs a top-level node (no Parent)
		' and a non-zero GetOption result for the tab folder; VB's And evaluates both sides.
		If GetFluidTypeFromForm = FluidTypeEnum.FluidTypeLDB Then
			BTN_Remove.Enabled = False
		ElseIf CBool(eventArgs.Node.Parent Is Nothing And GetOption(_FRM_TabFolder_0, -1) <> 0) Then 
			BTN_Remove.Enabled = True
		Else
			BTN_Remove.Enabled = False
		End If
		
		' Edit Mixture follows the type derived from the clicked node's Tag, not the form-wide
		' fluid type used for the other buttons.
		If SysPropFluidType(eventArgs.Node.Tag) = FluidTypeEnum.FluidTypeCustom Then
			BTN_EditMixture.Enabled = True
		Else
			BTN_EditMixture.Enabled = False
		End If
		
		With eventArgs
			' String.IndexOf is case-sensitive even under Option Compare Text. Only nodes whose
			' text lacks "(mixture)" get an editable alias.
			If .Node.Text.IndexOf("(mixture)") = -1 Then
				TXT_Alias.Enabled = True
				LBL_Alias.Enabled = True
				BTN_ResetAlias.Enabled = True
				' The Tag keeps the node text after RemoveEndParentheticalString, and that name is
				' the key for GetAliasName and for later alias edits.
				TXT_Alias.Tag = RemoveEndParentheticalString(.Node.Text)
				TXT_Alias.Text = GetAliasName(CStr(TXT_Alias.Tag))
			Else
				TXT_Alias.Enabled = False
				LBL_Alias.Enabled = False
				BTN_ResetAlias.Enabled = False
				' Mixture nodes get an empty Tag and text, so no stale alias key from an earlier
				' node remains.
				TXT_Alias.Tag = ""
				TXT_Alias.Text = ""
			End If
			
			' Only Custom fluids, and RefProp nodes whose Tag is "n0", can be added to the
			' database; every other type disables the button.
			Select Case GetFluidTypeFromForm
				Case FluidTypeEnum.FluidTypeCustom
					BTN_AddToDatabase.Enabled = True
				Case FluidTypeEnum.FluidTypeRefProp
					If .Node.Tag = "n0" Then
						BTN_AddToDatabase.Enabled = True
					Else
						BTN_AddToDatabase.Enabled = False
					End If
				Case FluidTypeEnum.FluidTypeTornevia, FluidTypeEnum.FluidTypeLDB
					BTN_AddToDatabase.Enabled = False
				Case Else
					BTN_AddToDatabase.Enabled = False
			End Select
			
		End With
		
	End Sub
	
	Private Sub BTN_CreateMixture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CreateMixture.Click
		' The wait cursor covers only form construction and setup. It is reset before ShowDialog
		' so the modal dialog shows the normal cursor.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Dim TempCreateMixForm As CreateMixtureForm
		TempCreateMixForm = New CreateMixtureForm
		
		With TempCreateMixForm
			' The dialog gets a reference back to this form and a fresh empty CFluid, so it starts
			' a new mixture instead of editing the selected one.
			.FORM_SystemProperties = Me
			.EditMode = False
			.Text = "Create Mixture"
			.TempMixFluid = New CFluid
		End With
		
		'Setup Form
		SetupMixtureForm(TempCreateMixForm)
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		'Show Form
		TempCreateMixForm.ShowDialog()
		' ShowDialog does not dispose the form when it closes, so it is disposed explicitly once
		' the modal session ends.
		TempCreateMixForm.Dispose()
		
		'Determine which fluid should be initially selected
		If TVW_ProjectFluids.Nodes.Count = 0 Then
			BTN_CreateMixture.Enabled = True
		Else
			
			TVW_ProjectFluids.SelectedNode = TVW_ProjectFluids.Nodes.Item(0)
			With TVW_ProjectFluids.Nodes.Item(0)
				TVW_ProjectFluids_NodeClick(TVW_ProjectFluids, New System.Windows.Forms.TreeNodeMouseClickEventArgs(TVW_ProjectFluids.Nodes.Item(0), System.Windows.Forms.MouseButtons.Left, 1, 0, 0))
			End With
			
			With TXT_Pressure
				If .Enabled And .Visible Then
					.Focus()
				End If
			End With
			
			' Calculate is enabled only when at least one project fluid exists;
			' ArrangeControlStates then runs with the new first node already selected.
			BTN_Calculate.Enabled = True
			ArrangeControlStates()
		End If
		' Cleared after every Create Mixture dialog, whether fluids remain or not.
		TorneviaInitializedFlag = False
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	
	''' <summary>
	''' Needs a selected tree node, because its text becomes the mixture name. The button is enabled
	''' only by NodeClick on a custom-type node.
	''' </summary>
	Private Sub BTN_EditMixture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditMixture.Click
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Dim TempCreateMixForm As CreateMixtureForm
		TempCreateMixForm = New CreateMixtureForm
		
		With TempCreateMixForm
			.FORM_SystemProperties = Me
			.Text = "Edit Mixture"
		End With
		
		'Setup Form
		SetupMixtureForm(TempCreateMixForm)
		
		With TempCreateMixForm
			' EditMode and the name are set after SetupMixtureForm and before SetupEditMixtures,
			' so the edit setup sees both.
			.EditMode = True
			.TXT_NewMixtureName.Text = RemoveEndParentheticalString(TVW_ProjectFluids.SelectedNode.Text)
			.SetupEditMixtures()
		End With
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		TempCreateMixForm.ShowDialog()
		TempCreateMixForm.Dispose()
		
		TorneviaInitializedFlag = False

		'Determine which fluid should be initially selected
		If TVW_ProjectFluids.Nodes.Count > 0 Then
			TVW_ProjectFluids.SelectedNode = TVW_ProjectFluids.Nodes.Item(0)
			With TVW_ProjectFluids.Nodes.Item(0)
				TVW_ProjectFluids_NodeClick(TVW_ProjectFluids, New System.Windows.Forms.TreeNodeMouseClickEventArgs(TVW_ProjectFluids.Nodes.Item(0), System.Windows.Forms.MouseButtons.Left, 1, 0, 0))
			End With
			
			With TXT_Pressure
				If .Enabled And .Visible Then
					.Focus()
				End If
			End With
			
			TXT_Pressure_Leave(TXT_Pressure, New System.EventArgs())
		End If
		
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	''' <summary>
	''' Returns -1 when the entered value is outside the fluid's range and 0 when it is inside. The
	''' limits are inclusive, and fluid types not listed below fall through with the default 0.
	''' </summary>
	Private Function OutOfTemperatureRange() As Integer
		If EXE_Mode Then On Error Resume Next
		
		'DetermineS AND VERIFIES IF USER HAS ENTERED A TEMPERATURE VALUE THAT OUT OF
		' VALUES THAT MERE BROUGHT IN FROM THE MASTER FILE
		
		Dim TestValue As Single
		Dim TestStr As String
		Dim ErrorCode As Integer
		
		Select Case GetFluidTypeFromForm
			Case FluidTypeEnum.FluidTypeCustom
				' For custom fluids the first project node is reloaded into CurrentFluidObj, so
				' its MinTemp and MaxTemp limits are current.
				TestStr = TVW_ProjectFluids.Nodes(0).Text
				SetUpCustomFluidData(TestStr, CurrentFluidObj, 0, ErrorCode)
				
				Select Case CurrentFluidObj.IndependentVariableType
					' Type 0 converts the entry into the fluid's own temperature units. Types 1
					' and 2 compare the raw percentage. For example, with limits 32..212 in the
					' fluid's units, 100 C converts to 212 and passes, while 101 C gives 213.8 and
					' returns -1.
					Case 0 'Temperature
						TestValue = ConvertTemperature(CSingle(TXT_Temperature.Text), CMB_TemperatureUnits.Text, CurrentFluidObj.TemperatureUnits)
					Case 1 'PercentMass
						TestValue = CSingle(TXT_Temperature.Text)
					Case 2 'PercentVolume
						TestValue = CSingle(TXT_Temperature.Text)
				End Select
				
				If TestValue < CurrentFluidObj.MinTemp Then
					OutOfTemperatureRange = -1
				ElseIf TestValue > CurrentFluidObj.MaxTemp Then 
					OutOfTemperatureRange = -1
				Else
					OutOfTemperatureRange = 0
				End If
				
			Case FluidTypeEnum.FluidTypeTornevia, FluidTypeEnum.FluidTypeMixture
				' Tornevia and mixture fluids are checked in the preferred temperature units
				' against TempMinTemperature and TempMaxTemperature, but an LDB fluid (IsLDBFluid)
				' always passes.
				TestValue = ConvertTemperature(CSingle(TXT_Temperature.Text), CMB_TemperatureUnits.Text, ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
				
				If IsLDBFluid = True Then
					OutOfTemperatureRange = 0
				ElseIf TestValue < TempMinTemperature Then 
					OutOfTemperatureRange = -1
				ElseIf TestValue > TempMaxTemperature Then 
					OutOfTemperatureRange = -1
				Else
					OutOfTemperatureRange = 0
				End If
				
			Case FluidTypeEnum.FluidTypeLDB, FluidTypeEnum.FluidTypeMulti, FluidTypeEnum.FluidTypePureFluid
				TestValue = ConvertTemperature(CSingle(TXT_Temperature.Text), CMB_TemperatureUnits.Text, ParameterData.PreferredUnits(UNIT_TYPE_TEMPERATURE))
				
				If TestValue < TempMinTemperature Then
					OutOfTemperatureRange = -1
				ElseIf TestValue > TempMaxTemperature Then 
					OutOfTemperatureRange = -1
				Else
					OutOfTemperatureRange = 0
				End If
				
		End Select
	End Function
	
	''' <summary>
	''' Recomputes the custom fluid's displayed properties from the form's temperature or
	''' percentage. The ByRef CloseFormFlag is not assigned in this body.
	''' </summary>
	Private Sub TransferCustomPropertyData(ByRef CloseFormFlag As Boolean)
		'THIS SUB IS CALLED FROM RUNCALCLLICK.  IT  DETERMINES IF     '
		'PROPERTY CHANGES MERE MADE HERE                       '
		If EXE_Mode Then On Error Resume Next
		
		Dim CalcDensity As Single
		Dim CalcViscosity As Single
		Dim CalcVaporPres As Single
		Dim ErrorCode As Integer
		Dim AbsTemperature As Single
		
		
		Dim TempUnitString As String
		
		Dim CalcViscK As Single
		Dim CalcViscN As Single
		
		Dim YieldStress As Single
		Dim TempName As String
		Dim ErrorFlag As Boolean
		
		CalcDensity = 0 '
		CalcViscosity = 0
		CalcVaporPres = 0 '
		CalcViscN = 0
		
		' The alias is saved before SetUpCustomFluidData reloads CurrentFluidObj and restored
		' afterwards, so the reload does not replace it.
		TempName = CurrentFluidObj.FluidNameAlias
		
		'Load Current Fluid FROM FORM
		SetUpCustomFluidData((TVW_ProjectFluids.Nodes(0).Text), CurrentFluidObj, 0, ErrorCode)
		
		CurrentFluidObj.FluidNameAlias = TempName
		
		Select Case CurrentFluidObj.IndependentVariableType
			Case 0 'Temperature
				AbsTemperature = ConvertTemperature(CSingle(TXT_Temperature.Text), CMB_TemperatureUnits.Text, CurrentFluidObj.TemperatureUnits)
			Case 1 'PercentMass
				AbsTemperature = CSingle(TXT_Temperature.Text)
			Case 2 'PercentVolume
				AbsTemperature = CSingle(TXT_Temperature.Text)
		End Select
		
		
		' Density is converted in two steps, from the fluid's units to lbm/ft3 and then to the
		' chosen units. With no unit selected it stays in the fluid's own units.
		CalcDensity = CurrentFluidObj.GetDensityValue(AbsTemperature)
		TempUnitString = CMB_DensityUnits.Text
		If Not String.IsNullOrEmpty(TempUnitString) Then
			CalcDensity = (CalcDensity * Convert_To_lbm_ft3(CurrentFluidObj.DensityUnits)) * Convert_From_lbm_ft3(TempUnitString)
		End If
		
		' Values below 0.001 (including zero and negatives) or at or above 10000 use scientific
		' format; others use fixed format. For example, 0.0005 gives "5.0000e-04" and 62.4 gives
		' "62.4".
		If CalcDensity < 0.001 Or CalcDensity >= 10000 Then
			TXT_Density.Text = Format(CalcDensity, "0.0000e+00")
		Else
			TXT_Density.Text = Format(CalcDensity, "###0.0####")
		End If
		
		CalcViscosity = CurrentFluidObj.GetViscosityValue(AbsTemperature)
		
		TempUnitString = CMB_ViscosityUnits.Text
		' Unlike density, viscosity is converted whether or not a unit is selected.
		CalcViscosity = (CalcViscosity * Convert_To_lbm_p_sec_ft(CurrentFluidObj.ViscosityUnits)) * Convert_From_lbm_p_sec_ft(TempUnitString)
		
		If CalcViscosity < 0.001 Or CalcViscosity >= 10000 Then
			TXT_Viscosity.Text = Format(CalcViscosity, "0.0000e+00")
		Else
			TXT_Viscosity.Text = Format(CalcViscosity, "###0.0####")
		End If
		
		
		' Vapor pressure is shown only when the fluid has vapor pressure units and the temperature
		' combo's Tag marks a temperature state. Otherwise the text box keeps its previous value.
		If UnitsExist(CurrentFluidObj.VaporPressureUnits) And CInteger(CMB_TemperatureUnits.Tag) = StateVariableEnum.StateTemperature Then
			
			CalcVaporPres = CurrentFluidObj.GetVaporPressureValue(AbsTemperature)
			TempUnitString = CMB_VaporPressureUnits.Text
			CalcVaporPres = ConvertPressure(CalcVaporPres, CurrentFluidObj.VaporPressureUnits, TempUnitString)
			
			If CalcVaporPres < 0.001 Or CalcVaporPres >= 10000 Then
				TXT_VaporPressure.Text = Format(CalcVaporPres, "0.0000e+00")
			Else
				TXT_VaporPressure.Text = Format(CalcVaporPres, "###0.0####")
			End If
		End If
		
		'Update bingham properties:
		If FluidIsBingham = True Then
			
			' For Bingham fluids, the viscosity model list is rebuilt with the single Measured
			' entry, which is then selected.
			With CMB_ViscModel
				.BindStart()
				.AFTListAdd(COMPDATA.SystemData.ViscosityData.GetViscText((ViscosityKeys.ViscosityModelMeasured)), ViscosityKeys.ViscosityModelMeasured)
				.BindEnd()
				.SelectedIndex = 0
			End With
			
			If UnitsExist(CurrentFluidObj.RigidityCoefUnits) Then 'K
				CalcViscK = CurrentFluidObj.GetRigidityCoefValue(AbsTemperature)
				TempUnitString = CMB_ViscModelUnits_K.Text
				' If a K unit is selected, K is converted into it. If not, the combo is set to the
				' fluid's own unit, added first when Change_ComboBox_ListIndex cannot find it, and
				' K keeps its original units.
				If UnitsExist(TempUnitString) Then
					CalcViscK = CalcViscK * GetConversionFactor(UnitsTypeEnum.UnitsTypeViscosity, CurrentFluidObj.RigidityCoefUnits, TempUnitString)
				Else 'Use original units
					TXT_ViscModelValue_K.Text = ""
					TempUnitString = CurrentFluidObj.RigidityCoefUnits
					ErrorFlag = Change_ComboBox_ListIndex(CMB_ViscModelUnits_K, TempUnitString)
					If Not ErrorFlag Then
						CMB_ViscModelUnits_K.Items.Add(TempUnitString)
						ErrorFlag = Change_ComboBox_ListIndex(CMB_ViscModelUnits_K, TempUnitString)
					End If
				End If
				
				If CalcViscK < 0.001 Or CalcViscK >= 10000 Then
					TXT_ViscModelValue_K.Text = Format(CalcViscK, "0.0000e+00")
				Else
					TXT_ViscModelValue_K.Text = Format(CalcViscK, "###0.0####")
				End If
			End If
			
			
			If UnitsExist(CurrentFluidObj.YieldStressUnits) Then 'N
				
				YieldStress = CurrentFluidObj.GetYieldStressValue(AbsTemperature)
				TempUnitString = CMB_ViscModelUnits_n.Text
				' Yield stress follows the same pattern as K but uses a pressure conversion. When
				' no unit is chosen, it keeps the fluid's yield stress units.
				If UnitsExist(TempUnitString) Then
					YieldStress = ConvertPressure(YieldStress, CurrentFluidObj.YieldStressUnits, TempUnitString)
				Else 'Use original units
					TXT_ViscModelValue_n.Text = ""
					TempUnitString = CurrentFluidObj.YieldStressUnits
					ErrorFlag = Change_ComboBox_ListIndex(CMB_ViscModelUnits_n, TempUnitString)
					If Not ErrorFlag Then
						CMB_ViscModelUnits_n.Items.Add(TempUnitString)
						ErrorFlag = Change_ComboBox_ListIndex(CMB_ViscModelUnits_n, TempUnitString)
					End If
				End If
				
				If YieldStress < 0.001 Or YieldStress >= 10000 Then
					TXT_ViscModelValue_n.Text = Format(YieldStress, "0.0000e+00")
				Else
					TXT_ViscModelValue_n.Text = Format(YieldStress, "###0.0####")
				End If
			End If
			
			EnableTextBox(TXT_ViscModelValue_K)
			EnableTextBox(TXT_ViscModelValue_n)
		End If
		
		' Normal mode clears the solids data. Advanced slurry mode transfers solids at ambient
		' pressure and the computed temperature, then fills the slurry fields from the True-flag
		' variants of the density and viscosity calls.
		If FormDisplayMode = formmodeEnum.formmodeNormal Then
			ResetSolidsObjInfo()
		ElseIf FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then 
			TransferSolidsInfo(COMPDATA.SystemData.PAmbientPSIA, AbsTemperature)
			CalcDensity = CurrentFluidObj.GetDensityValue(AbsTemperature, True)
			TempUnitString = CMB_DensityUnits.Text
			If Not String.IsNullOrEmpty(TempUnitString) Then
				CalcDensity = (CalcDensity * Convert_To_lbm_ft3(CurrentFluidObj.DensityUnits)) * Convert_From_lbm_ft3(TempUnitString)
			End If
			
			If CalcDensity < 0.001 Or CalcDensity >= 10000 Then
				TXT_SlurryDensityAdv.Text = Format(CalcDensity, "0.0000e+00")
			Else
				TXT_SlurryDensityAdv.Text = Format(CalcDensity, "###0.0####")
			End If
			
			
			CalcViscosity = CurrentFluidObj.GetViscosityValue(AbsTemperature, True)
			TempUnitString = CMB_ViscosityUnits.Text
			CalcViscosity = (CalcViscosity * Convert_To_lbm_p_sec_ft(CurrentFluidObj.ViscosityUnits)) * Convert_From_lbm_p_sec_ft(TempUnitString)
			
			If CalcViscosity < 0.001 Or CalcViscosity >= 10000 Then
				TXT_SlurryViscosityAdv.Text = Format(CalcViscosity, "0.0000e+00")
			Else
				TXT_SlurryViscosityAdv.Text = Format(CalcViscosity, "###0.0####")
			End If
			
			
			' Here the vapor pressure check uses the fluid's IndependentVariableType, not the
			' temperature combo's Tag as above.
			If UnitsExist(CurrentFluidObj.VaporPressureUnits) And CurrentFluidObj.IndependentVariableType = StateVariableEnum.StateTemperature Then
				CalcVaporPres = CurrentFluidObj.GetVaporPressureValue(AbsTemperature)
				TempUnitString = CMB_VaporPressureUnits.Text
				CalcVaporPres = ConvertPressure(CalcVaporPres, CurrentFluidObj.VaporPressureUnits, TempUnitString)
				
				If CalcVaporPres < 0.001 Or CalcVaporPres >= 10000 Then
					TXT_SlurryVaporPressureAdv.Text = Format(CalcVaporPres, "0.0000e+00")
				Else
					TXT_SlurryVaporPressureAdv.Text = Format(CalcVaporPres, "###0.0####")
				End If
			End If
			
			
		End If
		
		' Database-backed types take heat-transfer availability from TableCurve.HT_Applicable. All
		' others, including Custom, ask HTModel with the freshly loaded fluid.
		Select Case GetFluidTypeFromForm
			Case FluidTypeEnum.FluidTypeTornevia, FluidTypeEnum.FluidTypeMixture, FluidTypeEnum.FluidTypeLDB, FluidTypeEnum.FluidTypePureFluid, FluidTypeEnum.FluidTypeMulti
				COMPDATA.SystemData.HeatXferAvailable = TableCurve.HT_Applicable
			Case Else
				COMPDATA.SystemData.HeatXferAvailable = HTModel(CurrentFluidObj)
		End Select
		
		
	End Sub
	
	''' <summary>
	''' Fills the simple-slurry tab. The carrier is always loaded as "Water at 1 atm"; its
	''' pure-fluid properties fill one set of boxes and the slurry properties, after the solids
	''' transfer, fill the other.
	''' </summary>
	Private Sub TransferSimpleSlurryPropertyData()
		If EXE_Mode Then On Error Resume Next
		
		Dim CalcDensity As Single
		Dim CalcViscosity As Single
		Dim CalcVaporPres As Single
		Dim ErrorCode As Integer
		Dim AbsTemperature As Single
		
		Dim TempUnitString As String
		
		CalcDensity = 0
		CalcViscosity = 0
		CalcVaporPres = 0
		
		' The flag starts True and is cleared only when the temperature is outside the water's
		' MinTemp..MaxTemp range. The calculations below still run either way.
		CloseFormFlag = True
		
		'Load Current Fluid FROM DATABASE
		SetUpCustomFluidData("Water at 1 atm", CurrentFluidObj, 0, ErrorCode)
		
		CurrentFluidObj.FluidNameAlias = TXT_SlurryAlias.Text
		
		Select Case CurrentFluidObj.IndependentVariableType
			Case 0 'Temperature
				' Type 0 reads the simple tab's temperature and units. Types 1 and 2 read
				' TXT_Temperature from the main tab.
				AbsTemperature = ConvertTemperature(CSingle(TXT_SimpleTemperature.Text), CMB_SimpleTemperatureUnits.Text, CurrentFluidObj.TemperatureUnits)
			Case 1 'PercentMass
				AbsTemperature = CSingle(TXT_Temperature.Text)
			Case 2 'PercentVolume
				AbsTemperature = CSingle(TXT_Temperature.Text)
		End Select
		
		If AbsTemperature < CurrentFluidObj.MinTemp Then
			CloseFormFlag = False
		ElseIf AbsTemperature > CurrentFluidObj.MaxTemp Then 
			CloseFormFlag = False
		End If
		
		CalcDensity = CurrentFluidObj.GetDensityValue(AbsTemperature)
		TempUnitString = CMB_SlurryDensityUnits.Text
		If Not String.IsNullOrEmpty(TempUnitString) Then
			CalcDensity = (CalcDensity * Convert_To_lbm_ft3(CurrentFluidObj.DensityUnits)) * Convert_From_lbm_ft3(TempUnitString)
		End If
		
		If CalcDensity < 0.001 Or CalcDensity >= 10000 Then
			TXT_PureFluidDensity.Text = Format(CalcDensity, "0.0000e+00")
		Else
			TXT_PureFluidDensity.Text = Format(CalcDensity, "###0.0####")
		End If
		
		CalcViscosity = CurrentFluidObj.GetViscosityValue(AbsTemperature)
		TempUnitString = CMB_SlurryViscosityUnits.Text
		CalcViscosity = (CalcViscosity * Convert_To_lbm_p_sec_ft(CurrentFluidObj.ViscosityUnits)) * Convert_From_lbm_p_sec_ft(TempUnitString)
		If CalcViscosity < 0.001 Or CalcViscosity >= 10000 Then
			TXT_PureFluidViscosity.Text = Format(CalcViscosity, "0.0000e+00")
		Else
			TXT_PureFluidViscosity.Text = Format(CalcViscosity, "###0.0####")
		End If
		
		If UnitsExist(CurrentFluidObj.VaporPressureUnits) And CurrentFluidObj.IndependentVariableType = StateVariableEnum.StateTemperature Then
			CalcVaporPres = CurrentFluidObj.GetVaporPressureValue(AbsTemperature)
			TempUnitString = CMB_SlurryVPUnits.Text
			CalcVaporPres = ConvertPressure(CalcVaporPres, CurrentFluidObj.VaporPressureUnits, TempUnitString)
			If CalcVaporPres < 0.001 Or CalcVaporPres >= 10000 Then
				TXT_PureFluidVP.Text = Format(CalcVaporPres, "0.0000e+00")
			Else
				TXT_PureFluidVP.Text = Format(CalcVaporPres, "###0.0####")
			End If
		End If
		
		' Solids data must be transferred before the True-flag density and viscosity calls, whose
		' results fill the slurry boxes rather than the pure-fluid ones.
		TransferSolidsInfo(COMPDATA.SystemData.PAmbientPSIA, AbsTemperature)
		CalcDensity = CurrentFluidObj.GetDensityValue(AbsTemperature, True)
		TempUnitString = CMB_SlurryDensityUnits.Text
		If Not String.IsNullOrEmpty(TempUnitString) Then
			CalcDensity = (CalcDensity * Convert_To_lbm_ft3(CurrentFluidObj.DensityUnits)) * Convert_From_lbm_ft3(TempUnitString)
		End If
		If CalcDensity < 0.001 Or CalcDensity >= 10000 Then
			TXT_SlurryDensity.Text = Format(CalcDensity, "0.0000e+00")
		Else
			TXT_SlurryDensity.Text = Format(CalcDensity, "###0.0####")
		End If
		CalcViscosity = CurrentFluidObj.GetViscosityValue(AbsTemperature, True)
		TempUnitString = CMB_SlurryViscosityUnits.Text
		CalcViscosity = (CalcViscosity * Convert_To_lbm_p_sec_ft(CurrentFluidObj.ViscosityUnits)) * Convert_From_lbm_p_sec_ft(TempUnitString)
		If CalcViscosity < 0.001 Or CalcViscosity >= 10000 Then
			TXT_SlurryViscosity.Text = Format(CalcViscosity, "0.0000e+00")
		Else
			TXT_SlurryViscosity.Text = Format(CalcViscosity, "###0.0####")
		End If
		If UnitsExist(CurrentFluidObj.VaporPressureUnits) And CurrentFluidObj.IndependentVariableType = StateVariableEnum.StateTemperature Then
			CalcVaporPres = CurrentFluidObj.GetVaporPressureValue(AbsTemperature)
			TempUnitString = CMB_SlurryVPUnits.Text
			CalcVaporPres = ConvertPressure(CalcVaporPres, CurrentFluidObj.VaporPressureUnits, TempUnitString)
			If CalcVaporPres < 0.001 Or CalcVaporPres >= 10000 Then
				TXT_SlurryVP.Text = Format(CalcVaporPres, "0.0000e+00")
			Else
				TXT_SlurryVP.Text = Format(CalcVaporPres, "###0.0####")
			End If
		End If
		
		' Environmental data is transferred last, after every property box on the slurry tab has
		' been filled.
		TransferEnvironmentalData()
		
	End Sub
	
End Class
