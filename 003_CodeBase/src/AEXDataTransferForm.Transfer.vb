Option Strict Off
Option Explicit On

Imports System.Xml
Imports C1.Win.C1FlexGrid
Imports System.IO

Partial Friend Class AEXDataTransferForm
	Inherits System.Windows.Forms.Form
#Region "Control Events"
	''' <summary>
	''' AEXPumpTransferFormUsage chooses the direction. The datasheet values (FluidName,
	''' DensityUnits, RatedHeadCurveCoeff and the rest) and xmlDoc with its xmlElement variables are
	''' form-level state filled elsewhere in the class, so they must be loaded before OK is pressed.
	''' </summary>
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		Dim ShowStatus As Integer
		Dim TransferBasis As Integer
		Dim TransferBasisBack As String
		Dim TransferBasisCode As String
		Dim ContinueSearching As Boolean
		Dim success As Boolean
		Dim i As Integer
		' Indexed by the UNIT_TYPE_ constants, so it must be at least as long as the largest
		' constant used. Both flow-rate checks below pass the same UNIT_TYPE_FLOW_RATE_VOL
		' element, so the later call writes the same slot.
		Dim foundUnit(43) As String
		Dim strUnitName As String
		Dim k As Integer
		Dim errorCheck As Boolean
		Dim ErrorIndex As Integer
		Dim iPump As Integer
		Dim unitName As Object
		Dim Index As Integer
		Dim unitsError As Boolean

		' Any other usage value matches neither case and falls straight through to the Cancel
		' handler.
		Select Case AEXPumpTransferFormUsage
            Case AEXPumpTransferEnum.IMPORT_PUMP_AEX
#Region "Import Pump from .aex"
				' strUnitName gathers one line per unit that needs reporting. unitsError records
				' whether any of those lines came from an unknown unit.
				strUnitName = ""
				unitsError = False

				' ShowStatus comes back positive when the unit was not configured (the message
				' below reports such units as added) and negative when it is unknown. Zero adds
				' nothing to the report. The same three-way test repeats for each of the seven
				' units.
				CheckAndSetUnits(GlobalMod.ToSTR(DensityUnits), UNIT_TYPE_DENSITY, foundUnit(UNIT_TYPE_DENSITY), ShowStatus)
				If ShowStatus > 0 Then
					strUnitName = strUnitName & vbCrLf & "Density Units: " & DensityUnits
				ElseIf ShowStatus < 0 Then
					unitsError = True
					strUnitName = strUnitName & vbCrLf & "Density Units"
				End If

				CheckAndSetUnits(GlobalMod.ToSTR(ViscosityUnits), UNIT_TYPE_VISCOSITY, foundUnit(UNIT_TYPE_VISCOSITY), ShowStatus)
				If ShowStatus > 0 Then
					strUnitName = strUnitName & vbCrLf & "Viscosity Units: " & ViscosityUnits
				ElseIf ShowStatus < 0 Then
					unitsError = True
					strUnitName = strUnitName & vbCrLf & "Viscosity Units"
				End If

				CheckAndSetUnits(GlobalMod.ToSTR(VaporPressureUnits), UNIT_TYPE_PRESSURE, foundUnit(UNIT_TYPE_PRESSURE), ShowStatus)
				If ShowStatus > 0 Then
					strUnitName = strUnitName & vbCrLf & "Vapor Pressure Units: " & VaporPressureUnits
				ElseIf ShowStatus < 0 Then
					unitsError = True
					strUnitName = strUnitName & vbCrLf & "Vapor Pressure Units"
				End If

				CheckAndSetUnits(GlobalMod.ToSTR(RatedCapacityUnits), UNIT_TYPE_FLOW_RATE_VOL, foundUnit(UNIT_TYPE_FLOW_RATE_VOL), ShowStatus)
				If ShowStatus > 0 Then
					strUnitName = strUnitName & vbCrLf & "Rated Volumetric Flowrate Units: " & RatedCapacityUnits
				ElseIf ShowStatus < 0 Then
					unitsError = True
					strUnitName = strUnitName & vbCrLf & "Rated Volumetric Flowrate Units"
				End If

				' Pump curve flows are checked separately from the rated capacity, because the
				' datasheet may state them in a different unit.
				CheckAndSetUnits(GlobalMod.ToSTR(RatedHeadCurveFlowUnits), UNIT_TYPE_FLOW_RATE_VOL, foundUnit(UNIT_TYPE_FLOW_RATE_VOL), ShowStatus)
				If ShowStatus > 0 Then
					strUnitName = strUnitName & vbCrLf & "Volumetric Flowrate Units for Pump Curves: " & RatedHeadCurveFlowUnits
				ElseIf ShowStatus < 0 Then
					unitsError = True
					strUnitName = strUnitName & vbCrLf & "Volumetric Flowrate Units for Pump Curves"
				End If

				CheckAndSetUnits(GlobalMod.ToSTR(RatedHeadCurveHeadUnits), UNIT_TYPE_LENGTH, foundUnit(UNIT_TYPE_LENGTH), ShowStatus)
				If ShowStatus > 0 Then
					strUnitName = strUnitName & vbCrLf & "Head Units for Pump Head/NPSH Curves: " & RatedHeadCurveHeadUnits
				ElseIf ShowStatus < 0 Then
					unitsError = True
					strUnitName = strUnitName & vbCrLf & "Head Units for Pump Head/NPSH Curves"
				End If

				CheckAndSetUnits(GlobalMod.ToSTR(RatedEffCurveEffUnits), UNIT_TYPE_PERCENT, foundUnit(UNIT_TYPE_PERCENT), ShowStatus)
				If ShowStatus > 0 Then
					strUnitName = strUnitName & vbCrLf & "Efficiency Units for Pump Curves: " & RatedEffCurveEffUnits
				ElseIf ShowStatus < 0 Then
					unitsError = True
					strUnitName = strUnitName & vbCrLf & "Efficiency Units for Pump Curves "
				End If

				' Example: the density unit is added (ShowStatus 1) and the viscosity unit is
				' unknown (ShowStatus -1). strUnitName then holds both lines and unitsError is
				' True, so the exclamation message lists both and the sub exits before any model
				' data changes.
				If Not String.IsNullOrEmpty(strUnitName) Then
					If unitsError Then
						strUnitName = "Import file contained unknown units for the following items." & vbCrLf & strUnitName & vbCrLf & " " & vbCrLf & "AEX Import was Cancelled"
						COMMON.ShowMessage(strUnitName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
						Exit Sub
					End If
					' Reached only when every non-zero status was positive. This is an information
					' message only, and the import goes on.
					strUnitName = "The following units were not in your Unit Configuration." & vbCrLf & "The units found were added to your configuration." & vbCrLf & strUnitName
					COMMON.ShowMessage(strUnitName, MessageBoxButtons.OK, MessageBoxIcon.Information, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
				End If

				' From here on the model is overwritten. The project ends up with a single fluid
				' whose name alias comes from the datasheet.
				COMPDATA.OutputData.Title = LBL_ProjectNumberData.Text

				COMPDATA.SystemData.NumberOfProjectFluids = 1
				COMPDATA.SystemData.ProjectFluid(1).FluidType = 0
				COMPDATA.SystemData.ProjectFluid(1).FluidNameAlias = FluidName

				' The datasheet carries no temperature, so both the system and fluid temperature
				' units are set to "None".
				COMPDATA.SystemData.TemperatureUnits = "None"
				COMPDATA.SystemData.ProjectFluid(1).TemperatureUnits = "None"

				' ConstantDensity is set to -1 on every import, whether or not a gravity value was
				' given.
				COMPDATA.SystemData.ConstantDensity = -1

				' Each property is copied only when its label shows a value. Otherwise the value
				' keeps whatever it held before and only its units become "None".
				If LBL_SpecificGravityData.Text <> "Unspecified" Then
					COMPDATA.SystemData.Density = Common.CSingle(CStr(SpecificGravity), False, False)
					COMPDATA.SystemData.DensityUnits = DensityUnits
				Else
					COMPDATA.SystemData.DensityUnits = "None"
				End If

				If LBL_ViscosityData.Text <> "Unspecified" Then
					COMPDATA.SystemData.Viscosity = Common.CSingle(CStr(Viscosity), False, False)
					COMPDATA.SystemData.ViscosityUnits = ViscosityUnits
				Else
					COMPDATA.SystemData.ViscosityUnits = "None"
				End If

				If LBL_VaporPressureData.Text <> "Unspecified" Then
					COMPDATA.SystemData.VaporPressure = Common.CSingle(CStr(VaporPressure), False, False)
					COMPDATA.SystemData.VaporPressureUnits = VaporPressureUnits
				Else
					COMPDATA.SystemData.VaporPressureUnits = "None"
				End If

				' This has to run after the three properties above are set, so menu section 2
				' reflects the imported fluid.
				FORMMDI.SectionMenuAvailable(2) = FLUID.IsFluidAllDefined() '.. determine if needed system fluid properties are all specified.

				' The selected list value is used directly as the JctObj index. The pump edited is
				' the one picked in the combo, not one created for the import.
				iPump = CMB_SelectPump.AFTListSelectedValue()

				' The junction is renamed only when the datasheet gave an item tag. Otherwise the
				' existing name stays.
				If ItemTagNo <> "Unspecified" Then
					JctObj(iPump).Name = ItemTagNo
				End If

				' Rated mode stores a single design point (PumpType 1). Verification mode stores
				' fitted curves (PumpType 0). If neither option is checked, the pump itself is
				' left unchanged.
				If OPT_AnalysisCase_Rated.Checked Then
					'.. setup something for the design pump curve.
					JctObj(iPump).JPump.PumpType = 1
					If CStr(RatedCapacity) <> "Unspecified" Then
						' RatedCapacity holds the number read, or the text "Unspecified" when the
						' datasheet gave none.
						JctObj(iPump).JPump.DesignFlowHead = CDbl(RatedCapacity)
						JctObj(iPump).JPump.DesignFlowHeadUnits = RatedCapacityUnits
					Else
						JctObj(iPump).JPump.DesignFlowHeadUnits = "None" ' for FPP output
					End If

					' LoadJctTypes repopulates the combo, which can reset the selection. The saved
					' index is put back so the same pump stays selected after the rename and type
					' change.
					Index = CMB_SelectPump.SelectedIndex
					JUNCTION.LoadJctTypes(CMB_SelectPump, True)
					CMB_SelectPump.SelectedIndex = Index
				ElseIf OPT_AnalysisCase_Verification.Checked Then
					' The type fields are all set to 0 with the curve units, and the efficiency
					' curve's units go into PowerUnits.
					With JctObj(iPump).JPump
						.PumpType = 0
						.FlowType = 0
						.FlowUnits = RatedHeadCurveFlowUnits
						.PressureType = 0
						.PressureUnits = RatedHeadCurveHeadUnits
						.PowerType = 0
						.PowerUnits = RatedEffCurveEffUnits
						' Without a head curve, only the types and units change and any existing
						' pump configurations are kept. With one, all configurations are cleared
						' and replaced by a single new one at index 1.
						If RatedHeadCurveAvailable Then
							.ClearConfigs()
							.AddPumpConfig()
							.CurrentConfig = 1
							' The datasheet arrays start at 1 and the curve fit arrays start at 0.
							' For example, RatedHeadCurveCoeff(1) becomes CurveFitConstant(0) and
							' coefficient 3 becomes constant 2.
							For k = 1 To NumberofHeadCurveCoefficients
								.PumpConfig(.CurrentConfig).CurveFitConstant(k - 1) = CSng(RatedHeadCurveCoeff(k))
							Next
							For k = 1 To NumberofEffCurveCoefficients
								.PumpConfig(.CurrentConfig).EffCurveFitConstant(k - 1) = CSng(RatedEffCurveCoeff(k))
							Next
							' NPSH coefficients go through PumpConfig's default indexer, with the
							' same one-down index shift as the other curves.
							For k = 1 To NumberofNPSHCurveCoefficients
								.PumpConfig(.CurrentConfig)(k - 1) = CSng(RatedNPSHCurveCoeff(k))
							Next
						End If
					End With
				End If

				' This runs after the pump data is written, so menu section 3 reflects the updated
				' junction.
				FORMMDI.SectionMenuAvailable(3) = COMPDATA.AutoDefineAll()
#End Region
            Case AEXPumpTransferEnum.EXPORT_PUMP_AEX
#Region "Export Pump to .aex"
				' The unit-symbol edits below run only when a file name was chosen for the datasheet.
				' The document is saved under that name at the end of this block.
				success = SaveDatasheetFile()

				' Each block below runs only when its label shows an output value. Each first
				' converts the model's unit name into the datasheet symbol, which is returned in
				' TransferBasisCode.
				If success Then
					If LBL_RatedNPSHAData.Text <> "No Output Available" Then
						ConvertAFTUnitstoAEXUnits(AEXUnitTypesEnum.AEX_LENGTH_UNITS, RatedNPSHAUnits, TransferBasisCode, 0)
						errorCheck = False
						ContinueSearching = False
						ErrorIndex = 0
						' The loop walks the propertyType nodes by ErrorIndex. Item returns
						' Nothing once the index passes the last match, which sets errorCheck and
						' ends the loop. Finding or inserting the target sets ContinueSearching,
						' which also ends it.
						Do While Not ContinueSearching And Not errorCheck
							xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:operatingCondition/eqRot:condition/etl:propertyType").Item(ErrorIndex)
							If xmlElement Is Nothing Then
								unitName = System.DBNull.Value
								errorCheck = True
							Else
								unitName = GlobalMod.ToUpperAFT(xmlElement.InnerText)
							End If
							' Only the condition whose propertyType text reads "RATED" (compared
							' in upper case) is edited. The NPSH, head and suction pressure blocks
							' all target it.
							If Not errorCheck AndAlso unitName = "RATED" Then
								xmlElement2 = xmlElement.ParentNode
								i = 0
								' If an availableNPSH element already exists in that condition,
								' only its symbol attribute is replaced and no new element is
								' created.
								Do While i < xmlElement2.ChildNodes.Count And Not ContinueSearching
									If xmlElement2.ChildNodes.Item(i).NodeType = XmlNodeType.Element Then
										xmlElement3 = xmlElement2.ChildNodes.Item(i)
										If xmlElement3.Name = "eqRot:availableNPSH" Then
											xmlElement3.SetAttribute("symbol", TransferBasisCode)
											ContinueSearching = True
										End If
									End If
									i = i + 1
								Loop
								' The new element is inserted before the first sibling found from
								' the list that follows. The list runs in alphabetical order after
								' availableNPSH, so child order is kept. For example, with
								' children conditionType and head, the element lands before
								' conditionType. If no listed sibling exists, nothing is inserted
								' and the search moves on to the next propertyType.
								If Not ContinueSearching Then
									' add the segment eqRot:availableNPSH
									xmlElement4 = xmlDoc.CreateElement("eqRot:availableNPSH", xmlElement2.NamespaceURI)
									xmlElement4.SetAttribute("symbol", TransferBasisCode)
									i = 0
									Do While i < xmlElement2.ChildNodes.Count And Not ContinueSearching
										If xmlElement2.ChildNodes.Item(i).NodeType = XmlNodeType.Element Then
											xmlElement3 = xmlElement2.ChildNodes.Item(i)
											If xmlElement3.Name = "eqRot:conditionType" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:cpCv" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:densityMass" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:head" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletRelativeHumidityFraction" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletT" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletTotalP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletVelocityP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:massFlow" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:molecularWeight" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:operationTimePerYear" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:outletP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:pressureDifference" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "etl:propertyType" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											End If
										Else
											ErrorIndex = ErrorIndex + 1
										End If
										i = i + 1
									Loop
								End If
							End If
							' Moves on to the next propertyType node after a condition that did
							' not match or where nothing was inserted.
							ErrorIndex = ErrorIndex + 1
						Loop
					End If

					' This block repeats the NPSH search for the head symbol. The insertion list
					' starts at inletP, the first name after head in that ordering.
					If LBL_RatedDifferentialHeadData.Text <> "No Output Available" Then
						ConvertAFTUnitstoAEXUnits(AEXUnitTypesEnum.AEX_LENGTH_UNITS, RatedDifferentialHeadUnits, TransferBasisCode, 0)
						errorCheck = False
						ContinueSearching = False
						ErrorIndex = 0
						Do While Not ContinueSearching And Not errorCheck
							xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:operatingCondition/eqRot:condition/etl:propertyType").Item(ErrorIndex)
							If xmlElement Is Nothing Then
								unitName = System.DBNull.Value
								errorCheck = True
							Else
								unitName = GlobalMod.ToUpperAFT(xmlElement.InnerText)
							End If
							If Not errorCheck AndAlso unitName = "RATED" Then
								xmlElement2 = xmlElement.ParentNode
								i = 0
								Do While i < xmlElement2.ChildNodes.Count And Not ContinueSearching
									If xmlElement2.ChildNodes.Item(i).NodeType = XmlNodeType.Element Then
										xmlElement3 = xmlElement2.ChildNodes.Item(i)
										If xmlElement3.Name = "eqRot:head" Then
											xmlElement3.SetAttribute("symbol", TransferBasisCode)
											ContinueSearching = True
										End If
									End If
									i = i + 1
								Loop
								' Example: if the rated condition holds inletP and outletP, the
								' new head element goes in before inletP.
								If Not ContinueSearching Then
									' add the segment eqRot:head
									xmlElement4 = xmlDoc.CreateElement("eqRot:head", xmlElement2.NamespaceURI)
									xmlElement4.SetAttribute("symbol", TransferBasisCode)
									i = 0
									Do While i < xmlElement2.ChildNodes.Count And Not ContinueSearching
										If xmlElement2.ChildNodes.Item(i).NodeType = XmlNodeType.Element Then
											xmlElement3 = xmlElement2.ChildNodes.Item(i)
											If xmlElement3.Name = "eqRot:inletP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletRelativeHumidityFraction" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletT" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletTotalP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletVelocityP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:massFlow" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:molecularWeight" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:operationTimePerYear" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:outletP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:pressureDifference" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "etl:propertyType" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											End If
										Else
											ErrorIndex = ErrorIndex + 1
										End If
										i = i + 1
									Loop
								End If
							End If
							ErrorIndex = ErrorIndex + 1
						Loop
					End If

					' Pressure symbols also need a basis. TransferBasis comes back from the
					' conversion: 0 writes "absolute" and 1 writes "gauge". Any other value leaves
					' TransferBasisBack at the last value it was given in this call, or Nothing if
					' it was never set.
					If LBL_RatedSuctionPressureData.Text <> "No Output Available" Then
						ConvertAFTUnitstoAEXUnits(AEXUnitTypesEnum.AEX_PRESSURE_UNITS, RatedSuctionPressureUnits, TransferBasisCode, TransferBasis)
						Select Case TransferBasis
							Case 0
								TransferBasisBack = "absolute"
							Case 1
								TransferBasisBack = "gauge"
						End Select
						errorCheck = False
						ContinueSearching = False
						ErrorIndex = 0
						Do While Not ContinueSearching And Not errorCheck
							xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:operatingCondition/eqRot:condition/etl:propertyType").Item(ErrorIndex)
							If xmlElement Is Nothing Then
								unitName = System.DBNull.Value
								errorCheck = True
							Else
								unitName = GlobalMod.ToUpperAFT(xmlElement.InnerText)
							End If
							' Both basis and symbol are set, whether the inletP element is updated
							' or newly created.
							If Not errorCheck AndAlso unitName = "RATED" Then
								xmlElement2 = xmlElement.ParentNode
								i = 0
								Do While i < xmlElement2.ChildNodes.Count And Not ContinueSearching
									If xmlElement2.ChildNodes.Item(i).NodeType = XmlNodeType.Element Then
										xmlElement3 = xmlElement2.ChildNodes.Item(i)
										If xmlElement3.Name = "eqRot:inletP" Then
											xmlElement3.SetAttribute("basis", TransferBasisBack)
											xmlElement3.SetAttribute("symbol", TransferBasisCode)
											ContinueSearching = True
										End If
									End If
									i = i + 1
								Loop
								' The insertion list starts at inletRelativeHumidityFraction, the
								' first name after inletP.
								If Not ContinueSearching Then
									' add the segment eqRot:inletP
									xmlElement4 = xmlDoc.CreateElement("eqRot:inletP", xmlElement2.NamespaceURI)
									xmlElement4.SetAttribute("basis", TransferBasisBack)
									xmlElement4.SetAttribute("symbol", TransferBasisCode)
									i = 0
									Do While i < xmlElement2.ChildNodes.Count And Not ContinueSearching
										If xmlElement2.ChildNodes.Item(i).NodeType = XmlNodeType.Element Then
											xmlElement3 = xmlElement2.ChildNodes.Item(i)
											If xmlElement3.Name = "eqRot:inletRelativeHumidityFraction" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletT" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletTotalP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletVelocityP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:massFlow" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:molecularWeight" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:operationTimePerYear" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:outletP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:pressureDifference" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "etl:propertyType" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											End If
										End If
										i = i + 1
									Loop
								End If
							End If
							ErrorIndex = ErrorIndex + 1
						Loop
					End If

					' ErrorIndex stays 0 for the whole power block, so every lookup here uses the
					' first node returned for its tag string.
					ErrorIndex = 0
					If LBL_RatedHydraulicPowerData.Text <> "No Output Available" Then
						'Rated Hydraulic Power
						ConvertAFTUnitstoAEXUnits(AEXUnitTypesEnum.AEX_POWER_UNITS, RatedHydraulicPowerUnits, TransferBasisCode, 0)
						' find or add eqRot:performance
						xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:performance").Item(ErrorIndex)
						' When there is no performance section, one is created under the pump
						' element. It goes before verticallySuspendedPump, then
						' weightPumpBaseplateDriver, then customCentrifugalPump, whichever is
						' found first, or at the end if none is found. The ratedHydraulicPower
						' element is then appended to it.
						If xmlElement Is Nothing Then
							xmlElement2 = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump").Item(ErrorIndex)
							xmlElement4 = xmlDoc.CreateElement("eqRot:performance", xmlElement2.NamespaceURI)
							xmlElement3 = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:verticallySuspendedPump").Item(ErrorIndex)
							If xmlElement3 Is Nothing Then
								xmlElement3 = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:weightPumpBaseplateDriver").Item(ErrorIndex)
								If xmlElement3 Is Nothing Then
									xmlElement3 = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:customCentrifugalPump").Item(ErrorIndex)
									If xmlElement3 Is Nothing Then
										xmlElement2.AppendChild(xmlElement4)
									Else
										xmlElement2.InsertBefore(xmlElement4, xmlElement3)
									End If
								Else
									xmlElement2.InsertBefore(xmlElement4, xmlElement3)
								End If
							Else
								xmlElement2.InsertBefore(xmlElement4, xmlElement3)
							End If
							' The performance node is looked up again through the document, so the
							' child is created in its namespace and attached to it.
							xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:performance").Item(ErrorIndex)
							xmlElement2 = xmlDoc.CreateElement("eqRot:ratedHydraulicPower", xmlElement.NamespaceURI)
							xmlElement2.SetAttribute("symbol", TransferBasisCode)
							'.. add in eqRot:ratedHydraulicPower
							xmlElement.AppendChild(xmlElement2)
							ContinueSearching = True
						Else
							' An existing performance section gets ratedHydraulicPower only if it
							' lacks one. Otherwise only the symbol of the existing element is
							' replaced.
							xmlElement2 = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:performance/eqRot:ratedHydraulicPower").Item(ErrorIndex)
							If xmlElement2 Is Nothing Then
								' add the segment ratedHydraulicPower
								xmlElement4 = xmlDoc.CreateElement("eqRot:ratedHydraulicPower", xmlElement.NamespaceURI)
								xmlElement4.SetAttribute("symbol", TransferBasisCode)
								' The new element goes before the first of ratedPower, ratedSpeed,
								' suctionSpecificSpeed or wheelTipVelocity that is found, tried in
								' that order, or is appended if none is found.
								xmlElement3 = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:performance/eqRot:ratedPower").Item(ErrorIndex)
								If xmlElement3 Is Nothing Then
									xmlElement3 = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:performance/eqRot:ratedSpeed").Item(ErrorIndex)
									If xmlElement3 Is Nothing Then
										xmlElement3 = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:performance/eqRot:suctionSpecificSpeed").Item(ErrorIndex)
										If xmlElement3 Is Nothing Then
											xmlElement3 = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:operatingCondition/eqRot:condition/eqRot:wheelTipVelocity").Item(ErrorIndex)
											If xmlElement3 Is Nothing Then
												xmlElement.AppendChild(xmlElement4)
											Else
												xmlElement.InsertBefore(xmlElement4, xmlElement3)
											End If
										Else
											xmlElement.InsertBefore(xmlElement4, xmlElement3)
										End If
									Else
										xmlElement.InsertBefore(xmlElement4, xmlElement3)
									End If
								Else
									xmlElement.InsertBefore(xmlElement4, xmlElement3)
								End If
							Else
								xmlElement2.SetAttribute("symbol", TransferBasisCode)
							End If
						End If
					End If

					' Unlike the output blocks above, this one is gated on "Unspecified", because
					' the maximum suction pressure is an input label.
					If LBL_MaxSuctionPressureData.Text <> "Unspecified" Then
						ConvertAFTUnitstoAEXUnits(AEXUnitTypesEnum.AEX_PRESSURE_UNITS, MaxSuctionPressureUnits, TransferBasisCode, TransferBasis)
						Select Case TransferBasis
							Case 0
								TransferBasisBack = "absolute"
							Case 1
								TransferBasisBack = "gauge"
						End Select
						errorCheck = False
						ContinueSearching = False
						ErrorIndex = 0
						Do While Not ContinueSearching And Not errorCheck
							xmlElement = xmlDoc.GetElementsByTagName("eqRot:centrifugalPump/eqRot:operatingCondition/eqRot:condition/etl:propertyType").Item(ErrorIndex)
							If xmlElement Is Nothing Then
								unitName = System.DBNull.Value
								errorCheck = True
							Else
								unitName = GlobalMod.ToUpperAFT(xmlElement.InnerText)
							End If
							' This block matches the "MAXIMUM" condition rather than "RATED" and
							' sets inletP there with the same basis and symbol rules as the rated
							' suction pressure.
							If Not errorCheck AndAlso unitName = "MAXIMUM" Then
								xmlElement2 = xmlElement.ParentNode
								i = 0
								Do While i < xmlElement2.ChildNodes.Count And Not ContinueSearching
									If xmlElement2.ChildNodes.Item(i).NodeType = XmlNodeType.Element Then
										xmlElement3 = xmlElement2.ChildNodes.Item(i)
										If xmlElement3.Name = "eqRot:inletP" Then
											xmlElement3.SetAttribute("basis", TransferBasisBack)
											xmlElement3.SetAttribute("symbol", TransferBasisCode)
											ContinueSearching = True
										End If
									End If
									i = i + 1
								Loop
								' This uses the same insertion list as the rated inletP block. If
								' none of those siblings is present, the element is not added.
								If Not ContinueSearching Then
									' add the segment eqRot:inletP
									xmlElement4 = xmlDoc.CreateElement("eqRot:inletP", xmlElement2.NamespaceURI)
									xmlElement4.SetAttribute("basis", TransferBasisBack)
									xmlElement4.SetAttribute("symbol", TransferBasisCode)
									i = 0
									Do While i < xmlElement2.ChildNodes.Count And Not ContinueSearching
										If xmlElement2.ChildNodes.Item(i).NodeType = XmlNodeType.Element Then
											xmlElement3 = xmlElement2.ChildNodes.Item(i)
											If xmlElement3.Name = "eqRot:inletRelativeHumidityFraction" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletT" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletTotalP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:inletVelocityP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:massFlow" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:molecularWeight" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:operationTimePerYear" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:outletP" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "eqRot:pressureDifference" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											ElseIf xmlElement3.Name = "etl:propertyType" Then
												xmlElement2.InsertBefore(xmlElement4, xmlElement3)
												ContinueSearching = True
											End If
										End If
										i = i + 1
									Loop
								End If
							End If
							ErrorIndex = ErrorIndex + 1
						Loop
					End If
					' The document, with the unit symbols added above, is written to the file named in
					' the save dialog.
					xmlDoc.Save(FORMMDI.CMDialogSave.FileName)
				End If
#End Region
        End Select

		' Reached after a finished import, after an export whether or not the save went ahead, and
		' for any other usage value. The only path that skips it is the return on unknown units.
		Call BTN_Cancel_Click(BTN_Cancel, New System.EventArgs())
	End Sub

#End Region
End Class
