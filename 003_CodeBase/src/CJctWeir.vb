Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Friend Class CJctWeir

	'Standard Type information
	Public WeirType As WeirTypeEnum
	Public WeirEquation As WeirEquationEnum
	''' <summary>
	''' Stored in SurfacePressureUnits as entered; both setup routines convert it into
	''' SurfacePressureSolver. Transient tables copied from the grid are accepted only when their Y
	''' units equal these units or are "Percent".
	''' </summary>
	Public SurfacePressure As Single
	Public SurfacePressureUnits As String
	''' <summary>
	''' Absolute elevation of the notch. SetInitialElevationData subtracts each basin's bottom
	''' elevation from it to get the bottom-to-notch distance, and uses it directly as the starting
	''' upstream liquid elevation.
	''' </summary>
	Public NotchElevation As Single
	Public NotchElevationUnits As String
	''' <summary>
	''' For V-notch weirs the edit grid labels this value "Notch Angle"; SetInitialElevationData
	''' converts it to NotchWidthFt only for rectangular and Cipolletti weirs.
	''' </summary>
	Public NotchWidth As Single
	Public NotchWidthUnits As String
	Public ChannelWidth As Single
	Public ChannelWidthUnits As String
	''' <summary>
	''' Defaults to 2 in the constructor and is shown in the edit grid only when WeirType is
	''' RectangularSharp.
	''' </summary>
	Public NumContractions As Integer
	''' <summary>
	''' Defaults to 3.33 in the constructor; it is parsed, written and copied but has no edit-grid
	''' row here.
	''' </summary>
	Public DischargeCoeff As Single
	Public DischargeCoeffUnits As String
	Public VNotchAngle As Single
	''' <summary>
	''' When its units are absent, SetInitialElevationData falls back to the parent junction's pipe
	''' elevation at connection 1.
	''' </summary>
	Public UpstreamBottomElevation As Single
	Public UpstreamBottomElevationUnits As String
	''' <summary>
	''' SetupTransientData turns this into HeightWeirFt, or -1 when the units are absent or the
	''' value is not positive.
	''' </summary>
	Public UpstreamWeirHeight As Single
	Public UpstreamWeirHeightUnits As String
	''' <summary>
	''' When its units are absent, SetInitialElevationData falls back to the parent junction's pipe
	''' elevation at connection 2.
	''' </summary>
	Public DownstreamBottomElevation As Single
	Public DownstreamBottomElevationUnits As String
	Public DownstreamWeirHeight As Single
	Public DownstreamWeirHeightUnits As String
	''' <summary>
	''' Used only while UseUpstreamAreaData is 0; with any other value the height-area table in
	''' mvarUpstreamAreaData replaces it and ChangeJctSpecificParams refuses edits with a conflict
	''' code.
	''' </summary>
	Public UpstreamArea As Single
	Public UpstreamAreaUnits As String
	Public DownstreamArea As Single
	Public DownstreamAreaUnits As String
	''' <summary>
	''' Zero selects the constant UpstreamArea; any other value is treated as table mode by the
	''' display code, while SetupTransientData prepares the table only when the value is exactly 1.
	''' </summary>
	Public UseUpstreamAreaData As Integer
	Private mvarUpstreamAreaData As CRawDataSet
	''' <summary>
	''' Three-way mode: a negative value is the "Infinite" option (it also makes IsReferencePressure
	''' true and limits the junction to one pipe), 0 uses DownstreamArea, and a positive value uses
	''' mvarDownstreamAreaData.
	''' </summary>
	Public UseDownstreamAreaData As Integer
	Private mvarDownstreamAreaData As CRawDataSet
	''' <summary>
	''' Derived, not persisted: SetupInitialSolverData sets it from the sign of
	''' UseDownstreamAreaData each time it runs.
	''' </summary>
	Public IsReferencePressure As Boolean
	''' <summary>
	''' Treated as an Integer flag. The edit grid shows the reference height only for -1, and
	''' SetupTransientData, through a bitwise Not, reads the solver flow only for -1 as well.
	''' </summary>
	Public UseReferencePressure As Integer
	Public ReferenceLiquidUpHeight As Single
	Public ReferenceLiquidUpHeightUnits As String
	Public ReferenceLiquidDownHeight As Single
	Public ReferenceLiquidDownHeightUnits As String

	'Transient data events and repeat data
	Private mvarTransientData(1) As CRawDataSet
	''' <summary>
	''' 0 means the transient values are absolute surface pressures; a non-zero value makes them
	''' percentages of the steady value, so SteadyTransientConsistent compares the first point
	''' against 100 instead of SurfacePressure.
	''' </summary>
	Public PctDependentValues As Integer
	''' <summary>
	''' Integer storage behind the Boolean RepeatTransient property, so a value set through the
	''' property is stored as -1 for True; parsing may store whatever integer the file holds.
	''' </summary>
	Private mvarRepeatTransient(1) As Integer
	''' <summary>
	''' Holds an AbsoluteTimeEnum value. The code treats "&gt;= SingleEvent" as event-triggered and
	''' "&gt;= CyclicDualEvent" as a mode that also uses the second event and second table.
	''' </summary>
	Public AbsoluteTime As Integer

	' jct events
	Private mvarEventParameter(1) As Integer ' The array variable indicates first or second event
	Private mvarEventOperator(1) As Integer
	Private mvarEventValue(1) As Single
	Private mvarEventValueUnits(1) As String
	''' <summary>
	''' In the transient text export, 1 prints as the pipe inlet and any other value as the outlet.
	''' </summary>
	Private mvarEventFirstLocation(1) As Integer
	Private mvarEventFirstObject(1) As Integer
	Private mvarEventSecondLocation(1) As Integer
	Private mvarEventSecondObject(1) As Integer

	''' <summary>
	''' Display maps 5 to "Sized", 3 to "Cost in Sizing", 2 to "Cost Report Only" and anything else
	''' to "None"; ChangeJctSpecificParams accepts only 0, 2 and 3 as new values.
	''' </summary>
	Private mvarOptimizeFlag As Integer

	Private mvarNumConstraints As Integer
	''' <summary>
	''' 1-based list of constraint names, with mvarNumConstraints as its length; element 0 is not
	''' used.
	''' </summary>
	Private mvarConstraintName() As String

	''' <summary>
	''' Written through RemoveFluidComma and read back through AddFluidComma so that commas in the
	''' text cannot split the comma-separated record.
	''' </summary>
	Public JctCostDBDesc As String

	'Variable MD implementation - need to review input error checking
	Private mvarNumMDParameters As Integer
	''' <summary>
	''' 1-based list of selected jctweirlistItems IDs, in selection order, with mvarNumMDParameters
	''' as its length.
	''' </summary>
	Private mvarMDParameters() As Integer 'array of parameters to display
	''' <summary>
	''' Snapshot of the model-data selection taken by MakeTempJctTypeMDSettings and replayed by
	''' ResetJctTypeMDToTempSettings.
	''' </summary>
	Private mvarMDStore As CDynArray

	'Physical data
	Public ReferencePressurePSIA As Single
	Public NotchWidthFt As Single
	''' <summary>
	''' lbm/ft3 value computed once by SetInitialElevationData while it is not positive; a positive
	''' value survives later calls unchanged.
	''' </summary>
	Public TankDensity As Single
	Public UpAreaBottomElevationFt As Single
	Public UpAreaHeightFt As Single
	''' <summary>
	''' Distance in feet from the upstream basin bottom to the notch, clamped at zero, and the
	''' starting upstream liquid height.
	''' </summary>
	Public DistToNotchUpstreamFt As Single
	''' <summary>
	''' Copies of the starting liquid height and elevation taken when SetInitialElevationData runs,
	''' kept apart from the running values in the Double properties below.
	''' </summary>
	Public LiquidUpHeightSteady As Single
	Public LiquidUpElevationSteady As Single
	Public DownAreaBottomElevationFt As Single
	Public DownAreaHeightFt As Single
	Public DistToNotchDownstreamFt As Single
	Public LiquidDownHeightSteady As Single
	Public LiquidDownElevationSteady As Single

	''' <summary>
	''' Per-connection arrays indexed 1 for upstream and 2 for downstream, sized to
	''' 0..mvarMaxNumPipes by InitializeJctType and filled by SetInitialElevationData and
	''' UpdatePipeDepthData.
	''' </summary>
	Private mvarPipeElevFt() As Single
	Private mvarPipeDepthFt() As Single
	Private mvarPipeHydroPressurePsid() As Single

	'New(3.67) data fields - May 16, 2002
	Private mvarLiquidUpHeightFt As Double
	Private mvarLiquidUpElevationFt As Double
	Private mvarLiquidDownHeightFt As Double
	Private mvarLiquidDownElevationFt As Double

	' These variables are used to track mass flow variables
	Public UpstreamTankMassAccRate As Double
	Public DownstreamTankMassAccRate As Double
	Public WeirMassFlow As Double

	''' <summary>
	''' Capability flags fixed by InitializeJctType; this junction reports transient data and
	''' reference pressure support but no pipe values, restricted area, constraints, events or cost
	''' data.
	''' </summary>
	Public JctHasPipeValues As Boolean
	Public JctHasRestrictedArea As Boolean
	Public JctHasConstraints As Boolean
	Public JctHasEvents As Boolean
	Public JctHasCostData As Boolean
	Public JctSupportsSpecialCondition As Boolean
	Public JctSupportsTransientData As Boolean
	Public JctSupportsTransientDataInOutfile As Boolean
	Public JctSupportsReferencePressure As Boolean
	Public JctDirectionalType As Boolean
	Public NumTransientDataTypes As Integer
	Public NumTransientOutput As Integer
	Public JctTypeName As String
	Public JctTypeVerNum As Integer
	''' <summary>
	''' Index into the global JctObj array for the owning junction. Several methods dereference
	''' JctObj(ParentJctIndex) without checking it, while the TransientSpecialCondition setter and
	''' the elevation code guard for a value above 0.
	''' </summary>
	Public ParentJctIndex As Integer
	''' <summary>
	''' Kept equal to the parent's NumberOfPipes by JctConnectionsOK, and used by HydroPressAtPipe
	''' as the upper bound for connection indices.
	''' </summary>
	Public NumJctTypePipes As Integer
	''' <summary>
	''' Set to 2 by the constructor and used both to size the per-connection arrays and as the upper
	''' pipe-count limit in JctConnectionsOK.
	''' </summary>
	Private mvarMaxNumPipes As Integer
	Private mvarTransientSpecialCondition As Integer

	''' <summary>
	''' Count of lines filled by FillJctTypePopUp; the returned array holds its text in elements 1
	''' through this count.
	''' </summary>
	Public NumJctTypePopUpLines As Integer

	Private mvarDataOrigin(0 To 35) As String
	Private mvarDataOriginDisplay(0 To 35) As String
	''' <summary>
	''' Length of the 1-based property-definition list; reset to 0 by GetPropertyDefinedString(-2)
	''' and incremented by JctConnectionsOK and JctPropertiesOK.
	''' </summary>
	Private mvarNumPropDefs As Integer
	Private mvarPropDefString() As String
	''' <summary>
	''' Status per definition line: 0 for undefined and 1 for defined, matched against ReturnStatus
	''' by GetPropertyDefinedString.
	''' </summary>
	Private mvarPropDefStatus() As Integer

	''' <summary>
	''' Area in square feet for the constant-area case, set to 0 when a table is used or when units
	''' are absent.
	''' </summary>
	Public UpstreamAreaFt2 As Single
	Public DownstreamAreaFt2 As Single
	''' <summary>
	''' Weir height in feet, or -1 when no positive height with units was entered.
	''' </summary>
	Public HeightWeirFt As Single
	Private mvarEventFirstObjectIndex(1) As Integer
	Private mvarEventSecondObjectIndex(1) As Integer

	' declaration of variables needed for overall Transient execution
	Public CloseFlowrateSolver As Single
	Public DeltaPressureSolver As Single
	Public FlowRateOut As Double
	Public SurfacePressureSolver As Single
	''' <summary>
	''' True only when the transient special condition is below IgnoreTransient and the first
	''' table's Y data varies.
	''' </summary>
	Public TransientExists As Boolean
	''' <summary>
	''' Saved and restored with the restart data together with FlowRateOut and LastPressure.
	''' </summary>
	Public StartIndex As Integer
	Public LastPressure As Single

	' Output
	Public UpstreamDrainedFlag As Boolean
	Public UpstreamDrainedTime As Single
	Public DownstreamDrainedFlag As Boolean
	Public DownstreamDrainedTime As Single

	Private LoadFlag As Boolean

	' This subroutine provides a way to set up Initial Transient values
	Public Sub SetupInitialSolverData(SolverType As analysisTypeEnum)

		' Only a negative downstream mode (the infinite downstream option) marks this junction as
		' a reference pressure.
		If (UseDownstreamAreaData < 0) Then
			IsReferencePressure = True
		Else
			IsReferencePressure = False
		End If

		' Converts the user's surface pressure into the solver pressure units; SetupTransientData
		' repeats the same conversion.
		SurfacePressureSolver = ConvertPressure(SurfacePressure, SurfacePressureUnits, "", -1)

		' Fills TankDensity, NotchWidthFt, the starting liquid levels and the per-connection
		' pressures; it reads JctObj(ParentJctIndex), so the parent link must be in place first.
		SetInitialElevationData()

		' Zero uses the scalar area; any other value zeroes the scalar and prepares the table for
		' solver use.
		If (UseUpstreamAreaData = 0) Then
			UpstreamAreaFt2 = UpstreamArea * Convert_To_Feet_Squared(UpstreamAreaUnits)
		Else
			UpstreamAreaFt2 = 0
			UpstreamAreaData.SetupArraysInSolverUnits(-1, -1, -1)
		End If

		' The infinite option (-1) leaves the downstream area at 0 without touching the table;
		' other non-zero values prepare the table.
		If (UseDownstreamAreaData = 0) Then
			DownstreamAreaFt2 = DownstreamArea * Convert_To_Feet_Squared(DownstreamAreaUnits)
		ElseIf (UseDownstreamAreaData = -1) Then
			DownstreamAreaFt2 = 0
		Else
			DownstreamAreaFt2 = 0
			DownstreamAreaData.SetupArraysInSolverUnits(-1, -1, -1)
		End If

	End Sub

	Sub SetLoadFlagForObj(ByRef LoadFlagValue As Integer)

		' CBool turns any non-zero value into True, so both 1 and -1 set the flag.
		LoadFlag = CBool(LoadFlagValue)

	End Sub


	''' <summary>
	''' Default property, so an instance indexed directly returns a transient table; only indices 0
	''' and 1 exist.
	''' </summary>
	Default Public Property TransientData(Index As Integer) As CRawDataSet
		Get
			TransientData = mvarTransientData(Index)
		End Get
		Set(value As CRawDataSet)
			mvarTransientData(Index) = value
		End Set
	End Property


	''' <summary>
	''' Copies only the fields whose rows are checked in column 1 of the grid, picking the field by
	''' the row's RowData, from SourceJct's weir data into this object. Returns True when at least
	''' one checked transient table was rejected; messages then go to the parent junction's error
	''' list and the rejected table is left unchanged here.
	''' </summary>
	Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As CJctCommon, ByRef GEGrid As C1FlexGridClassic) As Boolean
		If EXE_Mode Then On Error Resume Next
		Dim WasError As Boolean
		Dim JctWeir As CJctWeir
		Dim CtrlIndex As Integer

		WasError = False
		JctWeir = SourceJct.JWeir

		For CtrlIndex = 0 To GEGrid.Rows - 1
			If GEGrid.Cell(CellPropertySettings.flexcpChecked, CtrlIndex, 1) = CellCheckedSettings.flexChecked Then
				Select Case GEGrid.RowData(CtrlIndex)

					Case jctweirlistItems.jctweirlistWeirType
						WeirType = JctWeir.WeirType
					Case jctweirlistItems.jctweirlistWeirEquation
						WeirEquation = JctWeir.WeirEquation
					Case jctweirlistItems.jctweirlistNotchElevation
						NotchElevation = JctWeir.NotchElevation
						NotchElevationUnits = JctWeir.NotchElevationUnits
					Case jctweirlistItems.jctweirlistNotchWidth
						NotchWidth = JctWeir.NotchWidth
						NotchWidthUnits = JctWeir.NotchWidthUnits
					Case jctweirlistItems.jctweirlistChannelWidth
						ChannelWidth = JctWeir.ChannelWidth
						ChannelWidthUnits = JctWeir.ChannelWidthUnits
					Case jctweirlistItems.jctweirlistNumContractions
						NumContractions = JctWeir.NumContractions
					Case jctweirlistItems.jctweirlistUpstreamBottomElev
						UpstreamBottomElevation = JctWeir.UpstreamBottomElevation
						UpstreamBottomElevationUnits = JctWeir.UpstreamBottomElevationUnits
					Case jctweirlistItems.jctweirlistWeirHeight
						UpstreamWeirHeight = JctWeir.UpstreamWeirHeight
						UpstreamWeirHeightUnits = JctWeir.UpstreamWeirHeightUnits
					Case jctweirlistItems.jctweirlistDownstreamBottomElev
						DownstreamBottomElevation = JctWeir.DownstreamBottomElevation
						DownstreamBottomElevationUnits = JctWeir.DownstreamBottomElevationUnits
					Case jctweirlistItems.jctweirlistUpstreamArea
						UpstreamArea = JctWeir.UpstreamArea
						UpstreamAreaUnits = JctWeir.UpstreamAreaUnits
					Case jctweirlistItems.jctweirlistDownstreamArea
						DownstreamArea = JctWeir.DownstreamArea
						DownstreamAreaUnits = JctWeir.DownstreamAreaUnits
					Case jctweirlistItems.jctweirlistSurfacePressure
						SurfacePressure = JctWeir.SurfacePressure
						SurfacePressureUnits = JctWeir.SurfacePressureUnits
					Case jctweirlistItems.jctweirlistUseUpstreamAreaData
						UseUpstreamAreaData = JctWeir.UseUpstreamAreaData
					Case jctweirlistItems.jctweirlistUpstreamAreaData
						' The destination table is reset to one empty group in feet before
						' CopyMeFrom, so the result is the source table rather than a merge.
						ClearAllUpstreamAreaData(False)
						mvarUpstreamAreaData.CopyMeFrom(JctWeir.UpstreamAreaData)
					Case jctweirlistItems.jctweirlistUseDownstreamAreaData
						UseDownstreamAreaData = JctWeir.UseDownstreamAreaData
					Case jctweirlistItems.jctweirlistDownstreamAreaData
						ClearAllDownstreamAreaData(False)
						mvarDownstreamAreaData.CopyMeFrom(JctWeir.DownstreamAreaData)
					Case jctweirlistItems.jctweirlistFirstTransientData
						' A table whose Y units are, say, "psig" while this junction's surface
						' pressure is in "psia" is refused with three error lines; "Percent"
						' tables are accepted regardless of the pressure units.
						If ((SurfacePressureUnits = JctWeir.TransientData(0).YUnits(1)) Or (JctWeir.TransientData(0).YUnits(1) = "Percent")) Then
							ClearAllTransientData(0, False)
							TransientData(0).CopyMeFrom(JctWeir.TransientData(0))
							' The percent/absolute setting travels with whichever table is copied,
							' so the copied values keep their meaning.
							PctDependentValues = JctWeir.PctDependentValues
						Else
							JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & JctObj(ParentJctIndex).Number & " - New transient data units (" & JctWeir.TransientData(0).YUnits(1) & ") do not match original Surface Pressure units (" & SurfacePressureUnits & ").")
							JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the transient data units for J" & JctObj(ParentJctIndex).Number & " by selecting the correct Surface Pressure units")
							JctObj(ParentJctIndex).AddStringToErrorArray("  -- on the Weir Model tab, or by applying changes to the J" & JctObj(ParentJctIndex).Number & " Surface Pressure.")
							WasError = True
						End If

					Case jctweirlistItems.jctweirlistSecondTransientData
						If ((SurfacePressureUnits = JctWeir.TransientData(1).YUnits(1)) Or (JctWeir.TransientData(1).YUnits(1) = "Percent")) Then
							ClearAllTransientData(1, False)
							TransientData(1).CopyMeFrom(JctWeir.TransientData(1))
							PctDependentValues = JctWeir.PctDependentValues
						Else
							JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & JctObj(ParentJctIndex).Number & " - New transient data units (" & JctWeir.TransientData(1).YUnits(1) & ") do not match original Surface Pressure units (" & SurfacePressureUnits & ").")
							JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the transient data units for J" & JctObj(ParentJctIndex).Number & " by selecting the correct Surface Pressure units")
							JctObj(ParentJctIndex).AddStringToErrorArray("  -- on the Weir Model tab, or by applying changes to the J" & JctObj(ParentJctIndex).Number & " Surface Pressure.")
							WasError = True
						End If

					Case jctweirlistItems.jctweirlistTransientSpecialCondition
						' Assigned through the property so the parent junction's own
						' TransientSpecialCondition is updated too.
						TransientSpecialCondition = JctWeir.TransientSpecialCondition
					Case jctweirlistItems.jctweirlistRepeatTransient
						RepeatTransient(0) = JctWeir.RepeatTransient(0)
						RepeatTransient(1) = JctWeir.RepeatTransient(1)
					Case jctweirlistItems.jctweirlistAbsoluteTime
						AbsoluteTime = JctWeir.AbsoluteTime
					Case jctweirlistItems.jctweirlistFirstEvent
						EventParameter(0) = JctWeir.EventParameter(0)
						EventOperator(0) = JctWeir.EventOperator(0)
						EventValue(0) = JctWeir.EventValue(0)
						EventValueUnits(0) = JctWeir.EventValueUnits(0)
						EventFirstLocation(0) = JctWeir.EventFirstLocation(0)
						EventFirstObject(0) = JctWeir.EventFirstObject(0)
						EventSecondLocation(0) = JctWeir.EventSecondLocation(0)
						EventSecondObject(0) = JctWeir.EventSecondObject(0)
					Case jctweirlistItems.jctweirlistSecondEvent
						EventParameter(1) = JctWeir.EventParameter(1)
						EventOperator(1) = JctWeir.EventOperator(1)
						EventValue(1) = JctWeir.EventValue(1)
						EventValueUnits(1) = JctWeir.EventValueUnits(1)
						EventFirstLocation(1) = JctWeir.EventFirstLocation(1)
						EventFirstObject(1) = JctWeir.EventFirstObject(1)
						EventSecondLocation(1) = JctWeir.EventSecondLocation(1)
						EventSecondObject(1) = JctWeir.EventSecondObject(1)
					' Copies the reference flag and the upstream reference height with its units;
					' the downstream reference height is not part of this row.
					Case jctweirlistItems.jctweirlistRefPressure
						UseReferencePressure = JctWeir.UseReferencePressure
						ReferenceLiquidUpHeight = JctWeir.ReferenceLiquidUpHeight
						ReferenceLiquidUpHeightUnits = JctWeir.ReferenceLiquidUpHeightUnits
				End Select
			End If
		Next
		Return WasError

	End Function

	''' <summary>
	''' Adds this weir's rows to the shared edit grid: a "Weir Model" section, a "Transient Data"
	''' section, then an "Optional" section that also holds the parent junction's common rows. The
	''' numeric codes passed with each row equal the jctweirlistItems values for the same field,
	''' such as 102 for weir type and 104 for surface pressure.
	''' </summary>
	Public Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As CJctCommon)
		'-------------------------------------------------------------------------------
		'   This sub displays the User defined junction data in the passed flex grid.
		'-------------------------------------------------------------------------------
		If EXE_Mode Then On Error Resume Next
		Dim CtrlIndex As Integer
		Dim grd As C1FlexGridClassic
		Dim Selected As Boolean
		Dim SectionSelected As Boolean
		Dim C1SepToken As String
		Dim NullStringCurrent As String

		' Chooses a comma as the token unless the decimal symbol is itself a comma, in which case
		' a colon is used.
		If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
			C1SepToken = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
		Else
			C1SepToken = GetSepTypeCharacter(sepTypeEnum.septypeColon)
		End If
		NullStringCurrent = "Unspecified"
		grd = GEGrid

		'Remove the pipe elevation changes
		For CtrlIndex = grd.Rows - 1 To 0 Step -1
			If grd.Cell(CellPropertySettings.flexcpText, CtrlIndex, 3) = "Inlet Elevation" Then
				grd.TextMatrix(CtrlIndex, 3) = "Elevation"
			ElseIf grd.Cell(CellPropertySettings.flexcpText, CtrlIndex, 3) = "Outlet Elevation" Then
				grd.RemoveItem(CtrlIndex)
			End If
		Next

		SectionSelected = AddCheckBoxGridHeaderSection(GEGrid, "Weir Model", 0, 0, False)
		Selected = AddCheckBoxGridRow(GEGrid, "Weir Type", GetWeirTypeText(WeirType), 0, 102, "", False, "")

		' Rows whose units do not exist show "Unspecified" in place of a value.
		If UnitsExist(SurfacePressureUnits) Then
			Selected = AddCheckBoxGridRow(GEGrid, "Surface Pressure", CStr(SurfacePressure) & " " & SurfacePressureUnits, 0, 104, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Surface Pressure", NullStringCurrent, 0, 104, "", False, "")
		End If

		If UnitsExist(UpstreamWeirHeightUnits) Then
			Selected = AddCheckBoxGridRow(GEGrid, "Weir Height", CStr(UpstreamWeirHeight) & " " & UpstreamWeirHeightUnits, 0, 112, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Weir Height", NullStringCurrent, 0, 112, "", False, "")
		End If

		If UnitsExist(NotchElevationUnits) Then
			Selected = AddCheckBoxGridRow(GEGrid, "Notch Elevation", CStr(NotchElevation) & " " & NotchElevationUnits, 0, 105, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Notch Elevation", NullStringCurrent, 0, 105, "", False, "")
		End If

		' For V-notch weirs the NotchWidth value is shown under the label "Notch Angle".
		If WeirType = WeirTypeEnum.VNotchSharp Then
			If UnitsExist(NotchWidthUnits) Then
				Selected = AddCheckBoxGridRow(GEGrid, "Notch Angle", CStr(NotchWidth) & " " & NotchWidthUnits, 0, 106, "", False, "")
			Else
				Selected = AddCheckBoxGridRow(GEGrid, "Notch Angle", NullStringCurrent, 0, 106, "", False, "")
			End If
		Else
			If UnitsExist(NotchWidthUnits) Then
				Selected = AddCheckBoxGridRow(GEGrid, "Notch Width", CStr(NotchWidth) & " " & NotchWidthUnits, 0, 106, "", False, "")
			Else
				Selected = AddCheckBoxGridRow(GEGrid, "Notch Width", NullStringCurrent, 0, 106, "", False, "")
			End If
		End If

		If UnitsExist(ChannelWidthUnits) Then
			Selected = AddCheckBoxGridRow(GEGrid, "Channel Width", CStr(ChannelWidth) & " " & ChannelWidthUnits, 0, 107, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Channel Width", NullStringCurrent, 0, 107, "", False, "")
		End If

		If WeirType = WeirTypeEnum.RectangularSharp Then
			Selected = AddCheckBoxGridRow(GEGrid, "Contractions", CStr(NumContractions), 0, 109, "", False, "")
		End If

		If UnitsExist(UpstreamBottomElevationUnits) Then
			Selected = AddCheckBoxGridRow(GEGrid, "Upstream Bottom Elevation", CStr(UpstreamBottomElevation) & " " & UpstreamBottomElevationUnits, 0, 113, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Upstream Bottom Elevation", NullStringCurrent, 0, 113, "", False, "")
		End If

		' Any positive mode shows the table rows; zero and negative values take the constant-area
		' branch.
		If UseUpstreamAreaData > 0 Then
			Selected = AddCheckBoxGridRow(GEGrid, "Upstream Cross-Sectional Area", "Variable", 0, 115, "", False, "")
			If mvarUpstreamAreaData.NumDataPoints > 0 Then
				Selected = AddCheckBoxGridRow(GEGrid, "Variable Area Data", "Apply", 0, 116, "", False, "")
			Else
				Selected = AddCheckBoxGridRow(GEGrid, "Variable Area Data", NullStringCurrent, 0, 116, "", False, "")
			End If
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Upstream Cross-Sectional Area", "Constant", 0, 115, "", False, "")
			If UnitsExist(UpstreamAreaUnits) Then
				Selected = AddCheckBoxGridRow(GEGrid, "Upstream Area", CStr(UpstreamArea) & " " & UpstreamAreaUnits, 0, 114, "", False, "")
			Else
				Selected = AddCheckBoxGridRow(GEGrid, "Upstream Area", NullStringCurrent, 0, 114, "", False, "")
			End If
		End If

		If UnitsExist(DownstreamBottomElevationUnits) Then
			Selected = AddCheckBoxGridRow(GEGrid, "Downstream Bottom Elevation", CStr(DownstreamBottomElevation) & " " & DownstreamBottomElevationUnits, 0, 117, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Downstream Bottom Elevation", NullStringCurrent, 0, 117, "", False, "")
		End If

		' Only a positive downstream mode shows the table rows; zero and the negative infinite
		' mode both go to the "Constant" branch here.
		If UseDownstreamAreaData > 0 Then
			Selected = AddCheckBoxGridRow(GEGrid, "Downstream Cross-Sectional Area", "Variable", 0, 119, "", False, "")
			If mvarDownstreamAreaData.NumDataPoints > 0 Then
				Selected = AddCheckBoxGridRow(GEGrid, "Variable Area Data", "Apply", 0, 120, "", False, "")
			Else
				Selected = AddCheckBoxGridRow(GEGrid, "Variable Area Data", NullStringCurrent, 0, 120, "", False, "")
			End If
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Downstream Cross-Sectional Area", "Constant", 0, 119, "", False, "")
			If UnitsExist(DownstreamAreaUnits) Then
				Selected = AddCheckBoxGridRow(GEGrid, "Downstream Area", CStr(DownstreamArea) & " " & DownstreamAreaUnits, 0, 118, "", False, "")
			Else
				Selected = AddCheckBoxGridRow(GEGrid, "Downstream Area", NullStringCurrent, 0, 118, "", False, "")
			End If
		End If

		SectionSelected = AddCheckBoxGridHeaderSection(GEGrid, "Transient Data", 0, 0, False)

		' A negative event parameter prints "Undefined"; otherwise GetEventText names the event.
		If mvarEventParameter(0) < 0 Then
			Selected = AddCheckBoxGridRow(GEGrid, "First Event", "Undefined", 0, 129, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "First Event", GetEventText(EventParameter(0), False), 0, 129, "", False, "")
		End If

		If mvarEventParameter(1) < 0 Then
			Selected = AddCheckBoxGridRow(GEGrid, "Second Event", "Undefined", 0, 130, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Second Event", GetEventText(EventParameter(1), False), 0, 130, "", False, "")
		End If

		Select Case AbsoluteTime

			Case AbsoluteTimeEnum.AbsoluteTime
				Selected = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Start Time", 0, 128, "", False, "")
			Case AbsoluteTimeEnum.SingleEvent
				Selected = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Single Event", 0, 128, "", False, "")
			Case AbsoluteTimeEnum.CyclicDualEvent
				Selected = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Cyclic Dual Events", 0, 128, "", False, "")
			Case AbsoluteTimeEnum.SequentialDualEvent
				Selected = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Sequential Dual Events", 0, 128, "", False, "")
		End Select


		' A table counts as present when its group-1 Y data varies, not merely when it has points.
		If mvarTransientData(0).YDataVaries(1) Then
			Selected = AddCheckBoxGridRow(GEGrid, "First Transient Data", "Apply New Transient Data", 0, 123, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "First Transient Data", "None", 0, 123, "", False, "")
		End If
		If mvarTransientData(1).YDataVaries(1) Then
			Selected = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "Apply New Transient Data", 0, 124, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "None", 0, 124, "", False, "")
		End If

		' Integer Or of the two stored flags: any non-zero value in either shows "Yes".
		If mvarRepeatTransient(0) Or mvarRepeatTransient(1) Then
			Selected = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "Yes", 0, 127, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "No", 0, 127, "", False, "")
		End If

		' Only None and IgnoreTransient produce a row here; any other condition value adds no
		' transient special condition row.
		Select Case TransientSpecialCondition

			Case TransientSpecialConditionEnum.TransientSpecialConditionNone
				Selected = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "None", 0, 126, "", False, "")
			Case TransientSpecialConditionEnum.TransientSpecialConditionIgnoreTransient
				Selected = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "Ignore Transient Data", 0, 126, "", False, "")

		End Select

		SectionSelected = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False)

		' The parent junction adds its common rows between the "Optional" header and the special
		' condition row.
		Parent.FillEditGridJctCommon(GEGrid, Parent, False)

		Select Case Parent.SpecialCondition

			Case specialconditionEnum.Specialconditiontypenone
				Selected = AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, 101, "", False, "")
			Case specialconditionEnum.Specialconditiontypeignore
				Selected = AddCheckBoxGridRow(GEGrid, "Special Condition", "Ignore", 0, 101, "", False, "")
		End Select

		' Only the value -1 shows the stored height; any other flag shows "Unspecified".
		If UseReferencePressure = -1 Then '  It is reference pressure
			Selected = AddCheckBoxGridRow(GEGrid, "Reference Height", CStr(ReferenceLiquidUpHeight) & " " & ReferenceLiquidUpHeightUnits, 0, 122, "", False, "")
		Else
			Selected = AddCheckBoxGridRow(GEGrid, "Reference Height", NullStringCurrent, 0, 122, "", False, "")
		End If

	End Function

	Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)

		If EXE_Mode Then On Error Resume Next
		Dim RowNoOnReturn As Integer
		' Appends one time/value point to group 1 of table 0 or 1; the returned row number is not
		' used.
		RowNoOnReturn = mvarTransientData(Index).AddXYData(Time, Trans, 1, -2, False)
	End Sub


	''' <summary>
	''' TerminateObject True releases the table, so later access needs a new CRawDataSet; otherwise
	''' the table is emptied and reset to one group with time X units and "None" Y units.
	''' </summary>
	Public Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False)
		If TerminateObject Then
			mvarTransientData(Index) = Nothing
		Else
			With mvarTransientData(Index)
				.ClearAllXYData()
				.ResetNumYGroups(1)
				.XUnits = ParameterData.PreferredUnits(24)
				.YUnits(1) = "None"
			End With
		End If

	End Sub

	Public Property RepeatTransient(Index As Integer) As Boolean
		Get
			' Reads the Integer storage as Boolean, so any non-zero stored value returns True; the
			' setter stores True as -1.
			RepeatTransient = mvarRepeatTransient(Index)
		End Get
		Set(value As Boolean)
			mvarRepeatTransient(Index) = value
		End Set
	End Property

	''' <summary>
	''' This and the following indexed event properties wrap the two-element arrays; index 0 is the
	''' first event and 1 the second, and other indices are out of range.
	''' </summary>
	Public Property EventParameter(Index As Integer) As Integer
		Get
			EventParameter = mvarEventParameter(Index)
		End Get
		Set(value As Integer)
			mvarEventParameter(Index) = value
		End Set
	End Property

	Public Property EventOperator(Index As Integer) As Integer
		Get
			EventOperator = mvarEventOperator(Index)
		End Get
		Set(value As Integer)
			mvarEventOperator(Index) = value
		End Set
	End Property

	Public Property EventValue(Index As Integer) As Single
		Get
			EventValue = mvarEventValue(Index)
		End Get
		Set(value As Single)
			mvarEventValue(Index) = value
		End Set
	End Property

	Public Property EventValueUnits(Index As Integer) As String
		Get
			EventValueUnits = mvarEventValueUnits(Index)
		End Get
		Set(value As String)
			mvarEventValueUnits(Index) = value
		End Set
	End Property

	Public Property EventFirstLocation(Index As Integer) As Integer
		Get
			EventFirstLocation = mvarEventFirstLocation(Index)
		End Get
		Set(value As Integer)
			mvarEventFirstLocation(Index) = value
		End Set
	End Property

	Public Property EventFirstObject(Index As Integer) As Integer
		Get
			EventFirstObject = mvarEventFirstObject(Index)
		End Get
		Set(value As Integer)
			mvarEventFirstObject(Index) = value
		End Set
	End Property

	Public Property EventSecondLocation(Index As Integer) As Integer
		Get
			EventSecondLocation = mvarEventSecondLocation(Index)
		End Get
		Set(value As Integer)
			mvarEventSecondLocation(Index) = value
		End Set
	End Property

	Public Property EventSecondObject(Index As Integer) As Integer
		Get
			EventSecondObject = mvarEventSecondObject(Index)
		End Get
		Set(value As Integer)
			mvarEventSecondObject(Index) = value
		End Set
	End Property

	''' <summary>
	''' The object-index arrays are set only through these properties; BuildJctTypeData and
	''' ParseJctTypeData do not write or read them.
	''' </summary>
	Public Property EventFirstObjectIndex(Index As Integer) As Integer
		Get
			EventFirstObjectIndex = mvarEventFirstObjectIndex(Index)
		End Get
		Set(value As Integer)
			mvarEventFirstObjectIndex(Index) = value
		End Set
	End Property

	Public Property EventSecondObjectIndex(Index As Integer) As Integer
		Get
			EventSecondObjectIndex = mvarEventSecondObjectIndex(Index)
		End Get
		Set(value As Integer)
			mvarEventSecondObjectIndex(Index) = value
		End Set
	End Property

	Public Property TransientSpecialCondition As Integer
		Get
			TransientSpecialCondition = mvarTransientSpecialCondition
		End Get
		Set(value As Integer)
			' The setter also mirrors the value into the parent junction when ParentJctIndex is
			' above 0, keeping both copies equal; with an index of 0 or less only this object
			' changes.
			mvarTransientSpecialCondition = value
			If (ParentJctIndex > 0) Then
				JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
			End If
		End Set
	End Property

	Public Sub ParseJctTypeDataImp1(ByRef DataString As String, ByRef IPos As Long, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef ErrFlag As Integer)
	End Sub


	Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)
		Dim DensityToUse As Single
		Dim HeightArray(0 To 4) As Single


		' Recomputes the solver pressure in case SurfacePressure was edited after the initial
		' setup.
		SurfacePressureSolver = ConvertPressure(SurfacePressure, SurfacePressureUnits, "", -1)

		' If this is entered with no units by user, then set it to zero.
		If Not UnitsExist(UpstreamAreaUnits) Or (UseUpstreamAreaData <> 0) Then
			UpstreamAreaFt2 = 0
		Else
			UpstreamAreaFt2 = UpstreamArea * Convert_To_Feet_Squared(UpstreamAreaUnits)
		End If

		' The downstream scalar depends only on its units here, so it is set from DownstreamArea
		' whenever units exist, whatever UseDownstreamAreaData holds.
		If Not UnitsExist(DownstreamAreaUnits) Then
			' If this is entered with no units by user, then set it to zero.
			DownstreamAreaFt2 = 0
		Else
			DownstreamAreaFt2 = DownstreamArea * Convert_To_Feet_Squared(DownstreamAreaUnits)
		End If

		' -1 acts as the "no weir height" marker; for example a height of 0 or unit-less input
		' gives -1 rather than 0.
		If UnitsExist(UpstreamWeirHeightUnits) And (UpstreamWeirHeight > 0) Then
			HeightWeirFt = UpstreamWeirHeight * Convert_To_Feet(UpstreamWeirHeightUnits)
		Else
			HeightWeirFt = -1
		End If

		UpstreamDrainedFlag = False
		UpstreamDrainedTime = 0
		DownstreamDrainedFlag = False
		DownstreamDrainedTime = 0
		With JctObj(ParentJctIndex)
			' Chooses between the system gravity and the global G depending on whether variable
			' gravity exists, scaling the parent junction's density by a different constant in
			' each branch.
			If (COMPDATA.SystemData.VariableGExists = 0) Then
				DensityToUse = .rho * COMPDATA.SystemData.Gravity * 0.0069444438888889
			Else
				DensityToUse = .rho * GlobalMod.G * 0.0002158399718807119
			End If
		End With
		' Not is bitwise on an Integer: a flag of 0 gives -1 and a flag of 1 gives -2, both true,
		' so FlowRateOut becomes 0; only -1 gives 0, false, and leads to reading the solver
		' output.
		If Not UseReferencePressure Then
			FlowRateOut = 0
		Else
			' The array is sized so that ParentJctIndex is a valid element; the output call fills
			' the junction's flow in lbm/sec into that slot.
			Dim FlowArr(ParentJctIndex) As Double
			GetJctOutputVars(FlowArr, 27, "lbm/sec", ParentJctIndex, True, -1, False, 3)
			FlowRateOut = FlowArr(ParentJctIndex)
		End If

		' Unlike SetupInitialSolverData, which prepares the table for any non-zero mode, this
		' prepares it only for mode 1.
		If (UseUpstreamAreaData = 1) Then

			mvarUpstreamAreaData.SetupArraysInSolverUnits(-1, -1, -1)
		End If

		DeltaPressureSolver = 0
		CloseFlowrateSolver = 0
		StartIndex = 0
		' IgnoreTransient or any larger condition disables the transient entirely; otherwise only
		' the first table decides whether a transient exists.
		If (TransientSpecialCondition >= TransientSpecialConditionEnum.TransientSpecialConditionIgnoreTransient) Then
			TransientExists = False
		Else
			TransientExists = mvarTransientData(0).YDataVaries(1)
		End If
	End Sub

	Public Function RemoveNonCustomData(ByRef InString As String) As String
		If EXE_Mode Then On Error Resume Next
		' Returns the input unchanged; this junction type removes nothing.
		RemoveNonCustomData = InString

	End Function

	Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
		'-----------------------------------------------------------------------
		'   This sub returns a string containing information about a property
		'   of the junction object.  This function is called iteratively by
		'   passing the previous line number, until the output of the line
		'   number is 0.
		'
		'    PrevLineNumber - Line number to return info about.  A value of -2
		'                     will initialize the string array and return the
		'                     total number of lines.  A return value of 0
		'                     indicates that the last line has been passed.
		'    ReturnStatus   - Flag to indicate the status of the line to be
		'                     returned.  Valid values are    0-Undefined
		'                                                    1-Defined
		'                                                    2-Either
		'    DefinitionOnly - Flag determining whether to return just string
		'                     or string plus status.
		'    DefinedString  - String returned
		'-----------------------------------------------------------------------
		Dim CurrentLine As Integer
		Dim LineIndex As Integer
		Dim LineCount As Integer
		If EXE_Mode Then On Error Resume Next

		' -2 only resets the list, with room for indices 0 to 20, and returns without touching the
		' other arguments.
		If PrevLineNumber = -2 Then
			' Initialize string array
			mvarNumPropDefs = 0
			ReDim mvarPropDefString(20)
			ReDim mvarPropDefStatus(20)
			Exit Sub
		End If
		If PrevLineNumber < 0 Then
			CurrentLine = 1
		Else
			CurrentLine = PrevLineNumber + 1
		End If
		' Past the end the caller gets 0 and an empty string, which ends its iteration.
		If CurrentLine > mvarNumPropDefs Then '   Finished
			PrevLineNumber = 0
			DefinedString = ""
		Else
			LineCount = 0
			'Loop through strings
			For LineIndex = CurrentLine To mvarNumPropDefs
				If mvarPropDefStatus(LineIndex) = ReturnStatus Or ReturnStatus = 2 Then
					If PrevLineNumber < 0 Then
						LineCount = LineCount + 1
					Else
						If DefinitionOnly Then
							DefinedString = mvarPropDefString(LineIndex)
						Else
							If mvarPropDefStatus(LineIndex) = 0 Then
								DefinedString = mvarPropDefString(LineIndex) & " = Undefined"
							Else
								DefinedString = mvarPropDefString(LineIndex) & " = Defined"
							End If
						End If
						PrevLineNumber = LineIndex
						Exit For
					End If
				ElseIf LineIndex = mvarNumPropDefs And PrevLineNumber >= 0 Then
					PrevLineNumber = 0
					DefinedString = ""
				End If
			Next LineIndex
		End If

		' Only in count mode does PrevLineNumber stay negative up to here; it then returns the
		' number of matching lines with an empty string.
		If PrevLineNumber < 0 Then
			PrevLineNumber = LineCount
			DefinedString = ""
		End If

	End Sub


	Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
		'----------------------------------------------------------------------------
		'   This sub sets the origin for any property in this object
		'   arrays.
		'
		'       SlotNumber - index in array to set
		'       ScenarioName - scenario name to set origin with, if from scenario
		'
		'   POST:   The proper origin flag is set for the specified element
		'----------------------------------------------------------------------------
		If EXE_Mode Then On Error Resume Next

	End Sub


	Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
		Dim i As Integer

		If EXE_Mode Then On Error Resume Next

		' ClearTempOnly just drops the snapshot; otherwise the selection is rebuilt from it, which
		' requires MakeTempJctTypeMDSettings to have run.
		If ClearTempOnly Then
			mvarMDStore = Nothing
		Else
			' Clearing first and re-adding through SetJctTypeMDParam restores the snapshot's order
			' and skips any duplicate IDs.
			Call ClearAllJctTypeMDParams()
			With mvarMDStore
				For i = 1 To .NumElements
					Call SetJctTypeMDParam(.Element(i), True)
				Next i
			End With
		End If
	End Sub

	Public Sub MakeTempJctTypeMDSettings()
		Dim i As Integer

		If EXE_Mode Then On Error Resume Next

		' Replaces any earlier snapshot with a fresh copy of the current selection in order.
		mvarMDStore = Nothing
		mvarMDStore = New CDynArray
		With mvarMDStore
			For i = 1 To mvarNumMDParameters
				.AddElement(mvarMDParameters(i), -1)
			Next i
		End With
	End Sub

	Public Sub ClearAllJctTypeMDParams()
		If EXE_Mode Then On Error Resume Next

		' Leaves an empty 1-based list with a two-element backing array.
		mvarNumMDParameters = 0
		ReDim mvarMDParameters(1)
	End Sub

	''' <summary>
	''' Writes the column headers for one model-data parameter, advancing the caller's GridCol by
	''' one column per header. Example: GridCol 3 with the weir height ID writes columns 4 (value)
	''' and 5 (units) and returns 5; an ID with no case leaves GridCol unchanged.
	''' </summary>
	Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
		Dim grd As C1FlexGridClassic
		If EXE_Mode Then On Error Resume Next

		grd = LocalGrid
		Select Case ParamNum

			Case jctweirlistItems.jctweirlistWeirHeight
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Weir" & vbCrLf & "Height"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Weir Height" & vbCrLf & "Units"
				SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistUpstreamArea
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Upstream" & vbCrLf & "Area"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Upstream Area" & vbCrLf & "Units"
				SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistDownstreamArea
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Downstream" & vbCrLf & "Area"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Downstream Area" & vbCrLf & "Units"
				SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

			Case jctweirlistItems.jctweirlistSurfacePressure
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Surface" & vbCrLf & "Pressure"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Surface Pressure" & vbCrLf & "Units"
				SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistUseUpstreamAreaData
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Upstream Area" & vbCrLf & "Type"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistUpstreamAreaData
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Upstream Variable" & vbCrLf & "Area Data"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistUseDownstreamAreaData
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Downstream Area" & vbCrLf & "Type"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistDownstreamAreaData
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Downstream Variable" & vbCrLf & "Area Data"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistRefPressure
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Reference" & vbCrLf & "Liquid Ht."
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Reference" & vbCrLf & "Liquid Ht. Units"
				SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistFirstTransientData
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "First Transient" & vbCrLf & "Data Exists"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistSecondTransientData
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Second Transient" & vbCrLf & "Data Exists"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistFirstEvent
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "First" & vbCrLf & "Event"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistSecondEvent
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Second" & vbCrLf & "Event"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistPctValues
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Absolute" & vbCrLf & "Transient Data"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistTransientSpecialCondition
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Transient" & vbCrLf & "Special Condition"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistRepeatTransient
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Repeat" & vbCrLf & "Transient"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistAbsoluteTime
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Transient" & vbCrLf & "Start"
				SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistOptFlag
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Sizing" & vbCrLf & "Level"
				SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)
			Case jctweirlistItems.jctweirlistCostDBDesc
				GridCol = GridCol + 1
				grd.Col = GridCol
				grd.Text = "Jct. Cost" & vbCrLf & "Database"
				SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
		End Select
	End Sub

	''' <summary>
	''' Appends the tab-separated cells for one parameter to ClipString, matching the columns
	''' LoadJctTypeMDHeader created. Value-and-units parameters always add two cells, even when
	''' empty, so later columns stay aligned.
	''' </summary>
	Public Sub FillJctTypeMDGrid(ByRef ParentObj As CJctCommon, ByRef LocalGrid As C1FlexGridClassic, ByRef ParamNum As Integer, ByRef ClipString As String)
		If EXE_Mode Then On Error Resume Next

		Select Case ParamNum

			Case jctweirlistItems.jctweirlistWeirHeight
				If UnitsExist(UpstreamWeirHeightUnits) Then
					ClipString = ClipString & vbTab & UpstreamWeirHeight
					ClipString = ClipString & vbTab & UpstreamWeirHeightUnits.Trim
				Else
					ClipString = ClipString & vbTab & vbTab
				End If
			Case jctweirlistItems.jctweirlistUpstreamArea
				' In table mode the constant area does not apply, so two empty cells are written.
				If UseUpstreamAreaData = 0 Then
					If UnitsExist(UpstreamAreaUnits) Then
						ClipString = ClipString & vbTab & UpstreamArea
						ClipString = ClipString & vbTab & UpstreamAreaUnits.Trim
					Else
						ClipString = ClipString & vbTab & vbTab
					End If
				Else
					ClipString = ClipString & vbTab & vbTab
				End If
			Case jctweirlistItems.jctweirlistDownstreamArea
				If UseDownstreamAreaData = 0 Then
					If UnitsExist(DownstreamAreaUnits) Then
						ClipString = ClipString & vbTab & DownstreamArea
						ClipString = ClipString & vbTab & DownstreamAreaUnits.Trim
					Else
						ClipString = ClipString & vbTab & vbTab
					End If
				Else
					ClipString = ClipString & vbTab & vbTab
				End If

			Case jctweirlistItems.jctweirlistSurfacePressure
				If UnitsExist(SurfacePressureUnits) Then
					ClipString = ClipString & vbTab & SurfacePressure
					ClipString = ClipString & vbTab & SurfacePressureUnits.Trim
				Else
					ClipString = ClipString & vbTab & vbTab
				End If
			Case jctweirlistItems.jctweirlistUseUpstreamAreaData
				If UseUpstreamAreaData = 0 Then
					ClipString = ClipString & vbTab & "Constant Area"

				Else
					ClipString = ClipString & vbTab & "Non-Uniform Area"
				End If
			Case jctweirlistItems.jctweirlistUpstreamAreaData
				If UseUpstreamAreaData = 0 Then
					ClipString = ClipString & vbTab & "N/A"
				Else
					If mvarUpstreamAreaData.NumDataPoints > 0 Then
						ClipString = ClipString & vbTab & "Exists"
					Else
						ClipString = ClipString & vbTab & "Does Not Exist"
					End If
				End If
			Case jctweirlistItems.jctweirlistUseDownstreamAreaData
				' Negative downstream mode is reported as "Infinite", matching the three-way mode
				' rule.
				If UseDownstreamAreaData < 0 Then
					ClipString = ClipString & vbTab & "Infinite"
				ElseIf UseDownstreamAreaData = 0 Then
					ClipString = ClipString & vbTab & "Constant Area"
				Else
					ClipString = ClipString & vbTab & "Non-Uniform Area"
				End If
			Case jctweirlistItems.jctweirlistDownstreamAreaData
				If UseDownstreamAreaData < 0 Then
					ClipString = ClipString & vbTab & "N/A"
				ElseIf UseDownstreamAreaData = 0 Then
					ClipString = ClipString & vbTab & "N/A"
				Else
					If mvarDownstreamAreaData.NumDataPoints > 0 Then
						ClipString = ClipString & vbTab & "Exists"
					Else
						ClipString = ClipString & vbTab & "Does Not Exist"
					End If
				End If
			Case jctweirlistItems.jctweirlistRefPressure
				' And mixes an Integer with a Boolean, so it is evaluated bitwise after
				' conversion: any non-zero flag combined with existing units writes the height.
				If UseReferencePressure And UnitsExist(ReferenceLiquidUpHeightUnits) Then
					ClipString = ClipString & vbTab & ReferenceLiquidUpHeight
					ClipString = ClipString & vbTab & ReferenceLiquidUpHeightUnits.Trim
				Else
					ClipString = ClipString & vbTab & vbTab
				End If
			Case jctweirlistItems.jctweirlistFirstTransientData
				If mvarTransientData(0).YDataVaries(1) Then
					ClipString = ClipString & vbTab & "Yes"
				Else
					ClipString = ClipString & vbTab & "No"
				End If
			Case jctweirlistItems.jctweirlistSecondTransientData
				If mvarTransientData(1).YDataVaries(1) Then
					ClipString = ClipString & vbTab & "Yes"
				Else
					ClipString = ClipString & vbTab & "No"
				End If

			Case jctweirlistItems.jctweirlistPctValues
				' The column is titled "Absolute Transient Data", so 0 (absolute values) prints
				' "Yes".
				If PctDependentValues = 0 Then
					ClipString = ClipString & vbTab & "Yes"
				Else
					ClipString = ClipString & vbTab & "No"
				End If

			Case jctweirlistItems.jctweirlistTransientSpecialCondition
				Select Case TransientSpecialCondition

					Case TransientSpecialConditionEnum.TransientSpecialConditionNone
						ClipString = ClipString & vbTab & "None"
					Case TransientSpecialConditionEnum.TransientSpecialConditionIgnoreTransient
						ClipString = ClipString & vbTab & "Ignore Transient"
					Case TransientSpecialConditionEnum.TransientSpecialConditionFlowOnly
						ClipString = ClipString & vbTab & "No Reflections"
				End Select
			Case jctweirlistItems.jctweirlistRepeatTransient
				' Only the first table's repeat flag is reported here, whereas the edit grid
				' combines both flags.
				If mvarRepeatTransient(0) Then
					ClipString = ClipString & vbTab & "Yes"
				Else
					ClipString = ClipString & vbTab & "No"
				End If
			Case jctweirlistItems.jctweirlistAbsoluteTime
				If AbsoluteTime = AbsoluteTimeEnum.AbsoluteTime Then
					ClipString = ClipString & vbTab & "Start Time"
				Else
					ClipString = ClipString & vbTab & "Event"
				End If
			Case jctweirlistItems.jctweirlistFirstEvent
				If mvarEventParameter(0) >= 0 Then
					ClipString = ClipString & vbTab & "Exists"
				Else
					ClipString = ClipString & vbTab & "Does Not Exist"
				End If
			Case jctweirlistItems.jctweirlistSecondEvent
				If mvarEventParameter(1) >= 0 Then
					ClipString = ClipString & vbTab & "Exists"
				Else
					ClipString = ClipString & vbTab & "Does Not Exist"
				End If
			Case jctweirlistItems.jctweirlistOptFlag
				' Same flag-to-text mapping as GetMDParameterValue and the pop-up.
				If mvarOptimizeFlag = 5 Then
					ClipString = ClipString & vbTab & "Sized"
				ElseIf mvarOptimizeFlag = 3 Then
					ClipString = ClipString & vbTab & "Cost in Sizing"
				ElseIf mvarOptimizeFlag = 2 Then
					ClipString = ClipString & vbTab & "Cost Report Only"
				Else
					ClipString = ClipString & vbTab & "None"
				End If
			Case jctweirlistItems.jctweirlistCostDBDesc
				ClipString = ClipString & vbTab & JctCostDBDesc

		End Select

	End Sub

	''' <summary>
	''' Returns the display value for one model-data parameter, mostly as strings. For an existing
	''' area table it returns a Tuple of a label and the data set after setting its three column
	''' headers and its interpolation curve type; unknown IDs return Nothing.
	''' </summary>
	Public Function GetMDParameterValue(ByVal ParentJct As CJctCommon, ByVal ModelDataID As Integer) As Object
		Dim CArray As CRawDataSet
		Dim CArray2 As CRawDataSet
		Dim ParamValObj As Object = Nothing

		Select Case ModelDataID

			Case jctweirlistItems.jctweirlistWeirHeight
				If UnitsExist(UpstreamWeirHeightUnits) Then
					ParamValObj = UpstreamWeirHeight & " " & UpstreamWeirHeightUnits.Trim
				Else
					ParamValObj = "N/A"
				End If
			Case jctweirlistItems.jctweirlistUpstreamArea
				If UseUpstreamAreaData = 0 Then
					If UnitsExist(UpstreamAreaUnits) Then
						ParamValObj = UpstreamArea & " " & UpstreamAreaUnits.Trim
					Else
						ParamValObj = "Undefined"
					End If
				Else
					ParamValObj = "N/A"
				End If
			Case jctweirlistItems.jctweirlistDownstreamArea
				If UseDownstreamAreaData = 0 Then
					If UnitsExist(DownstreamAreaUnits) Then
						ParamValObj = DownstreamArea & " " & DownstreamAreaUnits.Trim
					Else
						ParamValObj = "Undefined"
					End If
				Else
					ParamValObj = "N/A"
				End If
			Case jctweirlistItems.jctweirlistSurfacePressure
				If UnitsExist(SurfacePressureUnits) Then
					ParamValObj = SurfacePressure & " " & SurfacePressureUnits.Trim
				Else
					ParamValObj = "Undefined"
				End If
			Case jctweirlistItems.jctweirlistUseUpstreamAreaData
				If UseUpstreamAreaData = 0 Then
					ParamValObj = "Constant Area"
				Else
					ParamValObj = "Non-Uniform Area"
				End If
			Case jctweirlistItems.jctweirlistUpstreamAreaData
				If UseUpstreamAreaData = 0 Then
					ParamValObj = "N/A"
				Else
					If mvarUpstreamAreaData.NumDataPoints > 0 Then
						' CArray refers to the stored upstream data set, so the header and curve
						' settings are applied to it before it is wrapped in the Tuple.
						CArray = mvarUpstreamAreaData
						With CArray
							.HeaderColumnNames.Clear()
							.HeaderColumnNames.Add("Data" & vbCrLf & "Point")
							.HeaderColumnNames.Add("Height")
							.HeaderColumnNames.Add("Area")
							.CurveType = curvefittypeEnums.curvefittypeXYInterpolation
						End With
						ParamValObj = Tuple.Create("Exists - Table", CArray)
					Else
						ParamValObj = "Does Not Exist"
					End If
				End If
			Case jctweirlistItems.jctweirlistUseDownstreamAreaData
				If UseDownstreamAreaData < 0 Then
					ParamValObj = "Infinite"
				ElseIf UseDownstreamAreaData = 0 Then
					ParamValObj = "Constant Area"
				Else
					ParamValObj = "Non-Uniform Area"
				End If
			Case jctweirlistItems.jctweirlistDownstreamAreaData
				If UseDownstreamAreaData < 0 Then
					ParamValObj = "N/A"
				ElseIf UseDownstreamAreaData = 0 Then
					ParamValObj = "N/A"
				Else
					If mvarDownstreamAreaData.NumDataPoints > 0 Then
						CArray2 = mvarDownstreamAreaData
						With CArray2
							.HeaderColumnNames.Clear()
							.HeaderColumnNames.Add("Data" & vbCrLf & "Point")
							.HeaderColumnNames.Add("Height")
							.HeaderColumnNames.Add("Area")
							.CurveType = curvefittypeEnums.curvefittypeXYInterpolation
						End With
						ParamValObj = Tuple.Create("Exists - Table", CArray2)
					Else
						ParamValObj = "Does Not Exist"
					End If
				End If
			Case jctweirlistItems.jctweirlistRefPressure
				If UseReferencePressure And UnitsExist(ReferenceLiquidUpHeightUnits) Then
					ParamValObj = ReferenceLiquidUpHeight & " " & ReferenceLiquidUpHeightUnits.Trim
				Else
					ParamValObj = "N/A"
				End If
			Case jctweirlistItems.jctweirlistFirstTransientData
				If mvarTransientData(0).YDataVaries(1) Then
					ParamValObj = "Yes"
				Else
					ParamValObj = "No"
				End If
			Case jctweirlistItems.jctweirlistSecondTransientData
				If mvarTransientData(1).YDataVaries(1) Then
					ParamValObj = "Yes"
				Else
					ParamValObj = "No"
				End If
			Case jctweirlistItems.jctweirlistPctValues
				If PctDependentValues = 0 Then
					ParamValObj = "Yes"
				Else
					ParamValObj = "No"
				End If

			Case jctweirlistItems.jctweirlistTransientSpecialCondition
				Select Case TransientSpecialCondition

					Case TransientSpecialConditionEnum.TransientSpecialConditionNone
						ParamValObj = "None"
					Case TransientSpecialConditionEnum.TransientSpecialConditionIgnoreTransient
						ParamValObj = "Ignore Transient"
					Case TransientSpecialConditionEnum.TransientSpecialConditionFlowOnly
						ParamValObj = "No Reflections"
				End Select

			Case jctweirlistItems.jctweirlistRepeatTransient
				If mvarRepeatTransient(0) Then
					ParamValObj = "Yes"
				Else
					ParamValObj = "No"
				End If
			Case jctweirlistItems.jctweirlistAbsoluteTime
				If AbsoluteTime = AbsoluteTimeEnum.AbsoluteTime Then
					ParamValObj = "Start Time"
				Else
					ParamValObj = "Event"
				End If
			Case jctweirlistItems.jctweirlistFirstEvent
				If mvarEventParameter(0) >= 0 Then
					ParamValObj = "Exists"
				Else
					ParamValObj = "Does Not Exist"
				End If
			Case jctweirlistItems.jctweirlistSecondEvent
				If mvarEventParameter(1) >= 0 Then
					ParamValObj = "Exists"
				Else
					ParamValObj = "Does Not Exist"
				End If
			Case jctweirlistItems.jctweirlistOptFlag
				If mvarOptimizeFlag = 5 Then
					ParamValObj = "Sized"
				ElseIf mvarOptimizeFlag = 3 Then
					ParamValObj = "Cost in Sizing"
				ElseIf mvarOptimizeFlag = 2 Then
					ParamValObj = "Cost Report Only"
				Else
					ParamValObj = "None"
				End If

		End Select

		Return ParamValObj

	End Function 'GetMDParameterValue

	Public Function GetCustomHeader() As String
		' Section tag that names this junction type's block of custom data.
		GetCustomHeader = "[Weir List]"
	End Function


	Public Property MDParam(Index As Integer) As Integer
		Get
			If EXE_Mode Then On Error Resume Next
			' Returns 0 for any index outside 1 through the current count.
			If (Index > 0) And (Index <= mvarNumMDParameters) Then
				MDParam = mvarMDParameters(Index)
			End If
		End Get
		Set(value As Integer)
		End Set
	End Property

	Public Property NumMDParams() As Integer
		Get
			NumMDParams = mvarNumMDParameters
		End Get
		Set(value As Integer)
		End Set
	End Property

	''' <summary>
	''' Reads fields in exactly the order BuildJctTypeData writes them, moving IPos forward through
	''' DataString. With CustomJctDataOnly True it stops after the reference height fields, skipping
	''' events, transient tables, transient settings and sizing data, matching the shorter record
	''' Build writes.
	''' </summary>
	Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
		' This function parses the junction type data string.
		Dim iCount As Integer
		Dim jCount As Integer
		Dim ConstraintCount As Integer
		Dim i As Integer
		Dim tempString As String

		If EXE_Mode Then On Error Resume Next

		' Enum-typed fields are read through the Integer i and then assigned, since the reader
		' fills an Integer argument.
		GetIntegerData(DataString, IPos, SepType, i, ErrFlag) 'weir type
		WeirType = i
		GetIntegerData(DataString, IPos, SepType, i, ErrFlag) 'weir equation
		WeirEquation = i
		GetSingleData(DataString, IPos, SepType, SurfacePressure, ErrFlag)
		GetStringData(DataString, IPos, SepType, SurfacePressureUnits, ErrFlag, True)
		GetSingleData(DataString, IPos, SepType, NotchElevation, ErrFlag) ' notch elevation, old variable UpstreamBottomElevation added Apr 10,2002
		GetStringData(DataString, IPos, SepType, NotchElevationUnits, ErrFlag, True) ' notch elevation units
		GetSingleData(DataString, IPos, SepType, NotchWidth, ErrFlag)
		GetStringData(DataString, IPos, SepType, NotchWidthUnits, ErrFlag, True)
		GetSingleData(DataString, IPos, SepType, ChannelWidth, ErrFlag)
		GetStringData(DataString, IPos, SepType, ChannelWidthUnits, ErrFlag, True)
		GetIntegerData(DataString, IPos, SepType, NumContractions, ErrFlag)
		GetSingleData(DataString, IPos, SepType, DischargeCoeff, ErrFlag)
		GetStringData(DataString, IPos, SepType, DischargeCoeffUnits, ErrFlag, True)
		GetSingleData(DataString, IPos, SepType, VNotchAngle, ErrFlag)
		GetSingleData(DataString, IPos, SepType, UpstreamBottomElevation, ErrFlag)
		GetStringData(DataString, IPos, SepType, UpstreamBottomElevationUnits, ErrFlag, True)
		GetSingleData(DataString, IPos, SepType, UpstreamWeirHeight, ErrFlag)
		GetStringData(DataString, IPos, SepType, UpstreamWeirHeightUnits, ErrFlag, True)
		GetSingleData(DataString, IPos, SepType, UpstreamArea, ErrFlag)
		GetStringData(DataString, IPos, SepType, UpstreamAreaUnits, ErrFlag, True)
		GetSingleData(DataString, IPos, SepType, DownstreamBottomElevation, ErrFlag)
		GetStringData(DataString, IPos, SepType, DownstreamBottomElevationUnits, ErrFlag, True)
		GetSingleData(DataString, IPos, SepType, DownstreamWeirHeight, ErrFlag)
		GetStringData(DataString, IPos, SepType, DownstreamWeirHeightUnits, ErrFlag, True)
		GetSingleData(DataString, IPos, SepType, DownstreamArea, ErrFlag)
		GetStringData(DataString, IPos, SepType, DownstreamAreaUnits, ErrFlag, True)
		GetIntegerData(DataString, IPos, SepType, UseUpstreamAreaData, ErrFlag)
		' Each embedded data set is cleared and then parses its own sub-record, which also
		' advances IPos past it.
		ClearAllUpstreamAreaData(False)
		mvarUpstreamAreaData.ParseDataSetData(DataString, IPos, True)
		GetIntegerData(DataString, IPos, SepType, UseDownstreamAreaData, ErrFlag)
		ClearAllDownstreamAreaData(False)
		mvarDownstreamAreaData.ParseDataSetData(DataString, IPos, True)
		GetIntegerData(DataString, IPos, SepType, UseReferencePressure, ErrFlag)
		GetSingleData(DataString, IPos, SepType, ReferenceLiquidUpHeight, ErrFlag)
		GetStringData(DataString, IPos, SepType, ReferenceLiquidUpHeightUnits, ErrFlag, True)

		If (Not CustomJctDataOnly) Then
			For iCount = 0 To 1
				GetIntegerData(DataString, IPos, SepType, mvarEventParameter(iCount), ErrFlag)
				GetIntegerData(DataString, IPos, SepType, mvarEventOperator(iCount), ErrFlag)
				GetSingleData(DataString, IPos, SepType, mvarEventValue(iCount), ErrFlag)
				GetStringData(DataString, IPos, SepType, mvarEventValueUnits(iCount), ErrFlag, True)
				GetIntegerData(DataString, IPos, SepType, mvarEventFirstLocation(iCount), ErrFlag)
				GetIntegerData(DataString, IPos, SepType, mvarEventFirstObject(iCount), ErrFlag)
				GetIntegerData(DataString, IPos, SepType, mvarEventSecondLocation(iCount), ErrFlag)
				GetIntegerData(DataString, IPos, SepType, mvarEventSecondObject(iCount), ErrFlag)
			Next iCount
			ClearAllTransientData(0, False)
			mvarTransientData(0).ParseDataSetData(DataString, IPos, True)
			ClearAllTransientData(1, False)
			mvarTransientData(1).ParseDataSetData(DataString, IPos, True)
		End If

		If (Not CustomJctDataOnly) Then
			GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)
			' Both transient settings pass through i; TransientSpecialCondition is assigned
			' through its property so the parent junction gets the parsed value as well.
			i = TransientSpecialCondition
			GetIntegerData(DataString, IPos, SepType, i, ErrFlag)
			TransientSpecialCondition = i
			GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(0), ErrFlag)
			GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(1), ErrFlag)
			i = AbsoluteTime
			GetIntegerData(DataString, IPos, SepType, i, ErrFlag)
			AbsoluteTime = i
		End If

		If (Not CustomJctDataOnly) Then
			'optimization info
			GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
			GetIntegerData(DataString, IPos, SepType, ConstraintCount, ErrFlag)
			' Constraints are appended to the existing list; parsing does not clear it first, and
			' AddConstraint drops empty names.
			For jCount = 1 To ConstraintCount
				GetStringData(DataString, IPos, SepType, tempString, ErrFlag, True)
				' AddFluidComma restores text that BuildJctTypeData passed through
				' RemoveFluidComma.
				tempString = AddFluidComma(tempString, True)
				AddConstraint(tempString)
			Next jCount
			GetStringData(DataString, IPos, SepType, tempString, ErrFlag, True)
			JctCostDBDesc = AddFluidComma(tempString, True)
		End If

		' Update special condition if existing file has no special condition
		If ParentJctIndex > 0 Then
			' A special condition of -1 in the parent junction is replaced with the none value.
			If JctObj(ParentJctIndex).SpecialCondition = -1 Then
				JctObj(ParentJctIndex).SpecialCondition = specialconditionEnum.Specialconditiontypenone
			End If

		End If

	End Sub


	Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)

		Dim i As Integer
		If EXE_Mode Then On Error Resume Next

		' JctName and MaxNumPipes are outputs to the caller, filled from this object's type name
		' and pipe limit.
		JctName = JctTypeName
		MaxNumPipes = mvarMaxNumPipes
		SpcCond = specialconditionEnum.Specialconditiontypenone

		mvarMaxNumPipes = MaxNumPipes
		' Arrays run from 0 to the pipe limit (0 to 2 by default); connection code uses indices 1
		' and 2 only.
		ReDim mvarPipeElevFt(mvarMaxNumPipes)
		ReDim mvarPipeDepthFt(mvarMaxNumPipes)
		ReDim mvarPipeHydroPressurePsid(mvarMaxNumPipes)


		' add any new data below this point
		ChannelWidthUnits = "None"

		DischargeCoeffUnits = "None"
		NotchElevationUnits = "None"
		NotchWidthUnits = "None"
		SurfacePressureUnits = "None"
		UpstreamBottomElevationUnits = "None"
		UpstreamWeirHeightUnits = "None"
		UpstreamAreaUnits = "None"



		UseUpstreamAreaData = 0
		' New data sets are created here; the clear, copy and parse routines dereference these
		' objects and rely on this having run first.
		mvarUpstreamAreaData = New CRawDataSet

		With mvarUpstreamAreaData
			.ResetNumYGroups(1)
			.XUnits = "feet"
			.YUnits(1) = "None"
		End With

		DownstreamBottomElevationUnits = "None"
		DownstreamWeirHeightUnits = "None"
		DownstreamAreaUnits = "None"
		UseDownstreamAreaData = 0
		IsReferencePressure = False
		mvarDownstreamAreaData = New CRawDataSet

		With mvarDownstreamAreaData
			.ResetNumYGroups(1)
			.XUnits = "feet"
			.YUnits(1) = "None"
		End With
		UseReferencePressure = 0
		ReferenceLiquidUpHeightUnits = "None"
		For i = 0 To 1
			' Add appropriate CRawDataSet objects for new
			mvarTransientData(i) = New CRawDataSet

			With mvarTransientData(i)
				.ResetNumYGroups(1)
				.XUnits = ParameterData.PreferredUnits(24)
				.YUnits(1) = "None"
			End With

			' -1 in each event field marks the event as not defined.
			mvarEventParameter(i) = -1
			mvarEventOperator(i) = -1
			mvarEventValueUnits(i) = "None"
			mvarEventFirstLocation(i) = -1
			mvarEventFirstObject(i) = -1
			mvarEventSecondLocation(i) = -1
			mvarEventSecondObject(i) = -1
		Next i
		PctDependentValues = 0
		' Assigned through the property, so the parent junction is reset to None as well when
		' ParentJctIndex is above 0.
		TransientSpecialCondition = TransientSpecialConditionEnum.TransientSpecialConditionNone
		mvarRepeatTransient(0) = 0
		mvarRepeatTransient(1) = 0
		AbsoluteTime = AbsoluteTimeEnum.AbsoluteTime
		mvarOptimizeFlag = 0
		Call ClearConstraints()

		JctCostDBDesc = "NA"

		JctHasPipeValues = False
		JctHasRestrictedArea = False
		JctHasConstraints = False
		JctHasEvents = False
		JctHasCostData = False
		JctSupportsSpecialCondition = True
		JctSupportsTransientData = True
		JctSupportsTransientDataInOutfile = True
		JctSupportsReferencePressure = True
		JctDirectionalType = False
		' Three transient output values are reported for this junction type, and no transient data
		' types.
		NumTransientOutput = 3
		NumTransientDataTypes = 0

	End Sub


	''' <summary>
	''' Serialises the weir fields as a comma-prefixed list that ParseJctTypeData reads back. Slot
	''' numbers used by BuildJctTypeScenarioData follow this order: 1-27 are scalars through
	''' UseUpstreamAreaData, 28 the upstream table, 29 its downstream mode, 30 the downstream table,
	''' 31-33 the reference fields, 34-49 the two events at eight fields each, 50-51 the transient
	''' tables, 52-56 the transient settings, 57-58 sizing flag and count, then the names and the
	''' cost description.
	''' </summary>
	Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
		'-------------------------------------------------------------------------------
		'   This function assembles the junction type specific variables into a
		'   comma delimited group which can be parsed.
		'-------------------------------------------------------------------------------
		Dim CalcDataString As System.Text.StringBuilder = New System.Text.StringBuilder()
		Dim i As Integer

		If EXE_Mode Then On Error Resume Next

		' empty leading comma for standard default data
		CalcDataString.Append("")

		CalcDataString.Append("," & CDecimalWrite(CInt(WeirType))) 'weir type
		CalcDataString.Append("," & CDecimalWrite(CInt(WeirEquation))) 'weir equation

		CalcDataString.Append("," & CDecimalWrite(SurfacePressure))
		CalcDataString.Append("," & SurfacePressureUnits.Trim)
		CalcDataString.Append("," & CDecimalWrite(NotchElevation)) ' changed from upstream weir height return Apr 10,2002
		CalcDataString.Append("," & NotchElevationUnits.Trim) ' changed from upstream weir height Apr 10,2002
		CalcDataString.Append("," & CDecimalWrite(NotchWidth))
		CalcDataString.Append("," & NotchWidthUnits.Trim)
		CalcDataString.Append("," & CDecimalWrite(ChannelWidth))
		CalcDataString.Append("," & ChannelWidthUnits.Trim)
		CalcDataString.Append("," & CDecimalWrite(NumContractions))
		CalcDataString.Append("," & CDecimalWrite(DischargeCoeff))
		CalcDataString.Append("," & DischargeCoeffUnits.Trim)
		CalcDataString.Append("," & CDecimalWrite(VNotchAngle))
		CalcDataString.Append("," & CDecimalWrite(UpstreamBottomElevation)) '  UpstreamBottomElevation added Apr 10,2002
		CalcDataString.Append("," & UpstreamBottomElevationUnits.Trim) '  UpstreamBottomElevation added Apr 10,2002
		CalcDataString.Append("," & CDecimalWrite(UpstreamWeirHeight))
		CalcDataString.Append("," & UpstreamWeirHeightUnits.Trim)
		CalcDataString.Append("," & CDecimalWrite(UpstreamArea))
		CalcDataString.Append("," & UpstreamAreaUnits.Trim)
		CalcDataString.Append("," & CDecimalWrite(DownstreamBottomElevation)) ' changed from dn weir height Apr 10,2002
		CalcDataString.Append("," & DownstreamBottomElevationUnits.Trim) ' changed from dn weir height Apr 10,2002
		CalcDataString.Append("," & CDecimalWrite(DownstreamWeirHeight))
		CalcDataString.Append("," & DownstreamWeirHeightUnits.Trim)
		CalcDataString.Append("," & CDecimalWrite(DownstreamArea))
		CalcDataString.Append("," & DownstreamAreaUnits.Trim)
		CalcDataString.Append("," & CDecimalWrite(UseUpstreamAreaData))
		' The embedded data sets write their own sub-records, which ParseDataSetData reads back at
		' the same position.
		CalcDataString.Append("," & mvarUpstreamAreaData.BuildDataSetData(True))
		CalcDataString.Append("," & CDecimalWrite(UseDownstreamAreaData))
		CalcDataString.Append("," & mvarDownstreamAreaData.BuildDataSetData(True))
		CalcDataString.Append("," & CDecimalWrite(UseReferencePressure))
		CalcDataString.Append("," & CDecimalWrite(ReferenceLiquidUpHeight))
		CalcDataString.Append("," & ReferenceLiquidUpHeightUnits.Trim)
		' CustomJctDataOnly drops everything after the reference height, giving the same short
		' record that ParseJctTypeData expects with that flag.
		If (Not CustomJctDataOnly) Then
			For i = 0 To 1
				CalcDataString.Append("," & CDecimalWrite(mvarEventParameter(i)))
				CalcDataString.Append("," & CDecimalWrite(mvarEventOperator(i)))
				CalcDataString.Append("," & CDecimalWrite(mvarEventValue(i)))
				CalcDataString.Append("," & mvarEventValueUnits(i).Trim)
				CalcDataString.Append("," & CDecimalWrite(mvarEventFirstLocation(i)))
				CalcDataString.Append("," & CDecimalWrite(mvarEventFirstObject(i)))
				CalcDataString.Append("," & CDecimalWrite(mvarEventSecondLocation(i)))
				CalcDataString.Append("," & CDecimalWrite(mvarEventSecondObject(i)))
			Next i
			CalcDataString.Append("," & mvarTransientData(0).BuildDataSetData(True))
			CalcDataString.Append("," & mvarTransientData(1).BuildDataSetData(True))
		End If

		If (Not CustomJctDataOnly) Then
			CalcDataString.Append("," & CDecimalWrite(PctDependentValues))
			CalcDataString.Append("," & CDecimalWrite(TransientSpecialCondition))
			CalcDataString.Append("," & CDecimalWrite(mvarRepeatTransient(0)))
			CalcDataString.Append("," & CDecimalWrite(mvarRepeatTransient(1)))
			CalcDataString.Append("," & CDecimalWrite(AbsoluteTime))
		End If

		If (Not CustomJctDataOnly) Then
			'optimization info
			CalcDataString.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
			CalcDataString.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
			For i = 1 To mvarNumConstraints
				' Commas inside constraint names are removed so they cannot split the record;
				' parsing restores them with AddFluidComma.
				CalcDataString.Append("," & RemoveFluidComma(mvarConstraintName(i), "", True))
			Next i
			CalcDataString.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
		End If

		Return CalcDataString.ToString()
	End Function


	''' <summary>
	''' Builds the pop-up text as an array of up to 35 lines stored from element 1, with
	''' NumJctTypePopUpLines as the count. TypeFlag 2 asks for the full listing, including "None"
	''' and "Unspecified" entries; other values list mainly the settings that are present.
	''' </summary>
	Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As CJctCommon) As Object
		'-----------------------------------------------------------------------------------
		'   This sub returns a array of strings containing the full junction data
		'   for display
		'-----------------------------------------------------------------------------------
		Dim ListCount As Integer
		Dim Strings() As String
		Dim EvntStr1, EvntStr2 As String

		If EXE_Mode Then On Error Resume Next

		ListCount = 35
		ReDim Strings(ListCount)
		NumJctTypePopUpLines = 0
		With Parent
			' The ignore condition is always listed; None is listed only for the full listing.
			Select Case .SpecialCondition

				Case specialconditionEnum.Specialconditiontypenone
					If (TypeFlag = 2) Then
						NumJctTypePopUpLines = NumJctTypePopUpLines + 1
						Strings(NumJctTypePopUpLines) = "Special Condition: None"
					End If
				Case specialconditionEnum.Specialconditiontypeignore
					NumJctTypePopUpLines = NumJctTypePopUpLines + 1
					Strings(NumJctTypePopUpLines) = "Special Condition: Ignore"
			End Select

			If (TypeFlag = 2) Then
				' Add K-Factor section
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "K Factor Data"
			End If
			If (TypeFlag = 2) Then
				' Add pipe elevation change section
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Pipe Elevation Deltas"
			End If
			NumJctTypePopUpLines = NumJctTypePopUpLines + 1
			Strings(NumJctTypePopUpLines) = "Weir Type = " & GetWeirTypeText(WeirType)
			NumJctTypePopUpLines = NumJctTypePopUpLines + 1
			Strings(NumJctTypePopUpLines) = "Weir Type = " & GetWeirEquationText(WeirEquation)
			If UnitsExist(SurfacePressureUnits) Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Surface Pressure= " & SurfacePressure & " " & SurfacePressureUnits
			ElseIf (TypeFlag = 2) Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Surface Pressure = None"
			End If

			If UnitsExist(UpstreamWeirHeightUnits) Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Weir Height= " & UpstreamWeirHeight & " " & UpstreamWeirHeightUnits
			ElseIf (TypeFlag = 2) Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Weir Height = None"
			End If

			' Positive mode reports the table; otherwise the constant area is listed when it has
			' units, or "None" for the full listing.
			If UseUpstreamAreaData > 0 Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Non-Uniform Upstream Area"
				If mvarUpstreamAreaData.NumDataPoints > 0 Then
					NumJctTypePopUpLines = NumJctTypePopUpLines + 1
					Strings(NumJctTypePopUpLines) = "Upstream Area Data Exists"
				Else
					NumJctTypePopUpLines = NumJctTypePopUpLines + 1
					Strings(NumJctTypePopUpLines) = "Upstream Area Data Does Not Exist"
				End If
			ElseIf UnitsExist(UpstreamAreaUnits) Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Upstream Area= " & UpstreamArea & " " & UpstreamAreaUnits
			ElseIf (TypeFlag = 2) Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Upstream Area = None"
			End If

			' The downstream branch has the extra infinite case for -1, checked before the
			' constant area.
			If UseDownstreamAreaData > 0 Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Non-Uniform Downstream Area"
				If mvarDownstreamAreaData.NumDataPoints > 0 Then
					NumJctTypePopUpLines = NumJctTypePopUpLines + 1
					Strings(NumJctTypePopUpLines) = "Downstream Area Data Exists"
				Else
					NumJctTypePopUpLines = NumJctTypePopUpLines + 1
					Strings(NumJctTypePopUpLines) = "Downstream Area Data Does Not Exist"
				End If
			ElseIf (UseDownstreamAreaData = -1) Then
				' default to infinite
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Infinite Downstream Area"
			ElseIf UnitsExist(DownstreamAreaUnits) Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Downstream Area= " & DownstreamArea & " " & DownstreamAreaUnits
			ElseIf (TypeFlag = 2) Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "Downstream Area = None"
			End If

			' Builds the two event descriptions from the raw event arrays for the lines below.
			Call GenerateTransientEventStrings(mvarEventParameter, mvarEventOperator, mvarEventValue, mvarEventValueUnits, mvarEventFirstLocation, mvarEventFirstObject, mvarEventSecondLocation, mvarEventSecondObject, EvntStr1, EvntStr2)

			' Example: SingleEvent with event 0 set to a valid parameter and TypeFlag 1 gives one
			' "First Event" line; the second event line needs a dual-event mode or the full
			' listing.
			If (TypeFlag = 2) Or ((AbsoluteTime >= AbsoluteTimeEnum.SingleEvent) And ((mvarEventParameter(0) >= 0) Or (mvarEventParameter(1) >= 0))) Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				If mvarEventParameter(0) < 0 Then
					If (TypeFlag = 2) Then
						Strings(NumJctTypePopUpLines) = "First Event = Unspecified"
					End If
				Else
					Strings(NumJctTypePopUpLines) = "First Event = " & EvntStr1
				End If
				If (AbsoluteTime >= AbsoluteTimeEnum.CyclicDualEvent) Or (TypeFlag = 2) Then
					NumJctTypePopUpLines = NumJctTypePopUpLines + 1
					If mvarEventParameter(1) < 0 Then
						If (TypeFlag = 2) Then
							Strings(NumJctTypePopUpLines) = "Second Event = Unspecified"
						End If
					Else
						Strings(NumJctTypePopUpLines) = "Second Event = " & EvntStr2
					End If
				End If
			End If

			' Transient lines appear when either table varies or for the full listing; the second
			' table line is added only for dual-event modes or the full listing.
			If (mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1)) Or (TypeFlag = 2) Then
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Select Case AbsoluteTime
					Case AbsoluteTimeEnum.AbsoluteTime
						Strings(NumJctTypePopUpLines) = "Transient Initiation: Start Time"
					Case AbsoluteTimeEnum.SingleEvent
						Strings(NumJctTypePopUpLines) = "Transient Initiation: Single Event"
					Case AbsoluteTimeEnum.CyclicDualEvent
						Strings(NumJctTypePopUpLines) = "Transient Initiation: Cyclic Dual Events"
					Case AbsoluteTimeEnum.SequentialDualEvent
						Strings(NumJctTypePopUpLines) = "Transient Initiation: Sequential Dual Events"
				End Select
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "First Transient Data"
				If mvarTransientData(0).YDataVaries(1) Then
					Strings(NumJctTypePopUpLines) = Strings(NumJctTypePopUpLines) & " = Exists"
				Else
					Strings(NumJctTypePopUpLines) = Strings(NumJctTypePopUpLines) & " = Unspecified"
				End If

				If (AbsoluteTime >= AbsoluteTimeEnum.CyclicDualEvent) Or (TypeFlag = 2) Then
					NumJctTypePopUpLines = NumJctTypePopUpLines + 1
					Strings(NumJctTypePopUpLines) = "Second Transient Data"
					If (mvarTransientData(1).YDataVaries(1)) Then
						Strings(NumJctTypePopUpLines) = Strings(NumJctTypePopUpLines) & " = Exists"
					Else
						Strings(NumJctTypePopUpLines) = Strings(NumJctTypePopUpLines) & " = Unspecified"
					End If
				End If

				If (TypeFlag = 2) Then
					NumJctTypePopUpLines = NumJctTypePopUpLines + 1
					Strings(NumJctTypePopUpLines) = "Repeat Transient= "
					If mvarRepeatTransient(0) Or mvarRepeatTransient(1) Then
						Strings(NumJctTypePopUpLines) = Strings(NumJctTypePopUpLines) & "Yes"
					Else
						Strings(NumJctTypePopUpLines) = Strings(NumJctTypePopUpLines) & "No"
					End If
				End If

				Select Case TransientSpecialCondition

					Case TransientSpecialConditionEnum.TransientSpecialConditionNone
						If (TypeFlag = 2) Then
							NumJctTypePopUpLines = NumJctTypePopUpLines + 1
							Strings(NumJctTypePopUpLines) = "Transient Special Condition: None"
						End If
					Case TransientSpecialConditionEnum.TransientSpecialConditionIgnoreTransient
						NumJctTypePopUpLines = NumJctTypePopUpLines + 1
						Strings(NumJctTypePopUpLines) = "Transient Special Condition: Ignore Data"
					Case TransientSpecialConditionEnum.TransientSpecialConditionFlowOnly
						NumJctTypePopUpLines = NumJctTypePopUpLines + 1
						Strings(NumJctTypePopUpLines) = "Transient Special Condition: No Reflections"
				End Select
			End If



			' With automated sizing in use the sizing level and constraint count are shown;
			' otherwise, when full cost info is shown, only whether the cost report includes this
			' junction.
			If IsAutomatedSizingUsedAny() Then
				Select Case mvarOptimizeFlag

					Case 5
						NumJctTypePopUpLines = NumJctTypePopUpLines + 1
						Strings(NumJctTypePopUpLines) = "Sizing Level= Sized"
					Case 2, 3
						NumJctTypePopUpLines = NumJctTypePopUpLines + 1
						If mvarOptimizeFlag = 3 Then
							Strings(NumJctTypePopUpLines) = "Sizing Level= Cost Used in Sizing"
						Else
							Strings(NumJctTypePopUpLines) = "Sizing Level= Cost Report Only"
						End If
					Case Else
						NumJctTypePopUpLines = NumJctTypePopUpLines + 1
						Strings(NumJctTypePopUpLines) = "Sizing Level= None"
				End Select
				NumJctTypePopUpLines = NumJctTypePopUpLines + 1
				Strings(NumJctTypePopUpLines) = "# Design Requirements= " & ToSTR(mvarNumConstraints)
				' With exactly one constraint its name is appended to the count.
				If NumConstraints = 1 Then
					Strings(NumJctTypePopUpLines) = Strings(NumJctTypePopUpLines) & " (" & mvarConstraintName(1) & ")"
				End If
			ElseIf ShowFullCostInfo() Then
				Select Case mvarOptimizeFlag
					Case 2
						NumJctTypePopUpLines = NumJctTypePopUpLines + 1
						Strings(NumJctTypePopUpLines) = "Cost Report= Included"
					Case Else
						NumJctTypePopUpLines = NumJctTypePopUpLines + 1
						Strings(NumJctTypePopUpLines) = "Cost Report= Not Included"
				End Select
			End If
		End With

		Return Strings

	End Function


	Public Function SteadyTransientConsistent(ByRef ParentObj As CJctCommon, ByRef ErrorMessage As String) As Boolean
		' This function tests for inconsistency in the Steady-State and Transient Data
		' only in the special case where there is no Special Condition (either the CalculationMode is steady-state
		' or one variable is 100% of steady state).  It returns TRUE if the Surface pressure is consistent between
		' Steady-State and Transient, or if the Transient Surface pressure has not yet been set.
		Dim SteadyStateEquivalent, TransientFirstValue, TransientLastValue As Single
		Dim InconsistentSteadyTransient As Boolean
		Dim TransientStartTime As Single

		' Starts as consistent; the early exit below also returns True when units are absent or
		' the first table has no points.
		SteadyTransientConsistent = True
		'can't do any checks without units, nothing to check without transient data
		If Not UnitsExist(SurfacePressureUnits) Or mvarTransientData(0).NumDataPoints = 0 Then Exit Function

		' Steady analyses and any non-None transient special condition skip every check and return
		' True.
		If FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeSteady Then

			ErrorMessage = ""
			If TransientSpecialCondition = TransientSpecialConditionEnum.TransientSpecialConditionNone Then  ' transient parameters must meet zero transient special condition requirement
				' The steady-side value to compare is the surface pressure itself for absolute
				' data, or 100 for percentage data.
				If PctDependentValues = 0 Then
					SteadyStateEquivalent = SurfacePressure
				Else
					SteadyStateEquivalent = 100
				End If
				TransientStartTime = 0

				Select Case AbsoluteTime
					Case AbsoluteTimeEnum.AbsoluteTime
						' For time-based transients the simulation start time in seconds is
						' converted into the table's time units and the first table is
						' interpolated there.
						TransientStartTime = COMPDATA.TransientControl.StartTimeSeconds * GetConversionFactor(24, "seconds", ParameterData.PreferredUnits(24))
						TransientFirstValue = TransientData(0).GetInterpolatedValue(TransientStartTime, 1, True, False, 0)
						If Not (NearRealNumbers(SteadyStateEquivalent, TransientFirstValue, 0.999)) Then
							InconsistentSteadyTransient = True
						End If
					' Event-based transients are relative to the event, so the value at time 0 is
					' used.
					Case Is >= AbsoluteTimeEnum.SingleEvent
						TransientStartTime = 0
						TransientFirstValue = TransientData(0).GetInterpolatedValue(TransientStartTime, 1, True, False, 0)
						If Not (NearRealNumbers(SteadyStateEquivalent, TransientFirstValue, 0.999)) Then
							InconsistentSteadyTransient = True
						End If
				End Select

				If InconsistentSteadyTransient Then
					If PctDependentValues = 0 Then
						ErrorMessage = "Steady-state surface pressure is " & FormatStandard(SteadyStateEquivalent, True) & "."
						ErrorMessage = ErrorMessage & vbCrLf & "Initial transient surface pressure is " & FormatStandard(TransientFirstValue, True) & "."
					Else
						' Example: percentage data whose first value is 95 fails the comparison
						' against 100 and yields "should be 100%, but is specified as 95%".
						ErrorMessage = "Initial transient surface pressure percentage should be 100%, but is specified as " & FormatStandard(TransientFirstValue, True) & "%."
					End If
					ErrorMessage = "Inconsistent input." & vbCrLf & vbCrLf & ErrorMessage

					If AbsoluteTime = AbsoluteTimeEnum.AbsoluteTime Then
						TransientStartTime = COMPDATA.TransientControl.StartTimeSeconds * GetConversionFactor(24, "seconds", ParameterData.PreferredUnits(24))
						' The start-time note is added only when the simulation start is non-zero
						' and differs from the table's first time.
						If (TransientStartTime <> TransientData(0).XValue(1)) And (TransientStartTime <> 0) Then
							' This is informational.
							ErrorMessage = ErrorMessage & vbCrLf & "Note: The junction transient start time (" & TransientData(0).XValue(1).ToString() & " " & ParameterData.PreferredUnits(24) & ") is different than simulation start time (" & TransientStartTime.ToString() & " " & ParameterData.PreferredUnits(24) & ")."
						End If
					End If
				Else
					' Repeat checks run only when the start value was consistent; the second table
					' is checked only when the first does not repeat and a dual-event mode is set.
					If RepeatTransient(0) Then
						' check to make sure the transient repeats on itself in the following manner:
						' if this is a repeat transient (from 0 to TransientDataTime), be sure that
						' Data(0) = Data(TransientDataTime) so that the curves match when the line is repeated.
						' Otherwise, give an error message saying that the first and last values must match
						TransientFirstValue = TransientData(0).YValue(1, 1)
						' First and last Y values of group 1 must agree within the same tolerance
						' for a repeating table to join cleanly.
						TransientLastValue = TransientData(0).YValue(TransientData(0).NumDataPoints, 1)
						If Not NearRealNumbers(TransientFirstValue, TransientLastValue, 0.999) Then
							InconsistentSteadyTransient = True
							ErrorMessage = "The first transient is specified to repeat, but the first and last data points are different."
							ErrorMessage = ErrorMessage & vbCrLf
							ErrorMessage = ErrorMessage & vbCrLf & "The first data point is " & FormatStandard(TransientFirstValue, True) & "."
							ErrorMessage = ErrorMessage & vbCrLf & "The last data point is " & FormatStandard(TransientLastValue, True) & "."
						End If
					ElseIf (RepeatTransient(1)) And (AbsoluteTime >= AbsoluteTimeEnum.CyclicDualEvent) Then
						' check to make sure the transient repeats on itself in the following manner:
						' if this is a repeat transient (from 0 to TransientDataTime), be sure that
						' Data(0) = Data(TransientDataTime) so that the curves match when the line is repeated.
						' Otherwise, give an error message saying that the first and last values must match
						TransientFirstValue = TransientData(1).YValue(1, 1)
						TransientLastValue = TransientData(1).YValue(TransientData(1).NumDataPoints, 1)
						If Not NearRealNumbers(TransientFirstValue, TransientLastValue, 0.999) Then
							InconsistentSteadyTransient = True
							ErrorMessage = "The second transient is specified to repeat, but the first and last data points are different."
							ErrorMessage = ErrorMessage & vbCrLf
							ErrorMessage = ErrorMessage & vbCrLf & "The first data point is " & FormatStandard(TransientFirstValue, True) & "."
							ErrorMessage = ErrorMessage & vbCrLf & "The last data point is " & FormatStandard(TransientLastValue, True) & "."
						End If
					End If
				End If

				SteadyTransientConsistent = Not (InconsistentSteadyTransient)
			End If
			' end of if: if no special condition at this weir
		End If
		' end if: if not steady analysis

	End Function


	Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
		' Dictionary.Add throws on a duplicate key, so the caller must pass a dictionary that does
		' not yet hold these IDs.
		If EXE_Mode Then On Error Resume Next

		' Keeping names the same as the JctDlg names.
		With LocalDictionary
			.Add(jctweirlistItems.jctweirlistSpecialCondition, "Special Condition")
			.Add(jctweirlistItems.jctweirlistWeirHeight, "Weir Height")
			.Add(jctweirlistItems.jctweirlistUpstreamArea, "Upstream Area")
			.Add(jctweirlistItems.jctweirlistDownstreamArea, "Downstream Area")
			.Add(jctweirlistItems.jctweirlistSurfacePressure, "Surface Pressure")
			.Add(jctweirlistItems.jctweirlistUseUpstreamAreaData, "Upstream Area Type")
			.Add(jctweirlistItems.jctweirlistUpstreamAreaData, "Upstream Area Data")
			.Add(jctweirlistItems.jctweirlistUseDownstreamAreaData, "Downstream Area Type")
			.Add(jctweirlistItems.jctweirlistDownstreamAreaData, "Downstream Area Data")
			.Add(jctweirlistItems.jctweirlistRefPressure, "Reference Liquid Ht.")
			.Add(jctweirlistItems.jctweirlistFirstTransientData, "First Transient Data Exists")
			.Add(jctweirlistItems.jctweirlistSecondTransientData, "Second Transient Data Exists")
			.Add(jctweirlistItems.jctweirlistPctValues, "Absolute Transient Data")
			.Add(jctweirlistItems.jctweirlistTransientSpecialCondition, "Transient Special Condition")
			.Add(jctweirlistItems.jctweirlistRepeatTransient, "Repeat Transient")
			.Add(jctweirlistItems.jctweirlistAbsoluteTime, "Transient Start")
			.Add(jctweirlistItems.jctweirlistFirstEvent, "First Event")
			.Add(jctweirlistItems.jctweirlistSecondEvent, "Second Event")

			' Sizing level and cost database entries are offered only when automated sizing is
			' used.
			If IsAutomatedSizingUsedAny() Then
				.Add(jctweirlistItems.jctweirlistOptFlag, "Sizing Level")
				.Add(jctweirlistItems.jctweirlistCostDBDesc, "Cost Database")
			End If
		End With

	End Sub

	Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
		' Selected means the ID appears in the current model-data list.
		JctTypeMDParamIsSelected = MDParamIndex(iMDParam) > 0
	End Function

	Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
		Dim i As Integer
		With LocalList
			For i = 0 To .RENVEVIAList.Count - 1
				' Checks each list entry whose Value is in the current selection and unchecks the
				' others.
				.SetItemChecked(i, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(i).Value))
			Next
		End With
	End Sub

	Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
		If EXE_Mode Then On Error Resume Next

		Dim ShiftElement, Index As Integer

		' Adding an ID already in the list and removing an ID not in it both do nothing.
		Index = MDParamIndex(Param)
		If Selected And (Index = 0) Then '  Add to list
			mvarNumMDParameters = mvarNumMDParameters + 1
			ReDim Preserve mvarMDParameters(mvarNumMDParameters)
			mvarMDParameters(mvarNumMDParameters) = Param
		ElseIf (Not Selected) And (Index > 0) Then '  Remove from list.
			' Example: list [104,112,115] removing 112 (index 2) moves 115 to index 2, drops the
			' count to 2 and resizes, leaving [104,115].
			For ShiftElement = Index + 1 To mvarNumMDParameters
				mvarMDParameters(ShiftElement - 1) = mvarMDParameters(ShiftElement)
			Next ShiftElement
			mvarNumMDParameters = mvarNumMDParameters - 1
			ReDim Preserve mvarMDParameters(mvarNumMDParameters)
		End If
	End Sub

	Public Function MDParamIndex(ByRef Param As Integer) As Integer
		If EXE_Mode Then On Error Resume Next

		Dim i As Integer
		MDParamIndex = 0
		' Linear 1-based search returning the first matching position, or 0 when absent.
		For i = 1 To mvarNumMDParameters
			If mvarMDParameters(i) = Param Then
				MDParamIndex = i
				Exit Function
			End If
		Next i

	End Function

	Public Sub CopyJctTypeFrom(ByRef OtherJct As CJctCommon) ' this is setup in pairs
		Dim OtherJctType As CJctWeir
		Dim i As Integer

		If EXE_Mode Then On Error Resume Next

		' Copies only from another weir junction; for any other type nothing changes.
		If OtherJct.JctType = JunctiontypeEnum.JunctiontypeWeir Then
			OtherJctType = OtherJct.JWeir
			WeirType = OtherJctType.WeirType
			WeirEquation = OtherJctType.WeirEquation
			SurfacePressure = OtherJctType.SurfacePressure
			SurfacePressureUnits = OtherJctType.SurfacePressureUnits
			NotchElevation = OtherJctType.NotchElevation
			NotchElevationUnits = OtherJctType.NotchElevationUnits
			NotchWidth = OtherJctType.NotchWidth
			NotchWidthUnits = OtherJctType.NotchWidthUnits
			ChannelWidth = OtherJctType.ChannelWidth
			ChannelWidthUnits = OtherJctType.ChannelWidthUnits
			NumContractions = OtherJctType.NumContractions
			DischargeCoeff = OtherJctType.DischargeCoeff
			DischargeCoeffUnits = OtherJctType.DischargeCoeffUnits
			UpstreamBottomElevation = OtherJctType.UpstreamBottomElevation
			UpstreamBottomElevationUnits = OtherJctType.UpstreamBottomElevationUnits
			UpstreamWeirHeight = OtherJctType.UpstreamWeirHeight
			UpstreamWeirHeightUnits = OtherJctType.UpstreamWeirHeightUnits
			UpstreamArea = OtherJctType.UpstreamArea
			UpstreamAreaUnits = OtherJctType.UpstreamAreaUnits
			UseUpstreamAreaData = OtherJctType.UseUpstreamAreaData
			' Each destination table is reset before CopyMeFrom so it ends as a copy of the source
			' table, not a merge.
			ClearAllUpstreamAreaData(False)
			mvarUpstreamAreaData.CopyMeFrom(OtherJctType.UpstreamAreaData)
			DownstreamBottomElevation = OtherJctType.DownstreamBottomElevation
			DownstreamBottomElevationUnits = OtherJctType.DownstreamBottomElevationUnits
			DownstreamWeirHeight = OtherJctType.DownstreamWeirHeight
			DownstreamWeirHeightUnits = OtherJctType.DownstreamWeirHeightUnits
			DownstreamArea = OtherJctType.DownstreamArea
			DownstreamAreaUnits = OtherJctType.DownstreamAreaUnits
			UseDownstreamAreaData = OtherJctType.UseDownstreamAreaData
			ClearAllDownstreamAreaData(False)
			mvarDownstreamAreaData.CopyMeFrom(OtherJctType.DownstreamAreaData)
			UseReferencePressure = OtherJctType.UseReferencePressure
			ReferenceLiquidUpHeight = OtherJctType.ReferenceLiquidUpHeight
			ReferenceLiquidUpHeightUnits = OtherJctType.ReferenceLiquidUpHeightUnits

			PctDependentValues = OtherJctType.PctDependentValues
			' Set through the properties, so the parent junction's special condition follows and
			' the repeat flags are stored as -1 or 0.
			TransientSpecialCondition = OtherJctType.TransientSpecialCondition
			RepeatTransient(0) = OtherJctType.RepeatTransient(0)
			RepeatTransient(1) = OtherJctType.RepeatTransient(1)
			AbsoluteTime = OtherJctType.AbsoluteTime
			For i = 0 To 1
				mvarEventParameter(i) = OtherJctType.EventParameter(i)
				mvarEventOperator(i) = OtherJctType.EventOperator(i)
				mvarEventValue(i) = OtherJctType.EventValue(i)
				mvarEventValueUnits(i) = OtherJctType.EventValueUnits(i)
				mvarEventFirstLocation(i) = OtherJctType.EventFirstLocation(i)
				mvarEventFirstObject(i) = OtherJctType.EventFirstObject(i)
				mvarEventSecondLocation(i) = OtherJctType.EventSecondLocation(i)
				mvarEventSecondObject(i) = OtherJctType.EventSecondObject(i)
				Call ClearAllTransientData(i, False)
				mvarTransientData(i).CopyMeFrom(OtherJctType.TransientData(i))
			Next i
		End If

	End Sub

	Public Function JctConnectionsOK(ByRef Parent As CJctCommon) As Boolean
		' This function tests for the presence of three conditions:
		' 1. findictype is one of the types of jcts which has variable connections
		' 2. NumberOfPipes is set at the correct combination
		' 3. NumberOfPipes is set at an allowable number
		Dim Result As Boolean

		' Records a "Pipe Connections" line in the property-definition list, so
		' GetPropertyDefinedString(-2) must have allocated it first.
		Result = True

		' The infinite downstream mode needs exactly one pipe with a positive pipe number; for
		' example two pipes make the result False.
		If UseDownstreamAreaData < 0 Then '   Zero area downstream
			If Parent.NumberOfPipes <> 1 Then Result = False
			If (Parent.PipeNumber(1) <= 0) Then Result = False
		Else
			' Other modes need more than one pipe and no more than mvarMaxNumPipes, which with the
			' default limit of 2 means exactly two.
			If Parent.NumberOfPipes <= 1 Or (Parent.NumberOfPipes > mvarMaxNumPipes) Then
				Result = False
			End If
		End If
		' Keeps the pipe count used by HydroPressAtPipe in step with the parent junction.
		If NumJctTypePipes <> Parent.NumberOfPipes Then
			NumJctTypePipes = Parent.NumberOfPipes
		End If

		mvarNumPropDefs = mvarNumPropDefs + 1
		mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
		If Result Then
			mvarPropDefStatus(mvarNumPropDefs) = 1
		Else
			mvarPropDefStatus(mvarNumPropDefs) = 0
		End If

		Return Result
	End Function

	''' <summary>
	''' Adds one definition line per required property and returns False when any of them lacks
	''' units. The downstream area is required only when the downstream mode is not infinite.
	''' </summary>
	Public Function JctPropertiesOK(ByRef Parent As CJctCommon, ByRef AllowExtendedResults As Boolean) As Boolean
		'---------------------------------------------------------------------------
		'   This function checks to see if the optional Junction Properties are
		'   consistent.  It assigns properties that are not defined, for multiple
		'   options like area.
		'---------------------------------------------------------------------------
		Dim IncludeOptional As Boolean

		IncludeOptional = True


		mvarNumPropDefs = mvarNumPropDefs + 1
		mvarPropDefString(mvarNumPropDefs) = "Upstream Area"
		If Not UnitsExist(UpstreamAreaUnits) Then
			IncludeOptional = False
			mvarPropDefStatus(mvarNumPropDefs) = 0
		Else
			mvarPropDefStatus(mvarNumPropDefs) = 1
		End If

		If UseDownstreamAreaData >= 0 Then
			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Downstream Area"
			If Not UnitsExist(DownstreamAreaUnits) Then
				IncludeOptional = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If
		End If

		mvarNumPropDefs = mvarNumPropDefs + 1
		mvarPropDefString(mvarNumPropDefs) = "Surface Pressure"
		If Not UnitsExist(SurfacePressureUnits) Then
			IncludeOptional = False
			mvarPropDefStatus(mvarNumPropDefs) = 0
		Else
			mvarPropDefStatus(mvarNumPropDefs) = 1
		End If

		' Event values are required only for event-triggered modes and only when the event
		' parameter's type is 2 or less; the single-event mode labels the line "Event Value".
		If (AbsoluteTime >= AbsoluteTimeEnum.SingleEvent) And (PIPEMod.EventParameterType(EventParameter(0)) <= 2) Then
			If (AbsoluteTime = AbsoluteTimeEnum.SingleEvent) Then
				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Event Value"
			Else
				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "First Event Value"
			End If
			If Not UnitsExist(EventValueUnits(0)) Then
				IncludeOptional = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If
		End If
		' The second event value is required only in dual-event modes.
		If (AbsoluteTime >= AbsoluteTimeEnum.CyclicDualEvent) And (PIPEMod.EventParameterType(EventParameter(1)) <= 2) Then
			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Second Event Value"
			If Not UnitsExist(EventValueUnits(1)) Then
				IncludeOptional = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If
		End If

		JctPropertiesOK = IncludeOptional

	End Function

	Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
		If EXE_Mode Then On Error Resume Next

		Dim NumInList, i As Integer

		' Builds the default model-data list: NumBefore common IDs, a block of nine weir slots,
		' then NumAfter common IDs taken from CommonArray starting at NumBefore+1.
		NumInList = 9
		mvarNumMDParameters = NumBefore + NumInList + NumAfter
		ReDim mvarMDParameters(mvarNumMDParameters)
		For i = 1 To NumBefore
			mvarMDParameters(i) = CommonArray(i)
		Next i

		' Example: NumBefore 2 and NumAfter 1 give 12 entries, with common IDs in 1-2, the weir
		' IDs in 4 through 11 and CommonArray(3) in 12.
		mvarMDParameters(NumBefore + 2) = jctweirlistItems.jctweirlistWeirHeight
		mvarMDParameters(NumBefore + 3) = jctweirlistItems.jctweirlistSurfacePressure
		mvarMDParameters(NumBefore + 4) = jctweirlistItems.jctweirlistUseUpstreamAreaData
		mvarMDParameters(NumBefore + 5) = jctweirlistItems.jctweirlistUpstreamArea
		mvarMDParameters(NumBefore + 6) = jctweirlistItems.jctweirlistUpstreamAreaData
		mvarMDParameters(NumBefore + 7) = jctweirlistItems.jctweirlistUseDownstreamAreaData
		mvarMDParameters(NumBefore + 8) = jctweirlistItems.jctweirlistDownstreamArea
		mvarMDParameters(NumBefore + 9) = jctweirlistItems.jctweirlistDownstreamAreaData
		For i = 1 To NumAfter
			mvarMDParameters(NumBefore + NumInList + i) = CommonArray(NumBefore + i)
		Next i

	End Sub

	''' <summary>
	''' Walks the scenario string and its parent string in lockstep, field by field in the same slot
	''' order as BuildJctTypeData, and accumulates the comparison results in cpyString. ActionType 3
	''' stops after slot 33, the reference fields; ActionType 4 also records a data origin for each
	''' slot taken from the scenario.
	''' </summary>
	Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Long, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Long, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
		'---------------------------------------------------------------------------------
		'   This is the scenario data function for all junction types.  It checks the
		'   Variables.xml defined properties array (PData) for application,
		'   type and pipe-number specific properties.
		'---------------------------------------------------------------------------------
		'   This function takes two file strings as input, determines which variables
		'   are different between the two, and returns the select ID and new data as:
		'   ",Select ID, Edit Variable,... more variables in same format...,Operate ID"
		'---------------------------------------------------------------------------------
		If EXE_Mode Then On Error Resume Next
		Dim CurrSource As datasourceEnum
		Dim tempStr, cpyString, tempParentStr As String
		Dim tempLength, tempParentLength, CounterLength As Integer
		Dim ThisCounterVal, SuperCounterVal As Integer
		Dim i, Index As Integer

		' Initialize
		cpyString = ""
		' Slots 1 to 27 are plain scalar fields read one at a time from both strings.
		For i = 1 To 27
			' All scenarios start with current data source
			Call GetStringData(ScenarioString, IPos, SepType, tempStr, tempLength, True)
			Call GetStringData(ParentString, ParentPos, SepType, tempParentStr, tempParentLength, True)
			Call CompareDataString(ActionType, cpyString, tempStr, tempParentStr, CurrSource, JctTypeDataSource, tempLength, tempParentLength, 0)
			If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
				Call SetDataOrigin(i, ScenarioName)
			End If
		Next i

		'  Raw data set: upstream area data
		Index = 28
		' Embedded data sets are compared by the scenario manager, which advances both positions
		' past the sub-records.
		tempStr = COMPDATA.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, CurrSource, JctTypeDataSource, ScenarioName)
		cpyString = cpyString & tempStr
		If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
			Call SetDataOrigin(Index, ScenarioName)
		End If

		For i = 29 To 29
			Call GetStringData(ScenarioString, IPos, SepType, tempStr, tempLength, True)
			Call GetStringData(ParentString, ParentPos, SepType, tempParentStr, tempParentLength, True)
			Call CompareDataString(ActionType, cpyString, tempStr, tempParentStr, CurrSource, JctTypeDataSource, tempLength, tempParentLength, 0)
			If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
				Call SetDataOrigin(i, ScenarioName)
			End If
		Next i

		'  Raw data set: downstream area data
		Index = 30
		tempStr = COMPDATA.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, CurrSource, JctTypeDataSource, ScenarioName)
		cpyString = cpyString & tempStr
		If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
			Call SetDataOrigin(Index, ScenarioName)
		End If

		For i = 31 To 33
			Call GetStringData(ScenarioString, IPos, SepType, tempStr, tempLength, True)
			Call GetStringData(ParentString, ParentPos, SepType, tempParentStr, tempParentLength, True)
			Call CompareDataString(ActionType, cpyString, tempStr, tempParentStr, CurrSource, JctTypeDataSource, tempLength, tempParentLength, 0)
			If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
				Call SetDataOrigin(i, ScenarioName)
			End If
		Next i

		'  Event data, Index = 34 - 49.
		If ActionType <> 3 Then
			' The 16 event fields are read only outside ActionType 3, matching the short record
			' that stops after the reference data.
			For i = 34 To 49
				Call GetStringData(ScenarioString, IPos, SepType, tempStr, tempLength, True)
				Call GetStringData(ParentString, ParentPos, SepType, tempParentStr, tempParentLength, True)
				Call CompareDataString(ActionType, cpyString, tempStr, tempParentStr, CurrSource, JctTypeDataSource, tempLength, tempParentLength, 0)
				If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
					Call SetDataOrigin(i, ScenarioName)
				End If
			Next i
		End If

		'  Transient data sets, Index = 50 - 51.
		If ActionType <> 3 Then
			Index = 50
			tempStr = COMPDATA.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, CurrSource, JctTypeDataSource, ScenarioName)
			cpyString = cpyString & tempStr
			If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
				Call SetDataOrigin(Index, ScenarioName)
			End If

			Index = 51
			tempStr = COMPDATA.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, CurrSource, JctTypeDataSource, ScenarioName)
			cpyString = cpyString & tempStr
			If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
				Call SetDataOrigin(Index, ScenarioName)
			End If

		End If

		'  Transient settings, Index = 52 - 56
		If ActionType <> 3 Then
			For i = 52 To 56
				Call GetStringData(ScenarioString, IPos, SepType, tempStr, tempLength, True)
				Call GetStringData(ParentString, ParentPos, SepType, tempParentStr, tempParentLength, True)
				Call CompareDataString(ActionType, cpyString, tempStr, tempParentStr, CurrSource, JctTypeDataSource, tempLength, tempParentLength, 0)
				If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
					Call SetDataOrigin(i, ScenarioName)
				End If
			Next i
		End If

		'  Optimization data and constraints, Index = 57 - 60
		If ActionType <> 3 Then
			For i = 57 To 58
				Call GetStringData(ScenarioString, IPos, SepType, tempStr, tempLength, True)
				Call GetStringData(ParentString, ParentPos, SepType, tempParentStr, tempParentLength, True)
				If i = 58 Then
					' The constraint count field also sets the counter values that the
					' variable-length comparison below uses.
					Call SetCounterFieldInfo(ActionType, 1, ThisCounterVal, IPos, ScenarioString, SuperCounterVal, ParentPos, ParentString, SepType, tempStr, tempParentStr, _
						tempLength, CounterLength, 0)
				Else
					CounterLength = 0
				End If
				Call CompareDataString(ActionType, cpyString, tempStr, tempParentStr, CurrSource, JctTypeDataSource, tempLength, tempParentLength, CounterLength)
				If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
					Call SetDataOrigin(i, ScenarioName)
				End If
			Next i
			Index = 2828
			' Compares the constraint names as a list whose lengths come from the counts read in
			' slot 58.
			Call CompareVariableDataString(ActionType, 1, Index, 1, cpyString, ThisCounterVal, IPos, ScenarioString, SuperCounterVal, ParentPos, ParentString, _
				SepType, JctTypeDataSource, ScenarioName, CounterLength, False, -999)

			For i = 60 To 60
				Call GetStringData(ScenarioString, IPos, SepType, tempStr, tempLength, True)
				Call GetStringData(ParentString, ParentPos, SepType, tempParentStr, tempParentLength, True)
				Call CompareDataString(ActionType, cpyString, tempStr, tempParentStr, CurrSource, JctTypeDataSource, tempLength, tempParentLength, 0)
				If ActionType = 4 And CurrSource = datasourceEnum.datasourceScenario Then
					Call SetDataOrigin(i, ScenarioName)
				End If
			Next i
		End If

		BuildJctTypeScenarioData = cpyString

	End Function

	Public Sub TransferMDSettings() 'copy MD selections from allJunction, used when creating a new file
		Dim GlobalJct As CJctWeir
		Dim i As Integer
		If EXE_Mode Then On Error Resume Next

		' Copies the selection held by the global weir type object, so new junctions start with
		' the same model-data columns.
		GlobalJct = AllJctTypeObj.JWeir

		mvarNumMDParameters = GlobalJct.NumMDParams
		ReDim mvarMDParameters(mvarNumMDParameters)
		For i = 1 To mvarNumMDParameters
			mvarMDParameters(i) = GlobalJct.MDParam(i)
		Next i
	End Sub

	Private Sub Class_Initialize_Renamed()
		' Defaults for a new weir: rectangular sharp-crested with the Francis equation,
		' coefficient 3.33, two contractions, a 90 degree V-notch angle and constant-area basins.
		JctTypeName = JunctionTypeText(JunctiontypeEnum.JunctiontypeWeir)
		mvarMaxNumPipes = 2
		mvarNumMDParameters = 0
		JctTypeVerNum = 8

		WeirType = WeirTypeEnum.RectangularSharp
		WeirEquation = WeirEquationEnum.Francis
		DischargeCoeff = 3.33
		NumContractions = 2
		VNotchAngle = 90
		UseUpstreamAreaData = 0
		UseDownstreamAreaData = 0
	End Sub
	Public Sub New()
		MyBase.New()
		' InitializeJctType still has to run before the data sets exist.
		Class_Initialize_Renamed()
	End Sub
	Private Sub Class_Terminate_Renamed()
		mvarMDStore = Nothing
	End Sub

	Public Property UpstreamAreaData() As CRawDataSet
		Get
			' Returns the stored data set itself; copy routines pass it to CopyMeFrom on the
			' destination.
			Return mvarUpstreamAreaData
		End Get
		Set(value As CRawDataSet)
			mvarUpstreamAreaData = value
		End Set
	End Property

	Public Property DownstreamAreaData() As CRawDataSet
		Get
			Return mvarDownstreamAreaData
		End Get
		Set(value As CRawDataSet)
			mvarDownstreamAreaData = value
		End Set
	End Property

	Public Sub ClearAllUpstreamAreaData(Optional ByRef TerminateObject As Boolean = False)

		' Same reset rule as ClearAllTransientData, but the X units are feet because the table
		' maps height to area.
		If (TerminateObject) Then
			mvarUpstreamAreaData = Nothing
		Else
			With mvarUpstreamAreaData
				.ClearAllXYData()
				.ResetNumYGroups(1)
				.XUnits = "feet"
				.YUnits(1) = "None"
			End With
		End If

	End Sub

	Public Sub ClearAllDownstreamAreaData(Optional ByRef TerminateObject As Boolean = False)

		If (TerminateObject) Then
			mvarDownstreamAreaData = Nothing
		Else
			With mvarDownstreamAreaData
				.ClearAllXYData()
				.ResetNumYGroups(1)
				.XUnits = "feet"
				.YUnits(1) = "None"
			End With
		End If

	End Sub

	Public Sub ParseJctTypeRestartData(ByRef DataString As String, ByRef IPos As Long, ByRef SepType As Integer, ByRef ErrFlag As Integer)
		If EXE_Mode Then On Error Resume Next
		Dim tempData As Double
		' Reads in the order BuildJctTypeRestartData writes: upstream height, downstream height,
		' outflow, last pressure, then StartIndex.
		GetSingleData(DataString, IPos, SepType, tempData, ErrFlag)
		LiquidUpHeightFt = tempData
		GetSingleData(DataString, IPos, SepType, tempData, ErrFlag)
		LiquidDownHeightFt = tempData
		GetSingleData(DataString, IPos, SepType, FlowRateOut, ErrFlag)
		GetSingleData(DataString, IPos, SepType, LastPressure, ErrFlag)
		GetIntegerData(DataString, IPos, SepType, StartIndex, ErrFlag) ' StartIndex added to Restart data
	End Sub

	Public Function GetTransientTextData() As String
		Dim PointIndex As Integer
		Dim TransientCLoopStart As Integer
		Dim TransientCLoopEnd As Integer
		'---------------------------------------------------------
		'   This function places the information associated with
		'   the junction transient into a text string for
		'   exporting to a file.
		'
		'   The file structure includes the following:
		'       I. The first line will be a Header line that
		'          states the following information:
		'               A. Junction # and NAME that is a Weir
		'                  element and that the following data is
		'                  transient data
		'               B. If the Junction transient data refers
		'                  to BOTH default liquid junction
		'                  transient information and variable
		'                  event junction transient information,
		'                  state that fact.
		'       II. The general format of the subsequent transient
		'           information will include:
		'               A. TRANSIENT LIQUID JUNCTION INFORMATION
		'               B. One or the other of the following, as
		'                  appropriate, with applible units as a
		'                  comment line:
		'                   1. Transient Surface Pressure Data
		'---------------------------------------------------------

		Dim TransientCounter As Integer

		' Returns an empty string when neither table varies.
		GetTransientTextData = ""
		If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Then
			GetTransientTextData = JctObj(ParentJctIndex).NumberAndName(True, 1, False) & " Transient Data:"
			If TransientSpecialCondition = TransientSpecialConditionEnum.TransientSpecialConditionIgnoreTransient Then
				GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Transient Special Condition set - transient data will be ignored"
			End If
			If PctDependentValues = 1 Then
				GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Dependent values are a percent of steady-state values"
			End If
			' Time-based and single-event modes export table 0 only; the two dual-event modes
			' export tables 0 and 1.
			TransientCLoopStart = 0
			TransientCLoopEnd = 0
			Select Case AbsoluteTime
				Case AbsoluteTimeEnum.AbsoluteTime
					GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Time Data"
				Case AbsoluteTimeEnum.SingleEvent
					GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Single Event Transient Data"
				Case AbsoluteTimeEnum.CyclicDualEvent
					GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "First Event of Cyclic Dual Event Transient Data"
					TransientCLoopEnd = 1
				Case AbsoluteTimeEnum.SequentialDualEvent
					GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "First Event of Sequential Dual Event Transient Data"
					TransientCLoopEnd = 1
			End Select
			For TransientCounter = TransientCLoopStart To TransientCLoopEnd
				If mvarTransientData(TransientCounter).YDataVaries(1) Then
					' The second table gets its own header, and only when it varies.
					If TransientCounter = 1 Then
						GetTransientTextData = GetTransientTextData & vbCrLf
						Select Case AbsoluteTime
							Case AbsoluteTimeEnum.CyclicDualEvent
								GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Second Event of Cyclic Dual Event Transient Data"
							Case AbsoluteTimeEnum.SequentialDualEvent
								GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Second Event of Sequential Dual Event Transient Data"
						End Select
					End If
					If AbsoluteTime >= AbsoluteTimeEnum.SingleEvent Then
						GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Event Parameter: " & GetEventText(mvarEventParameter(TransientCounter), False)
						' The location text depends on the event type: one pipe end, two pipe ends
						' for a differential, or a junction number.
						Select Case (EventParameterType(mvarEventParameter(TransientCounter)))
							Case EventEnum.EventTypePipe
								GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Event Location: Pipe " & mvarEventFirstObject(TransientCounter)
								If mvarEventFirstLocation(TransientCounter) = 1 Then
									GetTransientTextData = GetTransientTextData & " inlet"
								Else
									GetTransientTextData = GetTransientTextData & " outlet"
								End If
							Case EventEnum.EventTypePipeDifferential
								GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Event First Location: Pipe " & mvarEventFirstObject(TransientCounter)
								If mvarEventFirstLocation(TransientCounter) = 1 Then
									GetTransientTextData = GetTransientTextData & " inlet"
								Else
									GetTransientTextData = GetTransientTextData & " outlet"
								End If
								GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Event Second Location: Pipe " & mvarEventSecondObject(TransientCounter)
								If mvarEventSecondLocation(TransientCounter) = 1 Then
									GetTransientTextData = GetTransientTextData & " inlet"
								Else
									GetTransientTextData = GetTransientTextData & " outlet"
								End If
							Case EventEnum.EventTypeElbow, EventEnum.EventTypeJct, EventEnum.EventTypeWYE
								GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Event Location: Junction " & mvarEventFirstObject(TransientCounter)
						End Select
						GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Event Criteria: "
						' Codes 0 to 7 and 11 to 23 print operator, value and units; 8 and 9 print
						' a valve-state text, and 10 the same with its second argument True.
						Select Case mvarEventParameter(TransientCounter)
							Case 0 To 7, 11 To 23
								GetTransientTextData = GetTransientTextData & GetOperatorText(mvarEventOperator(TransientCounter)) & " " & CStr(mvarEventValue(TransientCounter)) _
									& " " & mvarEventValueUnits(TransientCounter)
							Case 8, 9
								GetTransientTextData = GetTransientTextData & GetValveStateText(mvarEventOperator(TransientCounter), False)
							Case 10
								GetTransientTextData = GetTransientTextData & GetValveStateText(mvarEventOperator(TransientCounter), True)
						End Select
					End If
					GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Time" & vbTab & "Surface Pressure "
					' The column heading shows the surface pressure units for absolute data, or a
					' percent label otherwise.
					If PctDependentValues = 0 Then
						GetTransientTextData = GetTransientTextData & AddParen(SurfacePressureUnits, False)
					Else
						GetTransientTextData = GetTransientTextData & AddParen("Percent of Steady Value", False)
					End If
					For PointIndex = 1 To mvarTransientData(TransientCounter).NumDataPoints
						GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & mvarTransientData(TransientCounter).XValue(PointIndex) & vbTab & mvarTransientData(TransientCounter).YValue(PointIndex, 1)
					Next PointIndex
					' True compares as -1 here, so only a stored -1 prints the repeat line; the
					' RepeatTransient setter stores True as -1.
					If mvarRepeatTransient(TransientCounter) = True Then  ' this used to use a -1 value.
						GetTransientTextData = GetTransientTextData & vbCrLf & vbTab & "Repeat data at end"
					End If
				End If
			Next TransientCounter
		End If

	End Function

	Public Function BuildJctTypeRestartData() As String
		If EXE_Mode Then On Error Resume Next
		'---------------------------------------------------------------------------
		BuildJctTypeRestartData = ""
		BuildJctTypeRestartData = BuildJctTypeRestartData & "," & CDecimalWrite(LiquidUpHeightFt)
		BuildJctTypeRestartData = BuildJctTypeRestartData & "," & CDecimalWrite(LiquidDownHeightFt)
		BuildJctTypeRestartData = BuildJctTypeRestartData & "," & CDecimalWrite(FlowRateOut)
		BuildJctTypeRestartData = BuildJctTypeRestartData & "," & CDecimalWrite(LastPressure)
		BuildJctTypeRestartData = BuildJctTypeRestartData & "," & CDecimalWrite(StartIndex)
	End Function

	Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
		' Parameter IDs carry over unchanged for this junction type.
		ConvertI4MDParam = OldI4Param
	End Function


	Public Property LiquidUpElevationFt() As Double
		Get
			Return Me.mvarLiquidUpElevationFt
		End Get
		Set(value As Double)
			Me.mvarLiquidUpElevationFt = value
		End Set
	End Property

	Public Property LiquidUpHeightFt() As Double
		Get
			Return Me.mvarLiquidUpHeightFt
		End Get
		Set(value As Double)
			Me.mvarLiquidUpHeightFt = value
		End Set
	End Property

	Public Property LiquidDownElevationFt() As Double
		Get
			Return Me.mvarLiquidDownElevationFt
		End Get
		Set(value As Double)
			Me.mvarLiquidDownElevationFt = value
		End Set
	End Property

	Public Property LiquidDownHeightFt() As Double
		Get
			Return Me.mvarLiquidDownHeightFt
		End Get
		Set(value As Double)
			Me.mvarLiquidDownHeightFt = value
		End Set
	End Property

	'--------------------------------------------------------------------------------
	'   Accessor Procedures
	'--------------------------------------------------------------------------------

	Private Sub SetInitialElevationData()

		' First, determing density
		If (Me.TankDensity <= 0.0) Then
			' Density is chosen from the system constant when properties do not vary or density is
			' held constant, converted to lbm/ft3 when units exist; otherwise it is taken from the
			' first connected pipe.
			Me.TankDensity = 0.0
			If (COMPDATA.SystemData.VariableProperties = 0) Or (COMPDATA.SystemData.ConstantDensity = -1) Then
				If UnitsExist(COMPDATA.SystemData.DensityUnits) Then
					Me.TankDensity = COMPDATA.SystemData.Density * Convert_To_lbm_ft3(COMPDATA.SystemData.DensityUnits)
				End If
			Else
				If (ParentJctIndex > 0) And (JctObj(ParentJctIndex).NumberOfPipes > 0) Then
					Me.TankDensity = PipeObj(JctObj(ParentJctIndex).PipeIndex(1)).rho
				End If
			End If
		End If

		' Assume that the notch width units are distance units, convert all to feet
		Select Case (WeirType)

			' Only rectangular and Cipolletti weirs treat NotchWidth as a length; for other types
			' NotchWidthFt keeps its previous value.
			Case WeirTypeEnum.RectangularSharp,
				 WeirTypeEnum.Cipolletti
				If (UnitsExist(NotchWidthUnits)) Then
					NotchWidthFt = NotchWidth * Convert_To_Feet(NotchWidthUnits)
				End If

		End Select

		'First, Set the upstream vertical measurements
		'Elevation
		If UnitsExist(UpstreamBottomElevationUnits) Then ' check for variable height, use if not variable.
			' Without bottom elevation units the elevation of the parent's connection 1 is used as
			' the upstream basin bottom.
			UpAreaBottomElevationFt = UpstreamBottomElevation * Convert_To_Feet(UpstreamBottomElevationUnits)
		Else
			UpAreaBottomElevationFt = JctObj(ParentJctIndex).PipeElevationFeet(1)
		End If
		' Height
		If UnitsExist(UpstreamWeirHeightUnits) Then
			UpAreaHeightFt = UpstreamWeirHeight * Convert_To_Feet(UpstreamWeirHeightUnits)
		Else
			UpAreaHeightFt = 0
		End If
		' Note that this does not support variable elevation
		DistToNotchUpstreamFt = NotchElevation * Convert_To_Feet(NotchElevationUnits) - UpAreaBottomElevationFt
		If (DistToNotchUpstreamFt < 0) Then
			DistToNotchUpstreamFt = 0
		End If
		' The upstream liquid starts level with the notch, so its height equals the
		' bottom-to-notch distance, and the steady copies record that start.
		Me.LiquidUpElevationFt = NotchElevation * Convert_To_Feet(NotchElevationUnits)
		Me.LiquidUpHeightFt = DistToNotchUpstreamFt
		LiquidUpHeightSteady = LiquidUpHeightFt
		LiquidUpElevationSteady = LiquidUpElevationFt

		'Next, Set the downstream vertical measurements
		'Elevation
		If UnitsExist(DownstreamBottomElevationUnits) Then   ' check for variable height, use if not variable.
			DownAreaBottomElevationFt = DownstreamBottomElevation * Convert_To_Feet(DownstreamBottomElevationUnits)
		Else
			' Without bottom elevation units the elevation of the parent's connection 2 is used.
			DownAreaBottomElevationFt = JctObj(ParentJctIndex).PipeElevationFeet(2)
		End If

		' Height is zero, no height

		DistToNotchDownstreamFt = NotchElevation * Convert_To_Feet(NotchElevationUnits) - DownAreaBottomElevationFt
		If (DistToNotchDownstreamFt < 0) Then
			DistToNotchDownstreamFt = 0
		End If
		'start out down liquid height is zero
		Me.LiquidDownElevationFt = 0
		Me.LiquidDownHeightFt = 0
		LiquidDownHeightSteady = LiquidDownHeightFt
		LiquidDownElevationSteady = LiquidDownElevationFt
		'Next, set the Upstream and downstream pressures.
		If (ParentJctIndex > 0) Then
			With JctObj(ParentJctIndex)
				' this is set like the index in the pipe use loops
				If (UnitsExist(.ElevationUnits)) Then
					mvarPipeElevFt(1) = .Elevation * Convert_To_Feet(.ElevationUnits)
					' A second elevation, when used, applies to connection 2; otherwise both
					' connections share the junction elevation.
					If (.SecondElevationUsed <> 0) Then
						mvarPipeElevFt(2) = JctObj(ParentJctIndex).ElevationOut * Convert_To_Feet(JctObj(ParentJctIndex).ElevationUnits)
					Else
						mvarPipeElevFt(2) = mvarPipeElevFt(1)
					End If
					' Depth is liquid elevation minus connection elevation. Example: downstream
					' liquid at 0 and a connection at 5 ft gives depth -5, a negative pressure,
					' clamped to 0.
					mvarPipeDepthFt(1) = Me.LiquidUpElevationFt - mvarPipeElevFt(1)
					mvarPipeDepthFt(2) = Me.LiquidDownElevationFt - mvarPipeElevFt(2)
					mvarPipeHydroPressurePsid(1) = TankDensity * mvarPipeDepthFt(1) * GlobalMod.G * 0.0069444438888889 / 32.17404
					If (mvarPipeHydroPressurePsid(1) < 0.0) Then
						mvarPipeHydroPressurePsid(1) = 0.0
					End If
					mvarPipeHydroPressurePsid(2) = TankDensity * mvarPipeDepthFt(2) * GlobalMod.G * 0.0069444438888889 / 32.17404
					If (mvarPipeHydroPressurePsid(2) < 0.0) Then
						mvarPipeHydroPressurePsid(2) = 0.0
					End If
				End If
			End With
		End If
	End Sub


	' Set new values from pipe attached to other side of junction
	' Required because they can change after confirmation of junction
	Public ReadOnly Property PipeDepthFt(ByVal Location As Integer) As Single
		Get
			If EXE_Mode Then On Error Resume Next

			' Any location other than 2 returns the upstream connection's value.
			If Location = 2 Then
				Return mvarPipeDepthFt(2)
			Else
				Return mvarPipeDepthFt(1)
			End If
		End Get
	End Property

	Public ReadOnly Property PipeElevFt(ByVal Location As Integer, Optional ByVal UpdateElevations As Boolean = False) As Single
		Get
			If EXE_Mode Then On Error Resume Next

			' Passing True reruns SetInitialElevationData, which also resets the running liquid
			' heights and elevations to their starting values.
			If (UpdateElevations) Then
				' Update elevation data
				Call SetInitialElevationData()
			End If
			If Location = 2 Then
				Return mvarPipeElevFt(2)
			Else
				Return mvarPipeElevFt(1)
			End If
		End Get
	End Property

	Public ReadOnly Property HydroPressAtPipe(ByVal ConnectionIndex As Integer) As Single
		Get
			If EXE_Mode Then On Error Resume Next

			' Indices outside 1 to NumJctTypePipes return 0, and negative stored values are
			' returned as 0.
			If (ConnectionIndex >= 1) And (ConnectionIndex <= NumJctTypePipes) Then
				HydroPressAtPipe = mvarPipeHydroPressurePsid(ConnectionIndex)
			End If
			If (HydroPressAtPipe < 0) Then
				HydroPressAtPipe = 0
			End If
		End Get
	End Property

	Public Sub UpdatePipeDepthData()
		' Recomputes depths and pressures from the current liquid elevations against the stored
		' connection elevations, with the same formula and zero clamp as SetInitialElevationData;
		' elevations are not refreshed here.
		mvarPipeDepthFt(1) = Me.LiquidUpElevationFt - mvarPipeElevFt(1)
		mvarPipeHydroPressurePsid(1) = TankDensity * mvarPipeDepthFt(1) * GlobalMod.G * 0.0069444438888889 / 32.17404
		If (mvarPipeHydroPressurePsid(1) < 0.0) Then
			mvarPipeHydroPressurePsid(1) = 0.0
		End If
		mvarPipeDepthFt(2) = Me.LiquidDownElevationFt - mvarPipeElevFt(2)
		mvarPipeHydroPressurePsid(2) = TankDensity * mvarPipeDepthFt(2) * GlobalMod.G * 0.0069444438888889 / 32.17404
		If (mvarPipeHydroPressurePsid(2) < 0.0) Then
			mvarPipeHydroPressurePsid(2) = 0.0
		End If
	End Sub

	'-------------------------------------------------------------------------------
	'   This is the object-level function used to change a parameter for a
	'   given object.  It uses the enumerated change codes to apply a
	'   specific mathematical code to a current value and a new value.
	'-------------------------------------------------------------------------------

	Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String) As ChangeObjErrorEnum

		Dim RetVal As ChangeObjErrorEnum
		Dim TempI As Integer
		Dim TempS As Single
		Dim TestPressure As Single

		If EXE_Mode Then On Error Resume Next

		' Each branch overwrites RetVal; unknown IDs end with the invalid-ID code.
		RetVal = ChangeObjErrorEnum.chngerrNone

		Select Case PrameterID

			' Special condition values are only validated here; nothing is stored.
			Case ChangeParamsEnum.prmPipeSpecialCond
				' assume that SpecialCondition validity set before this.
				TempI = NewIntParam
				If (TempI = specialconditionEnum.Specialconditiontypenone) Or _
					(TempI = specialconditionEnum.Specialconditiontypeignore) Then
					' this is a legal special condition flag
					RetVal = ChangeObjErrorEnum.chngerrNone
				Else
					RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
				End If
			Case ChangeParamsEnum.prmPipeOptLevel
				' A flag of -1 cannot be changed, and the result must be 0, 2 or 3, so for example
				' 5 is refused.
				If (Me.OptimizeFlag <> -1) Then
					TempI = Me.OptimizeFlag
					Call ChangeIntegerValue(ChangeCode, NewIntParam, TempI, RetVal)
					If RetVal = ChangeObjErrorEnum.chngerrNone Then
						' check legal values
						Select Case TempI
							Case 0, 2, 3
								Me.OptimizeFlag = TempI
							Case Else
								RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
						End Select
					End If
				Else ' if no value set
					RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
				End If
			Case ChangeParamsEnum.prmJctWeirType
				TempI = WeirType
				Call ChangeIntegerValue(ChangeCode, NewIntParam, TempI, RetVal)
				If RetVal = ChangeObjErrorEnum.chngerrNone Then
					' Weir type must stay positive after the change.
					If (TempI > 0) Then
						WeirType = TempI
					Else
						RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
					End If
				End If
			Case ChangeParamsEnum.prmJctWeirSurfacePres
				' Pressure cannot be zero or below in absolute terms; check the value converted to absolute pressure.
				TempS = SurfacePressure
				Call ChangeSingleValue(ChangeCode, NewSingleParam, TempS, RetVal)
				If RetVal = ChangeObjErrorEnum.chngerrNone Then
					' Positive values are accepted as they are; a zero or negative value is kept
					' only when its conversion to psia is above zero.
					If (TempS > 0) Then
						SurfacePressure = TempS
					Else

						TestPressure = ConvertPressure(TempS, SurfacePressureUnits, "psia", -1)
						If (TestPressure > 0) Then
							SurfacePressure = TempS
						Else
							RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
						End If
					End If
				End If
			Case ChangeParamsEnum.prmJctWeirNotchWidth
				TempS = NotchWidth
				Call ChangeSingleValue(ChangeCode, NewSingleParam, TempS, RetVal)
				If RetVal = ChangeObjErrorEnum.chngerrNone Then
					' This and the following geometry fields, including elevations, are accepted
					' only when the changed value is above zero.
					If (TempS > 0) Then
						NotchWidth = TempS
					Else
						RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
					End If
				End If
			Case ChangeParamsEnum.prmJctWeirChannelWidth
				TempS = ChannelWidth
				Call ChangeSingleValue(ChangeCode, NewSingleParam, TempS, RetVal)
				If RetVal = ChangeObjErrorEnum.chngerrNone Then
					If (TempS > 0) Then
						ChannelWidth = TempS
					Else
						RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
					End If
				End If
			Case ChangeParamsEnum.prmJctWeirUpstreamBottomElev
				TempS = UpstreamBottomElevation
				Call ChangeSingleValue(ChangeCode, NewSingleParam, TempS, RetVal)
				If RetVal = ChangeObjErrorEnum.chngerrNone Then
					If (TempS > 0) Then
						UpstreamBottomElevation = TempS
					Else
						RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
					End If
				End If
			Case ChangeParamsEnum.prmJctWeirUpstreamWeirHeight
				TempS = UpstreamWeirHeight
				Call ChangeSingleValue(ChangeCode, NewSingleParam, TempS, RetVal)
				If RetVal = ChangeObjErrorEnum.chngerrNone Then
					If (TempS > 0) Then
						UpstreamWeirHeight = TempS
					Else
						RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
					End If
				End If
			Case ChangeParamsEnum.prmJctWeirDownstreamBottomElev
				TempS = DownstreamBottomElevation
				Call ChangeSingleValue(ChangeCode, NewSingleParam, TempS, RetVal)
				If RetVal = ChangeObjErrorEnum.chngerrNone Then
					If (TempS > 0) Then
						DownstreamBottomElevation = TempS
					Else
						RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
					End If
				End If
			Case ChangeParamsEnum.prmJctWeirDownstreamWeirHeight
				TempS = DownstreamWeirHeight
				Call ChangeSingleValue(ChangeCode, NewSingleParam, TempS, RetVal)
				If RetVal = ChangeObjErrorEnum.chngerrNone Then
					If (TempS > 0) Then
						DownstreamWeirHeight = TempS
					Else
						RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
					End If
				End If
			Case ChangeParamsEnum.prmJctWeirUpstreamArea
				TempS = UpstreamArea
				' Area edits are allowed only in constant-area mode; in table mode the conflict
				' code is returned and the value stays.
				If UseUpstreamAreaData = 0 Then
					Call ChangeSingleValue(ChangeCode, NewSingleParam, TempS, RetVal)
					If RetVal = ChangeObjErrorEnum.chngerrNone Then
						If (TempS > 0) Then
							UpstreamArea = TempS
						Else
							RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
						End If
					End If
				Else
					RetVal = ChangeObjErrorEnum.chngerrParamConflict
				End If
			Case ChangeParamsEnum.prmJctWeirDownstreamArea
				TempS = DownstreamArea
				If UseDownstreamAreaData = 0 Then
					Call ChangeSingleValue(ChangeCode, NewSingleParam, TempS, RetVal)
					If RetVal = ChangeObjErrorEnum.chngerrNone Then
						If (TempS > 0) Then
							DownstreamArea = TempS
						Else
							RetVal = ChangeObjErrorEnum.chngerrParamValueInvalid
						End If
					End If
				Else
					RetVal = ChangeObjErrorEnum.chngerrParamConflict
				End If
			Case Else
				RetVal = ChangeObjErrorEnum.chngerrInvalidParamID
		End Select
		ChangeJctSpecificParams = RetVal
	End Function
	'--------------------------------------------------------------------------------
	'   Specific Accessor Procedures
	'--------------------------------------------------------------------------------
	Public Property OptimizeFlag() As Integer
		'  jct optimization level based on primary or secondary
		Get
			' Reads and writes the stored sizing flag without range checks;
			' ChangeJctSpecificParams does the validation.
			OptimizeFlag = Me.mvarOptimizeFlag
		End Get
		Set(value As Integer)
			If (EXE_Mode) Then On Error Resume Next
			mvarOptimizeFlag = value
		End Set

	End Property

	''' <summary>
	''' Replaces this junction's optimize flag and constraint list with a copy of those on the given
	''' weir junction.
	''' </summary>
	Public Sub CopyOptimizationData(ByRef OtherValve As CJctWeir)
		Dim CopyValve As CJctWeir
		Dim i, ConstraintCount As Integer
		Dim tempString As String

		' command used to copy optimization data
		' new objects already constraints set, so only the original objects
		' would get through.
		If EXE_Mode Then On Error Resume Next
		' The list is cleared first, then the source names are added in order; AddConstraint drops
		' empty names and trims the rest.
		CopyValve = OtherValve
		Call ClearConstraints()
		mvarOptimizeFlag = CopyValve.OptimizeFlag
		ConstraintCount = CopyValve.NumConstraints
		For i = 1 To ConstraintCount
			tempString = CopyValve.ConstraintName(i)
			Call AddConstraint(tempString)
		Next i

	End Sub


	'--------------------------------------------------------------------------------
	'   Constraint Sub-procedures
	'--------------------------------------------------------------------------------
	Public Sub AddConstraint(ByRef Name As String)
		If EXE_Mode Then On Error Resume Next

		' Empty or Nothing names are ignored; others are trimmed and appended, growing the array
		' by one each time.
		If String.IsNullOrEmpty(Name) Then Exit Sub
		mvarNumConstraints = mvarNumConstraints + 1
		ReDim Preserve mvarConstraintName(mvarNumConstraints)
		mvarConstraintName(mvarNumConstraints) = Name.Trim()
	End Sub

	Public Sub ClearConstraints()

		' Leaves an empty list with a two-element backing array.
		ReDim mvarConstraintName(1)
		mvarNumConstraints = 0

	End Sub

	Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)
		' Out-of-range indices are ignored, and the new name is stored untrimmed.
		If (Index > 0) And (Index <= mvarNumConstraints) Then
			mvarConstraintName(Index) = NewName
		End If

	End Sub


	Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean

		If EXE_Mode Then On Error Resume Next

		Dim Index As Integer
		FindConstraint = False
		' The first matching name wins; ConstraintIndex is written only when a match is found.
		For Index = 1 To mvarNumConstraints
			If (mvarConstraintName(Index) = ConstraintName) Then
				FindConstraint = True
				ConstraintIndex = Index
				Exit Function
			End If
		Next Index

	End Function

	Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean

		'ConstraintIndex allows passing the original index, so that arrays for junctions
		'can be redefined based only on the junction number, but we can rename the constraint
		' defined in the junction by number and constraint name.

		If EXE_Mode Then On Error Resume Next

		Dim i As Integer

		' Names after the given index shift down one place. Example: [A,B,C] removing index 2
		' gives [A,C] with the count reduced to 2.
		If ConstraintIndex < mvarNumConstraints Then ' moving into array
			For i = ConstraintIndex To mvarNumConstraints - 1 ' shift constraint names
				mvarConstraintName(i) = mvarConstraintName(i + 1)
			Next i
		End If
		mvarConstraintName(i) = ""
		mvarNumConstraints = mvarNumConstraints - 1
		ReDim Preserve mvarConstraintName(mvarNumConstraints)

	End Function

	Public ReadOnly Property NumConstraints() As Integer
		Get
			NumConstraints = mvarNumConstraints
		End Get
	End Property

	Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
		Get
			If EXE_Mode Then On Error Resume Next

			' Out-of-range indices return an empty string.
			If (Index <= 0) Or (Index > mvarNumConstraints) Then
				ConstraintName = ""
			Else
				ConstraintName = mvarConstraintName(Index)
			End If
		End Get
	End Property

	Public ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
		Get
			Dim Index As Integer

			If EXE_Mode Then On Error Resume Next
			GetConstraintIndexForJunction = 0
			' Returns the 1-based position of the first matching name, or 0 when none matches.
			For Index = 1 To mvarNumConstraints
				If (mvarConstraintName(Index) = ConstraintName) Then
					GetConstraintIndexForJunction = Index
					Exit For
				End If
			Next Index

		End Get
	End Property

	Public Sub TransientUpdate()
		' set variables needed to be able to do a Euler transient solution.  Needs to be called for every
		' flow-dependent and XFLOW-dependent quantity.  Called in solver.bas.
	End Sub

	''' <summary>
	''' IDs for weir fields, used as grid row data, model-data parameter IDs, dictionary keys and
	''' column selectors; FillJctTypeGrid passes the same numbers as literals, so the values must
	''' not change.
	''' </summary>
	Private Enum jctweirlistItems As Integer
		jctweirlistSpecialCondition = 101
		jctweirlistWeirType = 102
		jctweirlistWeirEquation = 103
		jctweirlistSurfacePressure = 104
		jctweirlistNotchElevation = 105
		jctweirlistNotchWidth = 106
		jctweirlistChannelWidth = 107
		jctweirlistDistToNotchBottom = 108
		jctweirlistNumContractions = 109
		jctweirlistDischargeCoeff = 110
		jctweirlistVNotchAngle = 111
		jctweirlistWeirHeight = 112
		jctweirlistUpstreamBottomElev = 113
		jctweirlistUpstreamArea = 114
		jctweirlistUseUpstreamAreaData = 115
		jctweirlistUpstreamAreaData = 116
		jctweirlistDownstreamBottomElev = 117
		jctweirlistDownstreamArea = 118
		jctweirlistUseDownstreamAreaData = 119
		jctweirlistDownstreamAreaData = 120
		jctweirlistElevChange = 121
		jctweirlistRefPressure = 122
		jctweirlistFirstTransientData = 123
		jctweirlistSecondTransientData = 124
		jctweirlistPctValues = 125
		jctweirlistTransientSpecialCondition = 126
		jctweirlistRepeatTransient = 127
		jctweirlistAbsoluteTime = 128
		jctweirlistFirstEvent = 129
		jctweirlistSecondEvent = 130
		jctweirlistOptFlag = 131
		jctweirlistOptConstraint = 132
		jctweirlistLossMultipliers = 133
		jctweirlistCostDBDesc = 134
	End Enum
End Class
