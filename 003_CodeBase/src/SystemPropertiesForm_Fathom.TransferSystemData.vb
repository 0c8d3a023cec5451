Option Compare Text

Partial Friend Class SystemPropertiesForm_Fathom
	Inherits Form

#Region "Partial Window updates for Fathom"

	''' <summary>
	''' Writes the dialog's fluid and slurry settings into COMPDATA.SystemData, the pipes and the
	''' project fluid list. CancelXfer comes back True only when the user cancels the mixture
	''' choice, and the caller must then keep the form open.
	''' </summary>
	Private Sub TransferSystemData(ByRef CancelXfer As Boolean)

		Dim NameForm As New NameForm
		Dim PSIndex As Integer
		Dim slMode As slurrymodeEnum
		Dim Ptr As Integer
		Dim Result As DialogResult
		Dim lblMessage As String
		Dim GOForm As GeneralOptionsForm
		Dim NewFluidName As String
		Dim vpCurr As fluidVariablePropertiesEnum
		Dim vpPrev As fluidVariablePropertiesEnum
		Dim PipeIndex As Integer
		Dim FluidChanged As Boolean
		Dim DefChanged As Boolean
		Dim Chk As Integer
		Dim DefaultUsed As Boolean

		''Return all the process system data
		If EXE_Mode Then
			' In EXE_Mode a failing statement is skipped and the next one runs, so a bad numeric
			' entry leaves the earlier stored value in place instead of stopping the transfer.
			On Error Resume Next
		End If

		'***NOTE: When updating system fluid data, update both through the selected pipe -
		'   CurrentFluidObj for FORMMDI(19) and also the defined project fluids object -
		'   COMPDATA.SystemData.ProjectFluid(PipeFluidObjectIndex). In variable property cases,
		'   don't need to write group custom fluids here, but should add a call to this
		'   subroutine in group custom fluid case for Eng. Analysis options
		Chk = 0
		' Cleared first so that every path except the mixture-dialog cancel reports success.
		CancelXfer = False

		'Determine what mode we are currently in and also the slurry type
		slMode = SlurryMode()

		' Simple slurry mode stores one fixed set of properties, and the variable-property,
		' heat-transfer and per-pipe fluid logic below is not run for it.
		If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Then

			'Clear the thermal mixtures list
			CurrentFluidObj.ClearAllMixtures()

			'Transfer the property data
			TransferSimpleSlurryPropertyData()

			COMPDATA.SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeSimple

			'Set this to none since simple
			COMPDATA.SystemData.SlurryCalcMethod = CType(GetOption(FRM_CalcMethod, -1), slurrycalcEnum)

			'Set these since they are used by some file writing routines
			COMPDATA.SystemData.VariableProperties = 0
			' File writing reads these fields even in simple mode, so they are set to fixed
			' neutral values rather than left from a previous mode.
			COMPDATA.SystemData.ConstantDensity = -1
			COMPDATA.SystemData.TorneviaPhase = 0
			COMPDATA.SystemData.HeatXferAvailable = False

			'Set this value to no correction
			COMPDATA.SystemData.KCorrectForNonnewtonian = 0
			COMPDATA.SystemData.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectNone

			' The junction list is still read from the form even though the correction itself is
			' set to none above.
			COMPDATA.SystemData.KCorrectForNonnewtonianJctsUsed = ReturnSelectedNonNewtonianJcts()
			COMPDATA.SystemData.UseATKFInTurbulent = False
			COMPDATA.SystemData.ATKFMethod = ATKFMethodEnum.atkfImproved

			' A saved count of zero is ignored, so the current fluid count is never wiped by an
			' empty saved copy.
			If SaveSystemData.NumberOfProjectFluids > 0 Then
				COMPDATA.SystemData.NumberOfProjectFluids = SaveSystemData.NumberOfProjectFluids
			End If

			If Not String.IsNullOrEmpty(TXT_SlurryDensity.Text) Then
				COMPDATA.SystemData.Density = CSingle(TXT_SlurryDensity.Text, False, False)
				COMPDATA.SystemData.DensityUnits = CMB_SlurryDensityUnits.Text
			Else
				COMPDATA.SystemData.DensityUnits = "None"
			End If

			If Not String.IsNullOrEmpty(TXT_SlurryViscosity.Text) Then
				COMPDATA.SystemData.Viscosity = CSingle(TXT_SlurryViscosity.Text, False, False)
				COMPDATA.SystemData.ViscosityUnits = CMB_SlurryViscosityUnits.Text
			Else
				COMPDATA.SystemData.ViscosityUnits = "None"
			End If

			If Not String.IsNullOrEmpty(TXT_SlurryVP.Text) Then
				COMPDATA.SystemData.VaporPressure = CSingle(TXT_SlurryVP.Text, False, False)
				COMPDATA.SystemData.VaporPressureUnits = CMB_SlurryVPUnits.Text
			Else
				COMPDATA.SystemData.VaporPressureUnits = "None"
			End If

			If Not String.IsNullOrEmpty(TXT_SimpleTemperature.Text) Then
				COMPDATA.SystemData.Temperature = CSingle(TXT_SimpleTemperature.Text, False, False)
				COMPDATA.SystemData.TemperatureUnits = CMB_SimpleTemperatureUnits.Text
			Else
				COMPDATA.SystemData.TemperatureUnits = "None"
			End If

			COMPDATA.SystemData.PressureUnits = "None"

			'Store the viscosity data for the system and the pipe curve definitions
			'by clearing the object and creating anew
			COMPDATA.SystemData.ViscosityData = Nothing
			' A new model object is made so that no constants from a previously chosen model carry
			' over.
			COMPDATA.SystemData.ViscosityData = New CViscosityModel()
			With COMPDATA.SystemData.ViscosityData

				'Viscosity model for the pipe (from model in full mode)
				.ViscosityModel = CMB_SlurryModel.SelectedItem.Value

				' Set the data is meeting NSL curve typing requirements to false
				CurrentFluidObj.NSLScaleDataUsed = ScaleUpDataUsed.dataNotUsed

				'Slurry data entered by the user
				Select Case .ViscosityModel
					Case viscositymodelTypeEnum.viscmodelNSLScaleUp, viscositymodelTypeEnum.viscmodelNSLSimple
						DefaultUsed = False

						If CurrentFluidObj.FluidType = FluidTypeEnum.fluidtypeStandard Then
							If CurrentFluidObj.NumSolidsAdded > 0 And CurrentFluidObj.SolidMassFraction > 0 Then
								DefaultUsed = True
							End If
						End If
				End Select
			End With    'SystemData.ViscosityData           -----------------------------------

			' Pruning runs after the counts above are set, so it works on the restored fluid list.
			RemoveUnusedProjectFluids()

		Else

			'Get the current projects slurry type
			If slMode = slurrymodeEnum.slurrymodeSettling Then
				If OPT_SlurryType_Advanced.Checked Then
					COMPDATA.SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeAdvanved
				Else
					COMPDATA.SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeNotSet
				End If

				'Save the slurry calculation method
				COMPDATA.SystemData.SlurryCalcMethod = CType(GetOption(FRM_CalcMethod, -1), slurrycalcEnum)

			ElseIf slMode = slurrymodeEnum.slurrymodeJalbelia Then
				COMPDATA.SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeAdvanved

				COMPDATA.SystemData.SlurryCalcMethod = slurrycalcEnum.slurrycalcDetailed

			Else    'Set this to none since not settling
				COMPDATA.SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeNotSet

				COMPDATA.SystemData.SlurryCalcMethod = slurrycalcEnum.slurrycalcDetailed

			End If    ' Determine the slurry type

			'Make sure to reset the fluid type since it most likely has changed
			CurrentFluidObj.FluidType = GetFluidTypeFromForm()

			' With no project fluids listed, the fluid can only be user-specified.
			If TVW_ProjectFluids.Nodes.Count = 0 Then CurrentFluidObj.FluidType = FluidTypeEnum.fluidtypeUser

			'Make certain that the pipe elevation densities  are converted
			'to the current units if necessary
			If GetOption(FRM_Constant, -1) = fluidVariablePropertiesEnum.fluidVariablePropertiesConstant Then
				' A pipe whose density or viscosity has no units cannot be converted, so it is
				' marked undefined and the process-system entry in FORMMDI is cleared, which
				' forces the pipe data to be entered again.
				For PipeIndex = 1 To MaxPipeIndex
					If Not UnitsExist(PipeObj(PipeIndex).FluidDensityUnits) Then
						PipeObj(PipeIndex).Defined = False
						FORMMDI(FormEnum.formProcessSystem) = False
					End If
				Next

				For PipeIndex = 1 To MaxPipeIndex
					If Not UnitsExist(PipeObj(PipeIndex).FluidViscosityUnits) Then
						PipeObj(PipeIndex).Defined = False
						FORMMDI(FormEnum.formProcessSystem) = False
					End If
				Next
			End If

			'Set this to change only if saturated properties are used
			COMPDATA.SystemData.TorneviaPhase = 0

			'Get the viscosity model and build the necessary grid on the form
			Select Case CurrentFluidObj.FluidType

				Case FluidTypeEnum.fluidtypeUser

					'OK - since the viscosity data will be transferred from the pipe defintions
					'form to the system table need to make at least one element in the project
					'fluid array
					If COMPDATA.SystemData.NumberOfProjectFluids = 0 Then
						' The pipe-definition viscosity data needs at least one project fluid slot
						' to be copied into.
						COMPDATA.SystemData.NumberOfProjectFluids = 1
					End If

					'Setting fluid name to user specified if "None" is used
					If Not String.IsNullOrEmpty(TXT_Alias.Text) Then
						CurrentFluidObj.FluidName = Clean_String(TXT_Alias.Text)
					Else
						' The name doubles as the alias below, so it is never left empty.
						CurrentFluidObj.FluidName = "User Specified"
					End If
					CurrentFluidObj.FluidNameAlias = CurrentFluidObj.FluidName

					ResetSolidsObjInfo()

				Case FluidTypeEnum.fluidtypeStandard
					SaveStandardFluid()
				Case FluidTypeEnum.fluidtypeTorneviaLiquid, FluidTypeEnum.fluidtypeTorneviaGas
					' Fluid type changed on the form
					' Set the phase of the fluid (liquid or vapor)
					COMPDATA.SystemData.TorneviaPhase = GetOption(FRM_TorneviaPhase, -1)

					SaveTorneviaFluid()

					'Re-calculate the mixture properties if this is a settling slurry
					If IsSettlingSlurryMode() Then CalculateTorneviaProps()

				Case FluidTypeEnum.fluidtypeSteam
					' Fluid type changed on the form
					' SaveSystemData.FluidType might or might not = FluidTypeEnum.fluidtypeSteam
					' Set the phase of the fluid (liquid or vapor)
					COMPDATA.SystemData.TorneviaPhase = GetOption(FRM_TorneviaPhase, -1)

					' Steam is saved through the standard routine, and its temperature limits and
					' units are then replaced with the steam-table values.
					SaveStandardFluid()

					With CurrentFluidObj
						.MaxTemp = TempMaxTemperature
						.MinTemp = TempMinTemperature
						.TemperatureUnits = GetAppUnitsForStmCalc(stmcalcPropEnum.stmcalcTemperature)
					End With

				Case FluidTypeEnum.fluidtypeBayer
					TransferBayerPropertyData(False)

				Case FluidTypeEnum.fluidtypeRefPropLiquid, FluidTypeEnum.fluidtypeRefPropvapor
					' Fluid type changed on the form
					' Set the phase of the fluid (liquid or vapor)
					COMPDATA.SystemData.TorneviaPhase = GetOption(FRM_TorneviaPhase, -1)

					' Transfers the property data to the SystemData and CurrentFluidObj objects
					SaveRefPropFluid()

					'Re-calculate the mixture properties if this is a settling slurry
					If IsSettlingSlurryMode() Then CalculateRefPropPropsForForm()

			End Select

			'Make sure to make certain that the constant density flag is set
			If CHK_ConstantDensity.CheckState = CheckState.Checked Then
				COMPDATA.SystemData.ConstantDensity = BoolState.boolTrue
			Else
				COMPDATA.SystemData.ConstantDensity = BoolState.boolFalse
			End If

			'Get properties data for cases where 1D slurry properties are used
			If (slMode = slurrymodeEnum.slurrymodeSettling And CurrentFluidObj.FluidType <> FluidTypeEnum.fluidtypeUser) Then

				'its a 1D slurry, nd FathomEX has a case - simple mode, detailed,
				' and ...if slurry type = block flow then go to the SimpleModeOK
				If Not String.IsNullOrEmpty(TXT_SlurryDensityAdv.Text) Then
					COMPDATA.SystemData.Density = CSingle(TXT_SlurryDensityAdv.Text, False, False)
					COMPDATA.SystemData.DensityUnits = CMB_DensityUnits.Text
				Else
					COMPDATA.SystemData.DensityUnits = "None"
				End If

				If Not String.IsNullOrEmpty(TXT_SlurryViscosityAdv.Text) Then
					COMPDATA.SystemData.Viscosity = CSingle(TXT_SlurryViscosityAdv.Text, False, False)
					COMPDATA.SystemData.ViscosityUnits = CMB_ViscosityUnits.Text
				Else
					COMPDATA.SystemData.ViscosityUnits = "None"
				End If

				If Not String.IsNullOrEmpty(TXT_SlurryVaporPressureAdv.Text) Then
					COMPDATA.SystemData.VaporPressure = CSingle(TXT_SlurryVaporPressureAdv.Text, False, False)
					COMPDATA.SystemData.VaporPressureUnits = CMB_VaporPressureUnits.Text
				Else
					COMPDATA.SystemData.VaporPressureUnits = "None"
				End If


			Else
				If Not String.IsNullOrEmpty(TXT_Density.Text) Then
					COMPDATA.SystemData.Density = CSingle(TXT_Density.Text, False, False)
					COMPDATA.SystemData.DensityUnits = CMB_DensityUnits.Text
				Else
					COMPDATA.SystemData.DensityUnits = "None"
				End If

				If Not String.IsNullOrEmpty(TXT_Viscosity.Text) Then
					COMPDATA.SystemData.Viscosity = CSingle(TXT_Viscosity.Text, False, False)
					COMPDATA.SystemData.ViscosityUnits = CMB_ViscosityUnits.Text
				Else
					COMPDATA.SystemData.ViscosityUnits = "None"
				End If

				If Not String.IsNullOrEmpty(TXT_VaporPressure.Text) Then
					COMPDATA.SystemData.VaporPressure = CSingle(TXT_VaporPressure.Text, False, False)
					COMPDATA.SystemData.VaporPressureUnits = CMB_VaporPressureUnits.Text
				Else
					COMPDATA.SystemData.VaporPressureUnits = "None"
				End If
			End If

			Select Case CurrentFluidObj.FluidType

				Case FluidTypeEnum.fluidtypeUser

					' A user fluid carries no temperature, so it is zeroed and given no units.
					COMPDATA.SystemData.Temperature = 0.0
					COMPDATA.SystemData.TemperatureUnits = "None"

				Case FluidTypeEnum.fluidtypeStandard, FluidTypeEnum.fluidtypeBayer
					If Not String.IsNullOrEmpty(TXT_Temperature.Text) Then
						COMPDATA.SystemData.Temperature = CSingle(TXT_Temperature.Text, False, False)
						COMPDATA.SystemData.TemperatureUnits = CMB_TemperatureUnits.Text
					Else
						COMPDATA.SystemData.TemperatureUnits = "None"
					End If
					' Standard and Bayer fluids take no pressure input, so any pressure units are
					' cleared.
					COMPDATA.SystemData.PressureUnits = "None"

				Case Else
					If Not String.IsNullOrEmpty(TXT_Temperature.Text) Then
						COMPDATA.SystemData.Temperature = CSingle(TXT_Temperature.Text, False, False)
						COMPDATA.SystemData.TemperatureUnits = CMB_TemperatureUnits.Text
					Else
						COMPDATA.SystemData.TemperatureUnits = "None"
					End If

					If Not String.IsNullOrEmpty(TXT_Pressure.Text) Then
						COMPDATA.SystemData.Pressure = CSingle(TXT_Pressure.Text, False, False)
						COMPDATA.SystemData.PressureUnits = CMB_PressureUnits.Text
					Else
						COMPDATA.SystemData.PressureUnits = "None"
					End If

			End Select


			'Store the viscosity data for the system and the pipe curve definitions
			'by clearing the object and creating anew
			COMPDATA.SystemData.ViscosityData = Nothing
			COMPDATA.SystemData.ViscosityData = New CViscosityModel()
			With COMPDATA.SystemData.ViscosityData

				'Viscosity model for the pipe (from model in full mode)
				If slMode = slurrymodeEnum.slurrymodeSettling Then
					' A settling slurry takes its model from the slurry list, and every other mode
					' takes it from the fluid viscosity list.
					.ViscosityModel = CMB_SlurryModel.SelectedItem.Value
				Else
					.ViscosityModel = CMB_ViscModel.SelectedItem.Value
				End If

				' Set the data is meeting NSL curve typing requirements to false
				CurrentFluidObj.NSLScaleDataUsed = ScaleUpDataUsed.dataNotUsed

				'Slurry data entered by the user
				Select Case .ViscosityModel
					Case viscositymodelTypeEnum.viscmodelNotSet

					Case viscositymodelTypeEnum.viscmodelCAF                   'Jalbelia Carr-Andreasen Factor alumina slurries
						.PulpType = CMB_PulpModel.SelectedIndex
						.ViscosityConstant(1) = CSingle(TXT_Dryness.Text, False, False)
						.ViscosityConstantUnits(1) = "None"

						If OPT_CorrectionFactor_Automatic.Checked Then
							' A correction of -1 marks automatic correction.
							.ViscosityConstant(2) = -1
							.ViscosityConstantUnits(2) = "None"
						Else
							.ViscosityConstant(2) = CSingle(TXT_Correction.Text, False, False)
							.ViscosityConstantUnits(2) = "None"
						End If


					Case viscositymodelTypeEnum.viscmodelLMH                     'LMH slurry model alumina slurries
						.PulpType = CMB_PulpModel.SelectedIndex
						.ViscosityConstant(1) = CSingle(TXT_Dryness.Text, False, False)
						.ViscosityConstantUnits(1) = "None"


					Case viscositymodelTypeEnum.viscmodelPower                      'leastrs squares power law fit
						' A K that is not positive is stored as -1 with no units, which marks it
						' as not entered so it can be recalculated later.
						If CSingle(TXT_ViscModelValue_K.Text, False, False) > 0 Then
							.ViscosityConstantUnits(1) = CMB_ViscModelUnits_K.Text
							.ViscosityConstant(1) = CSingle(TXT_ViscModelValue_K.Text, False, False)
						Else
							.ViscosityConstantUnits(1) = "None"
							.ViscosityConstant(1) = -1
						End If
						.ViscosityConstantUnits(2) = "None"

						'Only get n if entered, otherwise leave as negative to recalc if pipe K entered
						If CSingle(TXT_ViscModelValue_n.Text, False, False) > 0 Then
							.ViscosityConstant(2) = CSingle(TXT_ViscModelValue_n.Text, False, False)
						Else    'make these negative to indicate default next time in
							.ViscosityConstant(2) = -1
						End If


						'..fathom u specific addition - to allow for NSL 3 constant for power law fluids
						.NSLDataUsed = BoolState.boolFalse
						If OPT_NSLConstantCalculation_Rheological.Checked Then
							.NSLDataUsed = BoolState.boolTrue
						End If
						' The rheological data set is copied only when that option is chosen, but
						' the NSL constants and slope are always written.
						If .NSLDataUsed Then
							.NSLData.CopyMeFrom(mvarLocalRheologicalData)
						End If
						.NSLConstant0 = LocalNSLConstant0
						.NSLConstant1 = LocalNSLConstant1
						.NSLSlopeConstant = LocalNSLSlope
						'..end fathom u specific addition

					Case viscositymodelTypeEnum.viscmodelPowerLaw
						If CSingle(TXT_ViscModelValue_K.Text, False, False) > 0 Then
							.ViscosityConstantUnits(1) = CMB_ViscModelUnits_K.Text
							.ViscosityConstant(1) = CSingle(TXT_ViscModelValue_K.Text, False, False)
						Else
							.ViscosityConstantUnits(1) = "None"
							.ViscosityConstant(1) = -1
						End If

						'Only get n if entered, otherwise leave as negative to recalc if Profile K entered
						.ViscosityConstantUnits(2) = "None"
						If CSingle(TXT_ViscModelValue_n.Text, False, False) > 0 Then
							.ViscosityConstantUnits(2) = CMB_ViscModelUnits_n.Text
							.ViscosityConstant(2) = CSingle(TXT_ViscModelValue_n.Text, False, False)
						Else
							'Make this negative to indicate default value
							.ViscosityConstantUnits(2) = "None"
							.ViscosityConstant(2) = -1
						End If
						'..fathom u specific addition - to allow for NSL 3 constant for power law fluids
						.NSLDataUsed = BoolState.boolFalse
						If OPT_NSLConstantCalculation_Rheological.Checked Then
							.NSLDataUsed = BoolState.boolTrue
						End If
						If .NSLDataUsed Then
							.NSLData.CopyMeFrom(mvarLocalRheologicalData)
						End If
						.NSLConstant0 = LocalNSLConstant0
						.NSLConstant1 = LocalNSLConstant1
						.NSLSlopeConstant = LocalNSLSlope
						'..end fathom u specific addition

					Case viscositymodelTypeEnum.viscmodelNSL
							' Look for NSL values entered that the user wishes to save and save them to the rheological model if they have entered one
							CurrentFluidObj.NSLScaleDataUsed = ScaleUpDataUsed.datafromRheological

					Case viscositymodelTypeEnum.viscmodelNSLScaleUp, viscositymodelTypeEnum.viscmodelNSLSimple

						DefaultUsed = False

						If IsSettlingSlurryMode() Then

							If CurrentFluidObj.NumSolidsAdded > 0 And CurrentFluidObj.SolidMassFraction > 0 Then
								DefaultUsed = True
							End If
						Else
							' Outside a settling slurry an NSL scale-up or simple model is stored
							' as a constant viscosity.
							.ViscosityModel = viscositymodelTypeEnum.viscmodelConstant
						End If

						' NSL scaleup data changes by the user get saved within the currentfluid object.

				End Select
			End With    'SystemData.ViscosityData           -----------------------------------

			' Runs before the usage-type branches so that both the system and the pipe paths see
			' the ATKF settings.
			TransferATKFInfo()

			'Check transfer mode and use appropriate transfer procedure for each mode
			Select Case mvarFormUsageType
				' Usage 1 edits the whole system, usage 2 a single pipe and usage 3 a pipe group.
				Case formusageEnum.formusageSystemProperties
					FluidChanged = HasFluidChanged(1)
					vpCurr = CType(GetOption(FRM_Constant, -1), fluidVariablePropertiesEnum)
					' Read before VariableProperties is overwritten below, so the old and new
					' settings can be compared.
					vpPrev = CType(COMPDATA.SystemData.VariableProperties, fluidVariablePropertiesEnum)

					'Check for a change in data
					'**Check whether to redimension and treat pipe fluid index as zero
					'  stop viewing as not a variable prop
					'  start viewing as not a variable prop
					'  fluid types change
					'  default used
					If vpCurr <> vpPrev Then
						DefChanged = True
					ElseIf Chk <> Nothing Then
						DefChanged = True
					Else
						DefChanged = False
					End If

					COMPDATA.SystemData.VariableProperties = vpCurr

					If SaveSystemData.NumberOfProjectFluids > 0 Then
						COMPDATA.SystemData.NumberOfProjectFluids = SaveSystemData.NumberOfProjectFluids
					End If

					If DefChanged Then
						Select Case vpCurr
							Case fluidVariablePropertiesEnum.fluidVariablePropertiesConstant

								'Change to constant fluid props
								For PipeIndex = 1 To MaxPipeIndex
									' With constant properties, pipes carry no fluid of their own,
									' and index 0 means none.
									With PipeObj(PipeIndex)
										.FluidName = "None"
										.FluidIndex = 0
									End With
								Next    'PipeIndex - change of data for constant props

							Case fluidVariablePropertiesEnum.fluidVariablePropertiesVariable

								'Change to variable fluid props
								For PipeIndex = 1 To MaxPipeIndex
									With PipeObj(PipeIndex)
										If EmptyString(.FluidName) Then
											.FluidName = CurrentFluidObj.FluidName
											.FluidType = CurrentFluidObj.FluidType
											' Index 1 is the system fluid slot, and only pipes
											' without a fluid name are pointed at it.
											.FluidIndex = 1
										End If

										'Jan 24, 2008 - Only set the temperature and pressure
										'               to the SystemData value if there
										'               are no set units
										If Not UnitsExist(.FluidTemperatureUnits) Then
											' A pipe temperature or pressure that already has
											' units is kept, and only unset pipes take the system
											' value.
											.FluidTemperature = COMPDATA.SystemData.Temperature
											.FluidTemperatureUnits = COMPDATA.SystemData.TemperatureUnits.Trim()
										End If

										If Not UnitsExist(.FluidPressureUnits) Then
											.FluidPressure = COMPDATA.SystemData.Pressure
											.FluidPressureUnits = COMPDATA.SystemData.PressureUnits.Trim()
										End If

										'Copy the values to the pipe object from the system
										.ViscosityData = Nothing
										' Each pipe gets its own model object filled from the
										' system model, so later edits to one pipe's model do not
										' reach the system model.
										.ViscosityData = New CViscosityModel()
										.ViscosityData.CopyMeFrom(COMPDATA.SystemData.ViscosityData)

									End With
								Next    'Pipe Index - Change of data for a variable fluid at the same time
								VarFluidChange()

							Case fluidVariablePropertiesEnum.fluidVariablePropertiesHeatTransfer, fluidVariablePropertiesEnum.fluidVariablePropertiesHeatTransferMultiFluid

								'Change to HeatXfer fluid props
								For PipeIndex = 1 To MaxPipeIndex
									With PipeObj(PipeIndex)
										.FluidName = "None"
										.FluidIndex = 0
									End With
								Next    'PipeIndex - Change to heat transfer case.
								VarFluidChange()
						End Select

					Else    'If Not DefChanged

						If FluidChanged Then
							Select Case vpCurr
								Case fluidVariablePropertiesEnum.fluidVariablePropertiesConstant, fluidVariablePropertiesEnum.fluidVariablePropertiesHeatTransfer, fluidVariablePropertiesEnum.fluidVariablePropertiesHeatTransferMultiFluid
									'Nothing to change - same fluid for all
								Case fluidVariablePropertiesEnum.fluidVariablePropertiesVariable
									'Change in variable fluid from form, nothing to save
									'First check the fluid index to see whether the default was used
									'if this is the case - then need to re-initialize the array index of
									'the fluid to keep track of the system viscosity fluid
									Ptr = 0
									' All pipes still on slot 1 are moved to one new fluid copied
									' from slot 1. For example, with 3 fluids and pipes 2 and 5 on
									' index 1, fluid 4 is created and both pipes point to 4.
									For PipeIndex = 1 To MaxPipeIndex
										If PipeObj(PipeIndex).FluidIndex = 1 Then
											If Ptr = 0 Then
												'FluidObj
												COMPDATA.SystemData.NumberOfProjectFluids = COMPDATA.SystemData.NumberOfProjectFluids + 1
												Ptr = COMPDATA.SystemData.NumberOfProjectFluids
												' The upper bound equals the count, because the
												' fluid list is used from index 1 and index 0 is not
												' filled here.
												ReDim Preserve COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
												COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = New CFluid()
												COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids).CopyMeFromFluidData(COMPDATA.SystemData.ProjectFluid(1), False, False)
												'FluidObj
												PipeObj(PipeIndex).FluidIndex = Ptr
											Else
												'For second and up variable fluids on a pipe, just set the fluid
												'index to the ptr established for the first variable fluid with
												'the same name
												PipeObj(PipeIndex).FluidIndex = Ptr
											End If
										End If
									Next    'PipeIndex -change in variable prop for the currently
									'selected pipe by the user.

							End Select

						End If

					End If
					TransferEnvironmentalData()

					'Transfer the fraction units used for thermal mixtures(mass/volumetric)
					COMPDATA.SystemData.FractionUnitsType = GetOption(FRM_MixFractionBasis, -1)

					'Transfer the request property interpolation accuracy
					COMPDATA.SystemData.InterpolationAccuracy = GetOption(FRM_PropertyAccuracy, -1)

					' Get rid of any non-related project fluids.
					RemoveUnusedProjectFluids()

					' This relies on the enum order: variable properties and every value above it
					' are not run as an XTS transient, so the analysis falls back to steady.
					If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And COMPDATA.SystemData.VariableProperties >= fluidVariablePropertiesEnum.fluidVariablePropertiesVariable Then
						FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady
					End If

				Case formusageEnum.formusagePipeProperties, formusageEnum.formusageGroupProperties
					'I think PSIndex is always 1 in these modes

					If CurrentFluidObj.FluidType = FluidTypeEnum.fluidtypeUser Then
						COMPDATA.SystemData.TemperatureUnits = "None"
						COMPDATA.SystemData.PressureUnits = "None"
					End If

					' The pipe takes the values just written to SystemData before that object is
					' restored from SaveSystemData below, so this order must be kept.
					With LocalPipeObj                                                         '+++++++++++++++++++++++++++++++++++++++++++++++
						.FluidName = CurrentFluidObj.FluidName
						.FluidType = CurrentFluidObj.FluidType
						.FluidTemperature = COMPDATA.SystemData.Temperature
						.FluidTemperatureUnits = COMPDATA.SystemData.TemperatureUnits
						.FluidPressure = COMPDATA.SystemData.Pressure
						.FluidPressureUnits = COMPDATA.SystemData.PressureUnits
						.FluidDensity = COMPDATA.SystemData.Density
						.FluidDensityUnits = COMPDATA.SystemData.DensityUnits
						.FluidViscosity = COMPDATA.SystemData.Viscosity
						.FluidViscosityUnits = COMPDATA.SystemData.ViscosityUnits
						.FluidVaporPressure = COMPDATA.SystemData.VaporPressure
						.FluidVaporPressureUnits = COMPDATA.SystemData.VaporPressureUnits

						'Copy the values to the pipe object from the system
						.ViscosityData = Nothing
						.ViscosityData = New CViscosityModel()
						.ViscosityData.CopyMeFrom(COMPDATA.SystemData.ViscosityData)
					End With

					'Store the system properties back in the system property object since
					'PipeFluidObject gets cleaned up when closed
					COMPDATA.SystemData.CopyMeFrom(SaveSystemData)

					'Save the current pipe fluid object back into the project fluid object array
					If COMPDATA.SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeAdvanved Then
						' A settling slurry whose solids changed gets its own project fluid if
						' other pipes still use the old one, and otherwise replaces it in place.
						If HasSolidInfoChanged(COMPDATA.SystemData.ProjectFluid(LocalPipeObj.FluidIndex), CurrentFluidObj) Then
							'FluidObj
							NewFluidName = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidName
							Dim NewFluidType As Integer = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidType
							' If SolidInfo has changed then need to change the fluid added
							If IsFluidUsedInOtherPipes(NewFluidName, NewFluidType, LocalPipeObj.Number) Then
								COMPDATA.SystemData.NumberOfProjectFluids = COMPDATA.SystemData.NumberOfProjectFluids + 1
								ReDim Preserve COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
								COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = New CFluid()
								' The slot made on the line above is replaced at once by
								' CurrentFluidObj.
								COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = CurrentFluidObj
								'FluidObj
								PipeFluidObjectIndex = COMPDATA.SystemData.NumberOfProjectFluids
								LocalPipeObj.FluidIndex = PipeFluidObjectIndex
							Else
								COMPDATA.SystemData.ProjectFluid(PipeFluidObjectIndex) = CurrentFluidObj
							End If

						End If
					Else    'non-settling slurry
						' If not settling slurry, only save if it's a rheological model.

						' Since fluid is not settling but has NSLScaleup data that the user entered data into,
						' and a valid NSL scaleup data point/curve has been entered, see if it has changed
						' from what is loaded.
						If LocalPipeObj.ViscosityData.ViscosityModel = viscositymodelTypeEnum.viscmodelNSL And CurrentFluidObj.NSLScaleDataUsed And HasScaleupInfoChanged(COMPDATA.SystemData.ProjectFluid(LocalPipeObj.FluidIndex), CurrentFluidObj) Then

							'FluidObj
							NewFluidName = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidName
							Dim NewFluidType As Integer = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidType

							If IsFluidUsedInOtherPipes(NewFluidName, NewFluidType, LocalPipeObj.Number) Then

								' Since it has changed need to add to the project fluid object and change index number
								' associated with the object.

								COMPDATA.SystemData.NumberOfProjectFluids = COMPDATA.SystemData.NumberOfProjectFluids + 1
								ReDim Preserve COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
								COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = New CFluid()
								COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = CurrentFluidObj

								'FluidObj
								PipeFluidObjectIndex = COMPDATA.SystemData.NumberOfProjectFluids
								LocalPipeObj.FluidIndex = PipeFluidObjectIndex

							Else    ' Otherwise simply transfer the current fluid object back out into the project fluid object
								COMPDATA.SystemData.ProjectFluid(PipeFluidObjectIndex) = CurrentFluidObj

							End If

						ElseIf LocalPipeObj.FluidName = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidName And LocalPipeObj.FluidType = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidType Then

							'Handle thermal mixtures here
							If LocalPipeObj.FluidType = FluidTypeEnum.fluidtypeThermalMixture And mvarFormUsageType = formusageEnum.formusagePipeProperties Then
								If IsMixtureDifferent(SaveSystemData.ProjectFluid(PipeFluidObjectIndex), CurrentFluidObj) Then
									NewFluidName = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidName
									'checking mvarFormUsageType is 2, then NewFluidType = ProjectFluid(PipeFluidObjectIndex).FluidType should result in the same thing.
									Dim NewFluidType As Integer = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidType
									If IsFluidUsedInOtherPipes(NewFluidName, NewFluidType, LocalPipeObj.Number) Then
										GOForm = New GeneralOptionsForm
										'We need to ask if they want to change the mixture ratio for all pipes
										'That use the mixture, thus changing the fluid name, or just for this
										'pipe by adding another mixture to the project fluids.
										With GOForm
											.Text = "Pipe Fluid Changed"
											.ShowCancel = True
											.ShowRemember = False
											lblMessage = "The fluid mixture has changed for this pipe. However, it is also used in other pipes. How would you like to proceed?"

											.LBL_GeneralOptions.Text = lblMessage
											.NumOptions = 3
											.OPT_GeneralOptions_Option0.Text = "Update this pipe only"
											.OPT_GeneralOptions_Option1.Text = "Update all pipes using this fluid"
											.OPT_GeneralOptions_Option2.Text = "Cancel change and return"
											.OPT_GeneralOptions_Option0.Checked = True
											.ArrangeForm(False)
										End With

										' The default cursor is set because a modal dialog
										' follows, even if a wait cursor was showing.
										Cursor.Current = Cursors.Default
										Result = GOForm.ShowDialog()

										With GOForm
											' Options are numbered from 0, so 2 is the third
											' option, "Cancel change and return". Exit Sub returns
											' before CurrentFluidObj and LocalPipeObj are cleared
											' at the end.
											If Result = DialogResult.Cancel Or .OptChosen = 2 Then
												CancelXfer = True
												.Dispose()
												NameForm.Dispose()
												Exit Sub
											End If

											If .OptChosen = 0 Then
												'User chose to Update this pipe only by creating a new thermal mixture fluid name
												lblMessage = "Please enter a new mixture name."
												ShowMessage(lblMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)

												' Repeats until a name that is not blank after
												' trimming is given. Cancelling here runs the form's
												' own cancel handler and returns with CancelXfer
												' still False.
												Do
													'Bring up form to get the new name
													NameForm.Text = "New Fluid Name"
													'Label in form that describes the entry
													NameForm.LBL_Header.Text = "New Fluid Mixture Name"
													'Characters not allowed for a fluid name
													NameForm.CharsNotAllowed = ""
													Result = NameForm.ShowDialog()
													If Result = DialogResult.Cancel Then
														NameForm.Dispose()
														GOForm.Dispose()
														BTN_Cancel_Click(BTN_Cancel, New EventArgs())
														Exit Sub
													End If
													NewFluidName = NameForm.TXT_Name.Text.Trim()
												Loop Until Not String.IsNullOrEmpty(NewFluidName)

												'If the fluid we are changing does not have an alias yet except for
												'the original name of the fluid, set this name as the alias.
												If CurrentFluidObj.FluidName = CurrentFluidObj.FluidNameAlias Then
													CurrentFluidObj.FluidNameAlias = NewFluidName
												End If
												CurrentFluidObj.FluidName = NewFluidName
												LocalPipeObj.FluidName = CurrentFluidObj.FluidName

												'Add the fluid to the project fluid array
												COMPDATA.SystemData.NumberOfProjectFluids = COMPDATA.SystemData.NumberOfProjectFluids + 1

												'Resize the array
												ReDim Preserve COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
												COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = New CFluid()

												'Set the values
												COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = CurrentFluidObj
												' The pipe now refers to the newly appended mixture,
												' and the original mixture stays unchanged for the
												' other pipes.
												PipeFluidObjectIndex = COMPDATA.SystemData.NumberOfProjectFluids

											ElseIf .OptChosen = 1 Then
												'User chose to update all pipes that use this mixture with the
												'new mixture properties.
												COMPDATA.SystemData.ProjectFluid(PipeFluidObjectIndex) = CurrentFluidObj
											End If
										End With
										GOForm.Dispose()
									Else    'Otherwise simply replace the old thermal mixture properties with the new ones
										COMPDATA.SystemData.ProjectFluid(PipeFluidObjectIndex) = CurrentFluidObj
									End If    'IsFluidUsedInOtherPipes
								End If    '.IsMixtureDifferent
							End If    'fluidtypeThermalMixture

						Else
							NewFluidName = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidName
							'checking mvarFormUsageType is 2, then NewFluidType = ProjectFluid(PipeFluidObjectIndex).FluidType should result in the same thing.
							Dim NewFluidType As Integer = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidType
							' When the old fluid is shared and the new fluid already exists
							' elsewhere, the pipe reuses that fluid's index instead of adding a
							' duplicate.
							If IsFluidUsedInOtherPipes(NewFluidName, NewFluidType, LocalPipeObj.Number) And mvarFormUsageType = formusageEnum.formusagePipeProperties Then
								If IsFluidUsedInOtherPipes(CurrentFluidObj.FluidName, CurrentFluidObj.FluidType, LocalPipeObj.Number) Then

									'Set to the index of the existing fluid
									PipeFluidObjectIndex = FindProjectFluidIndex(COMPDATA.SystemData, CurrentFluidObj.FluidName, CurrentFluidObj.FluidType, 0)
								Else

									'Otherwise just add the fluid to the pipe
									'Add the fluid to the project fluid array
									COMPDATA.SystemData.NumberOfProjectFluids = COMPDATA.SystemData.NumberOfProjectFluids + 1

									'Resize the array again
									ReDim Preserve COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
									COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = New CFluid()

									'FluidObj
									COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = CurrentFluidObj
									PipeFluidObjectIndex = COMPDATA.SystemData.NumberOfProjectFluids

								End If
							Else
								NewFluidName = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidName
								' If the pipe is part of a group, then look within previous groups
								NewFluidType = SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidType
								' Groups are matched by pipe Name, while single pipes are matched
								' by Number.
								If IsFluidUsedInOtherGroups(NewFluidName, NewFluidType, LocalPipeObj.Name) And mvarFormUsageType = formusageEnum.formusageGroupProperties Then
									' check if we already to that group before: "IsFluidUsedInOtherPipes(.FluidName, Index)" has to return true
									NewFluidName = CurrentFluidObj.FluidName
									NewFluidType = CurrentFluidObj.FluidType
									If IsFluidUsedInOtherGroups(NewFluidName, NewFluidType, LocalPipeObj.Name) Then
										'Set to the index of the existing fluid
										'FluidObj
										PipeFluidObjectIndex = FindProjectFluidIndex(COMPDATA.SystemData, CurrentFluidObj.FluidName, CurrentFluidObj.FluidType, 0)
									Else
										'Otherwise just add the fluid to the pipe
										'Add the fluid to the project fluid array
										COMPDATA.SystemData.NumberOfProjectFluids = COMPDATA.SystemData.NumberOfProjectFluids + 1

										'Resize the array again
										ReDim Preserve COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
										'FluidObj
										COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = New CFluid()
										'FluidObj
										COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = CurrentFluidObj
										PipeFluidObjectIndex = COMPDATA.SystemData.NumberOfProjectFluids
									End If
								Else
									NewFluidName = CurrentFluidObj.FluidName
									NewFluidType = CurrentFluidObj.FluidType
									' The index must be above 1 so that the system fluid in slot 1
									' is never removed.
									If IsFluidUsedInOtherPipes(NewFluidName, NewFluidType, LocalPipeObj.Number) And mvarFormUsageType = formusageEnum.formusagePipeProperties And PipeFluidObjectIndex > 1 Then 'FluidObj
										' if frmSystemData.Fluidname is used elsewhere, and mvarFormusagetype = 2 (column value by pipe), and PipeFluidObjectIndex > 1

										'First remove the current object by putting the last one in the array at the current index
										'FluidObj
										Chk = FindProjectFluidIndex(SaveSystemData, SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidName, SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidType, 0)

										' The entry is removed by moving the last fluid into slot
										' Chk and shrinking the count, so the order of the
										' remaining fluids is not kept. For example, with 5 fluids
										' and Chk = 2, fluid 5 moves to slot 2 and the count
										' becomes 4.
										If Chk < COMPDATA.SystemData.NumberOfProjectFluids Then
											'Move the last fluid in the array to this array index position to delete
											'FluidObj
											COMPDATA.SystemData.ProjectFluid(Chk) = COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
										End If

										COMPDATA.SystemData.NumberOfProjectFluids = COMPDATA.SystemData.NumberOfProjectFluids - 1

										'Resize the array after the delete
										If COMPDATA.SystemData.NumberOfProjectFluids >= 1 Then
											' ReDim Preserve runs only while one or more fluids
											' remain. At zero, the array keeps its old size and a
											' log entry is written instead.
											ReDim Preserve COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
										Else
											WriteLog()
										End If

										'Return the index of the pipes current fluid - bug 2122
										'FluidObj
										PipeFluidObjectIndex = FindProjectFluidIndex(COMPDATA.SystemData, LocalPipeObj.FluidName, LocalPipeObj.FluidType, 0)
									Else
										NewFluidName = CurrentFluidObj.FluidName
										NewFluidType = CurrentFluidObj.FluidType
										If IsFluidUsedInOtherGroups(NewFluidName, NewFluidType, LocalPipeObj.Name) And mvarFormUsageType = formusageEnum.formusageGroupProperties And PipeFluidObjectIndex > 1 Then
											'FluidObj
											Chk = FindProjectFluidIndex(SaveSystemData, SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidName, SaveSystemData.ProjectFluid(PipeFluidObjectIndex).FluidType, 0)

											If Chk < COMPDATA.SystemData.NumberOfProjectFluids Then
												'Move the last fluid in the array to this array index position to delete
												'FluidObj
												COMPDATA.SystemData.ProjectFluid(Chk) = COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
											End If

											COMPDATA.SystemData.NumberOfProjectFluids = COMPDATA.SystemData.NumberOfProjectFluids - 1

											'Resize the array after the delete
											If COMPDATA.SystemData.NumberOfProjectFluids >= 1 Then
												ReDim Preserve COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
											Else
												WriteLog()
											End If

											'Return the index of the pipes current fluid - bug 2122
											'FluidObj
											PipeFluidObjectIndex = FindProjectFluidIndex(COMPDATA.SystemData, LocalPipeObj.FluidName, LocalPipeObj.FluidType, 0)
										Else
											'First check if using new and old fluid
											'FluidObj
											PSIndex = FindProjectFluidIndex(COMPDATA.SystemData, LocalPipeObj.FluidName, LocalPipeObj.FluidType, 0)

											' A match above slot 1 means the pipe's fluid is
											' already its own project fluid, so nothing is added
											' or overwritten.
											If PSIndex > 1 Then
												'I guess do nothing
											Else
												' Slot 1 holds the system fluid, so a pipe that
												' points there gets a new appended fluid instead of
												' overwriting it.
												If PipeFluidObjectIndex = 1 Then
													'FluidObj
													COMPDATA.SystemData.NumberOfProjectFluids = COMPDATA.SystemData.NumberOfProjectFluids + 1

													'Resize the array again
													ReDim Preserve COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids)
													'FluidObj
													COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = New CFluid()
													'FluidObj
													COMPDATA.SystemData.ProjectFluid(COMPDATA.SystemData.NumberOfProjectFluids) = CurrentFluidObj
													PipeFluidObjectIndex = COMPDATA.SystemData.NumberOfProjectFluids
												Else
													'Set the current fluid object in the project fluid array object to the current form fluid object
													'FluidObj
													COMPDATA.SystemData.ProjectFluid(PipeFluidObjectIndex) = CurrentFluidObj
												End If
											End If
										End If
									End If
								End If
							End If

						End If

					End If    'If LocalPipeObject.FluidName <> .ProjectFluid(PipeFluidObjectIndex).FluidName Etc

					Select Case CurrentFluidObj.FluidType

						' A typed alias is kept only for these named fluid types. A blank alias
						' leaves the stored alias as it is.
						Case FluidTypeEnum.fluidtypeStandard, FluidTypeEnum.fluidtypeTorneviaLiquid, FluidTypeEnum.fluidtypeSteam, FluidTypeEnum.fluidtypeRefPropLiquid

							If Not String.IsNullOrEmpty(TXT_Alias.Text) Then
								CurrentFluidObj.FluidNameAlias = Clean_String(TXT_Alias.Text)
								COMPDATA.SystemData.ProjectFluid(PipeFluidObjectIndex).FluidNameAlias = Clean_String(TXT_Alias.Text)
							End If

						Case FluidTypeEnum.fluidtypeUser
							' A user fluid's alias was set from the same name earlier in this
							' method, so it is copied across unconditionally.
							COMPDATA.SystemData.ProjectFluid(PipeFluidObjectIndex).FluidNameAlias = CurrentFluidObj.FluidNameAlias

					End Select    'Case CurrentFluidObj.FluidType

			End Select    'SelectCase mvarFormUsageType
		End If    'If FathomEX
		'FluidObj
		CurrentFluidObj = Nothing
		LocalPipeObj = Nothing
		NameForm.Dispose()

	End Sub

#End Region

End Class
