' Fills, checks and calculates the fluid and slurry property fields on the system properties form.
' TransferBayerPropertyData loads the chosen fluid and evaluates each property at the entered
' independent variable. CalculateTorneviaProps saves the fluid, starts the Tornevia engine once
' through UpdateTornevia and then queries it. Both convert every result to the unit picked in its
' combo before formatting it. Text-change handlers clear computed properties, and Leave handlers
' validate input and refresh temperature limits or solid data. ShowSystemData snapshots
' SystemData, loads the first project fluid and shows the form modally; Option Compare Text makes
' string comparisons here case-insensitive.
Option Compare Text

Partial Friend Class SystemPropertiesForm_Fathom
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' CloseFormFlag is set False only when the added-solids data is incomplete, which tells the
	''' caller to keep the form open; otherwise the flag is left as the caller passed it.
	''' </summary>
	Private Sub TransferBayerPropertyData(ByRef CloseFormFlag As Boolean)
		
		Dim RhoLocal As Single
		Dim SpecHeatLocal As Single
		Dim TCLocal As Single
		Dim Temper As Single
		Dim SlurryModeFlag As Boolean
		
		Dim Viscosity As Single
		Dim VaporPressure As Single
		
		Dim FluidNameAliasSave As String
		
		Dim DatabaseTypeCode As Integer
		Dim FluidUnitsStr As String
		
		' In EXE_Mode a failing step is skipped and the rest still run, so a failed getter leaves
		' its variable at the previous value (the zeros set next on the first pass).
		If EXE_Mode Then On Error Resume Next
		
		SpecHeatLocal = 0
		RhoLocal = 0
		Viscosity = 0
		VaporPressure = 0
		TCLocal = 0
		
		' The alias is restored right after the fluid is loaded, so anything the load step writes
		' to FluidNameAlias is undone.
		FluidNameAliasSave = CurrentFluidObj.FluidNameAlias
		
		If Not IsSolidsInfoOK Then
			CloseFormFlag = False
			ShowMessage("Please complete the added solids area and then perform this function again.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
			Exit Sub
		End If
		
		' Settling slurries get False here, so the main fields show values without solids and the
		' advanced slurry fields further down are filled with the True values.
		If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
			SlurryModeFlag = False
		Else
			SlurryModeFlag = True
		End If
		
		'Get and Transfer fluid/slurry property data
		If TVW_ProjectFluids.Nodes.Item(0).Tag = "n0" Then
			SaveBayerUserSpecifiedFluid()
		Else
			SetUpCustomFluidData((TVW_ProjectFluids.Nodes.Item(0).Text), CurrentFluidObj, 0, DatabaseTypeCode)
		End If
		CurrentFluidObj.FluidNameAlias = FluidNameAliasSave
		
		' Only a temperature is converted from the form's unit to the fluid's unit; enthalpy and
		' quality are used as typed. Any other variable type leaves Temper at 0.
		Select Case CurrentFluidObj.IndependentVariableType
			
			Case GlobalMod.fluidIndependentVariableEnum.fluidIVTemperature
				Temper = UNITS.ConvertTemperature(Common.CSingle(TXT_Temperature.Text, False, False), CMB_TemperatureUnits.Text, CurrentFluidObj.TemperatureUnits)
			Case GlobalMod.fluidIndependentVariableEnum.fluidIVEnthalpy
				Temper = Common.CSingle(TXT_Temperature.Text, False, False)
			Case GlobalMod.fluidIndependentVariableEnum.fluidIVQuality
				Temper = Common.CSingle(TXT_Temperature.Text, False, False)
			
		End Select
		
		'Get and Transfer solids information if there are Jalbelia Bayer Tanks
		TransferSolidsInfo(SystemData.PAmbientPSIA, Temper)
		
		'Get and transfer fluid property information
		RhoLocal = CurrentFluidObj.GetDensityValue(Temper, SlurryModeFlag)
		' The value is scaled from the fluid's own unit into lbm/ft3 and then into the combo's
		' unit; when both units are the same the two factors cancel. An empty density combo leaves
		' the value in the fluid's unit.
		FluidUnitsStr = CMB_DensityUnits.Text
		If Not String.IsNullOrEmpty(FluidUnitsStr) Then RhoLocal = RhoLocal * UNITS.Convert_To_lbm_ft3(CurrentFluidObj.DensityUnits) * UNITS.Convert_From_lbm_ft3(FluidUnitsStr)
		' Values below 0.001 or at least 10000 use scientific format: 0.0005 gives "5.0000e-04"
		' and 12000 gives "1.2000e+04", while 62.4 gives "62.4". The same rule is used for every
		' property below.
		If RhoLocal < 10 ^ - 3 Or RhoLocal >= 10 ^ 4 Then
			TXT_Density.Text = Format(RhoLocal, "0.0000e+00")
		Else 
			TXT_Density.Text = Format(RhoLocal, "###0.0####")
		End If
		
		Viscosity = CurrentFluidObj.GetViscosityValue(Temper, SlurryModeFlag)
		FluidUnitsStr = CMB_ViscosityUnits.Text
		' Unlike density, this has no empty-combo check, so the conversion always runs.
		Viscosity = Viscosity * UNITS.Convert_To_lbm_p_sec_ft(CurrentFluidObj.ViscosityUnits) * UNITS.Convert_From_lbm_p_sec_ft(FluidUnitsStr)
		If Viscosity < 10 ^ - 3 Or Viscosity >= 10 ^ 4 Then
			TXT_Viscosity.Text = Format(Viscosity, "0.0000e+00")
		Else 
			TXT_Viscosity.Text = Format(Viscosity, "###0.0####")
		End If
		
		' Vapor pressure takes no slurry flag and is converted with ConvertPressure rather than a
		' pair of factors.
		VaporPressure = CurrentFluidObj.GetVaporPressureValue(Temper)
		FluidUnitsStr = CMB_VaporPressureUnits.Text
		VaporPressure = UNITS.ConvertPressure(VaporPressure, CurrentFluidObj.VaporPressureUnits, FluidUnitsStr, - 1)
		If VaporPressure < 10 ^ - 3 Or VaporPressure >= 10 ^ 4 Then
			TXT_VaporPressure.Text = Format(VaporPressure, "0.0000e+00")
		Else 
			TXT_VaporPressure.Text = Format(VaporPressure, "###0.0####")
		End If
		
		SpecHeatLocal = CurrentFluidObj.GetSpecificHeatValue(Temper, SlurryModeFlag)
		FluidUnitsStr = CMB_SpecificHeatUnits.Text
		SpecHeatLocal = SpecHeatLocal * UNITS.Convert_To_Btu_p_lbm_R(CurrentFluidObj.SpecificHeatUnits) * UNITS.Convert_From_Btu_p_lbm_R(FluidUnitsStr)
		If SpecHeatLocal < 10 ^ - 3 Or SpecHeatLocal >= 10 ^ 4 Then
			TXT_SpecificHeat.Text = Format(SpecHeatLocal, "0.0000e+00")
		Else 
			TXT_SpecificHeat.Text = Format(SpecHeatLocal, "###0.0####")
		End If
		
		TCLocal = CurrentFluidObj.GetThermalConductivityValue(Temper, SlurryModeFlag)
		FluidUnitsStr = CMB_ThermalConductivityUnits.Text
		TCLocal = TCLocal * UNITS.Convert_To_Btu_p_hr_ft_R(CurrentFluidObj.ThermalConductivityUnits) * UNITS.Convert_From_Btu_p_hr_ft_R(FluidUnitsStr)
		If TCLocal < 10 ^ - 3 Or TCLocal >= 10 ^ 4 Then
			TXT_ThermalConductivity.Text = Format(TCLocal, "0.0000e+00")
		Else 
			TXT_ThermalConductivity.Text = Format(TCLocal, "###0.0####")
		End If
		
		
		'Fill advanced textfields for slurry properties if slurry mode does not consider solids.
		If Not SlurryModeFlag Then
			RhoLocal = CurrentFluidObj.GetDensityValue(Temper, True)
			FluidUnitsStr = CMB_DensityUnits.Text
			If Not String.IsNullOrEmpty(FluidUnitsStr) Then RhoLocal = RhoLocal * UNITS.Convert_To_lbm_ft3(CurrentFluidObj.DensityUnits) * UNITS.Convert_From_lbm_ft3(FluidUnitsStr)
			If RhoLocal < 10 ^ - 3 Or RhoLocal >= 10 ^ 4 Then
				TXT_SlurryDensityAdv.Text = Format(RhoLocal, "0.0000e+00")
			Else 
				TXT_SlurryDensityAdv.Text = Format(RhoLocal, "###0.0####")
			End If
			
			Viscosity = CurrentFluidObj.GetViscosityValue(Temper, True)
			FluidUnitsStr = CMB_ViscosityUnits.Text
			Viscosity = Viscosity * UNITS.Convert_To_lbm_p_sec_ft(CurrentFluidObj.ViscosityUnits) * UNITS.Convert_From_lbm_p_sec_ft(FluidUnitsStr)
			If Viscosity < 10 ^ - 3 Or Viscosity >= 10 ^ 4 Then
				TXT_SlurryViscosityAdv.Text = Format(Viscosity, "0.0000e+00")
			Else 
				TXT_SlurryViscosityAdv.Text = Format(Viscosity, "###0.0####")
			End If
			
			' The vapor pressure getter ignores solids, so the main field's text is reused as it
			' stands.
			TXT_SlurryVaporPressureAdv.Text = TXT_VaporPressure.Text
			
			SpecHeatLocal = CurrentFluidObj.GetSpecificHeatValue(Temper, True)
			FluidUnitsStr = CMB_SpecificHeatUnits.Text
			SpecHeatLocal = SpecHeatLocal * UNITS.Convert_To_Btu_p_lbm_R(CurrentFluidObj.SpecificHeatUnits) * UNITS.Convert_From_Btu_p_lbm_R(FluidUnitsStr)
			If SpecHeatLocal < 10 ^ - 3 Or SpecHeatLocal >= 10 ^ 4 Then
				TXT_SlurrySpecificHeatAdv.Text = Format(SpecHeatLocal, "0.0000e+00")
			Else 
				TXT_SlurrySpecificHeatAdv.Text = Format(SpecHeatLocal, "###0.0####")
			End If
			
			TCLocal = CurrentFluidObj.GetThermalConductivityValue(Temper, True)
			FluidUnitsStr = CMB_ThermalConductivityUnits.Text
			TCLocal = TCLocal * UNITS.Convert_To_Btu_p_hr_ft_R(CurrentFluidObj.ThermalConductivityUnits) * UNITS.Convert_From_Btu_p_hr_ft_R(FluidUnitsStr)
			If TCLocal < 10 ^ - 3 Or TCLocal >= 10 ^ 4 Then
				TXT_SlurryThermCondAdv.Text = Format(TCLocal, "0.0000e+00")
			Else 
				TXT_SlurryThermCondAdv.Text = Format(TCLocal, "###0.0####")
			End If
			
		End If

        ' Reached after every transfer that passes the solids check, and in EXE_Mode even when
        ' earlier steps raised errors.
        SystemData.HeatXferAvailable = YES_NOEnum.YES
		
	End Sub
	
	''' <summary>
	''' Matches only when DemoType is 1 or 3; any other demo type returns False. The text is trimmed
	''' and, under Option Compare Text, compared case-insensitively, so " Water " matches "water".
	''' SetupDemoTorneviaFluids must have filled the table first.
	''' </summary>
	Friend Function IsTorneviaDemoFluid(ByRef FluidText As String) As Boolean
		
		Dim i As Integer
		
		IsTorneviaDemoFluid = False
		
		If DemoType = 1 Or DemoType = 3 Then
			For i = 1 To 6
				If FluidText.Trim = DemoTorneviaFluids(i) Then
					IsTorneviaDemoFluid = True
					Exit For
				End If
			Next 
		End If
		
	End Function
	
	
	Private Sub SetupDemoTorneviaFluids()
		
		' Slots 1 to 6 are used and slot 0 stays empty. IsTorneviaDemoFluid and
		' DemoTorneviaFluidList read only 1 to 6, so this must run before either of them.
		ReDim DemoTorneviaFluids(6)
		
		DemoTorneviaFluids(1) = "air"
		DemoTorneviaFluids(2) = "helium"
		DemoTorneviaFluids(3) = "hydrogen"
		DemoTorneviaFluids(4) = "nitrogen"
		DemoTorneviaFluids(5) = "oxygen"
		DemoTorneviaFluids(6) = "water"
		
	End Sub
	
	''' <summary>
	''' Builds one line per demo fluid, each a tab, the name and CRLF, so the six names come out as
	''' an indented list ending in a line break.
	''' </summary>
	Friend Function DemoTorneviaFluidList() As String
		
		Dim TempStr As String
		Dim i As Integer
		
		TempStr = ""
		For i = 1 To 6
			TempStr = TempStr & vbTab & DemoTorneviaFluids(i) & vbCrLf
		Next 
		
		DemoTorneviaFluidList = TempStr
		
	End Function
	
    Private Sub TXT_Alias_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Alias.TextChanged

        ' Passes the alias box's Tag and its current text on every keystroke.
        SetAliasName(CStr(TXT_Alias.Tag), (TXT_Alias.Text))

    End Sub

    ''' <summary>
    ''' While a database source is selected, releasing the mouse collapses any selection, so the
    ''' calculated value can't be left highlighted.
    ''' </summary>
    Private Sub TXT_BulkModulus_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_BulkModulus.MouseUp

        If Not OPT_Database_Unspecified.Checked Then
            TXT_BulkModulus.SelectionLength = 0
        End If

    End Sub

    ''' <summary>
    ''' Same selection rule as the bulk modulus box, applied to density.
    ''' </summary>
    Private Sub TXT_Density_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TXT_Density.MouseUp

        If Not OPT_Database_Unspecified.Checked Then
            TXT_Density.SelectionLength = 0
        End If

    End Sub

    Private Sub TXT_Pressure_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Pressure.TextChanged

        ' Unlike the temperature and solid-amount handlers, this clears properties without
        ' checking LoadFlag, so filling the pressure box during loading also clears them.
        ClearProperties()
    End Sub
	
    ''' <summary>
    ''' Refreshes temperature limits only after a valid, non-empty pressure; fluid types not listed
    ''' in the Select get no limit refresh.
    ''' </summary>
    Private Sub TXT_Pressure_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Pressure.Leave

        Dim FluidType As Short
        Dim WinPressError As Boolean
		
		WinPressError = False
        ChkSpecWinPress(TXT_Pressure, CMB_PressureUnits, "Pressure", WinPressError, True)

        If Not WinPressError Then
            If Not String.IsNullOrEmpty(TXT_Pressure.Text) Then
                FluidType = GetFluidTypeFromForm()
                Select Case FluidType
                    Case GlobalMod.fluidtypeEnum.fluidtypeREFPROPGases, GlobalMod.fluidtypeEnum.fluidtypeREFPROPRefrigerants
                        CalcTorneviaTempLimits()
                    Case GlobalMod.fluidtypeEnum.fluidtypeSteam
                        ShowSteamCalcTempLimits()
                    Case GlobalMod.fluidtypeEnum.fluidtypePure, _
                         GlobalMod.fluidtypeEnum.fluidtypeCustom
                        ShowRefPropTempLimits()
                End Select
            End If
        End If
		
    End Sub

    Private Sub TXT_SimpleTemperature_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_SimpleTemperature.Leave

        Dim TempError As Boolean
		
        ' A bad temperature sets the form-level CloseFormFlag False, and solid properties are
        ' reloaded from the database only for a valid temperature.
        CheckSpecWinTemperature(TXT_SimpleTemperature, CMB_SimpleTemperatureUnits, TempError)

        If TempError Then CloseFormFlag = False

        If OPT_SolidSource_Database.Checked And Not TempError Then LoadSolidProperties(-1)

    End Sub

    Private Sub TXT_SolidAmount_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_SolidAmount.TextChanged
        If Not (LoadFlag) Then ClearProperties()
    End Sub

    Private Sub TXT_Temperature_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Temperature.TextChanged

        If Not (LoadFlag) Then ClearProperties()
    End Sub

    Private Sub TXT_Temperature_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Temperature.Leave

        Dim TempError As Boolean
        Dim IndVarType As Integer
		
        ' The units combo's Tag holds the current independent variable type as an integer.
        ' Enthalpy and quality are both checked against 0 to 100 inclusive; an unlisted type
        ' leaves TempError False.
        IndVarType = CInteger(CStr(CMB_TemperatureUnits.Tag), False)
        Select Case IndVarType
			Case GlobalMod.fluidIndependentVariableEnum.fluidIVTemperature
				CheckSpecWinTemperature(TXT_Temperature, CMB_TemperatureUnits, TempError)
				If TempError Then CloseFormFlag = False
			Case GlobalMod.fluidIndependentVariableEnum.fluidIVEnthalpy
				CheckParameterMagnitude(TXT_Temperature, FluidIndVarText(IndVarType, True, 0), 0, magnitudeValueTypeEnum.magnitudeValueGreaterThanOrEqualToTypeEnum, 100, magnitudeValueTypeEnum.magnitudeValueLessThanOrEqualToTypeEnum, TempError, False)
				If TempError Then CloseFormFlag = False
			Case GlobalMod.fluidIndependentVariableEnum.fluidIVQuality
				CheckParameterMagnitude(TXT_Temperature, FluidIndVarText(IndVarType, True, 0), 0, magnitudeValueTypeEnum.magnitudeValueGreaterThanOrEqualToTypeEnum, 100, magnitudeValueTypeEnum.magnitudeValueLessThanOrEqualToTypeEnum, TempError, False)
				If TempError Then CloseFormFlag = False
			
        End Select

		' Solid properties are reloaded only in settling slurry mode or when Jalbelia features are
		' on, and then only for a database solid source and a valid entry.
		If IsSettlingSlurryMode() Or EnableJalbeliaFeatures Then
			If OPT_SolidSource_Database.Checked And Not TempError Then LoadSolidProperties(-1)
		End If
		
	End Sub
	
	''' <summary>
	''' Fills every unit and model combo; the Bayer override units are added only in Jalbelia slurry
	''' mode.
	''' </summary>
	Private Sub LoadUnits()
		
		Load_Temperature_Units(CMB_TemperatureUnits)
		Load_Pressure_Units(CMB_PressureUnits)
		Load_Density_Units(CMB_DensityUnits)
		Load_Viscosity_Units(CMB_ViscosityUnits)
		Load_PressureAbsolute_Units(CMB_BulkModulusUnits)
		Load_Pressure_Units(CMB_VaporPressureUnits)
		Load_PressureAbsolute_Units(CMB_AmbientPressureUnits)
		Load_Density_Units(CMB_SubZeroDensityUnits)
		Load_ViscModel_Text(CMB_ViscModel, False)
		
		Load_Temperature_Units(CMB_SimpleTemperatureUnits)
		Load_Density_Units(CMB_SolidDensityUnits)
		Load_Diameter_Units(CMB_SolidD50Units)
		Load_Diameter_Units(CMB_SolidD85Units)
		Load_PressureAbsolute_Units(CMB_SolidBulkModulusUnits)
		Load_Density_Units(CMB_SlurryDensityUnits)
		Load_Viscosity_Units(CMB_SlurryViscosityUnits)
		Load_Pressure_Units(CMB_SlurryVPUnits)
		Load_PressureAbsolute_Units(CMB_SlurryBulkModulusUnits)
		Load_ViscModel_Text(CMB_SlurryModel, False)
		Load_Velocity_Units(CMB_VsmUnits)
		Load_Percent_Units(CMB_BedCbUnits, False)
		
		If SlurryMode = slurrymodeEnum.slurrymodeJalbelia Then
			LoadBayerOverrideUnits()
		End If
		
	End Sub
	
	
	Private Sub CalculateTorneviaProps()
		
		Dim Temper As Single
		Dim VaporPressure As Single
		Dim Press As Single
		Dim DensityLb_Ft3 As Single
		Dim ViscosityLbm_Sec_Ft As Single
		Dim BulkModulusPSI As Single
		Dim PressureFPSA As Double
		Dim TemperatureFPSA As Double
		Dim FluidIndex, TempAccuracy As Integer
		Dim FractionUnitsSave As Integer
		Dim ErrorCounter As Integer
		Dim ErrorMessage As String
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		If EXE_Mode Then On Error Resume Next
		
		' Phase index 0 is the only case that gets a vapor pressure and the viscosity retry below.
		FluidIndex = GetOption(FRM_TorneviaPhase, -1)
		
		Temper = Common.CSingle(TXT_Temperature.Text, False, False)
		' For LDB fluids the pressure box is not read; Press is set to 500 and PressureFPSA is not
		' converted, so it stays 0.
		If Not IsLDBFluid() Then Press = Common.CSingle(TXT_Pressure.Text, False, False) Else Press = 500
		
		' Converts to the unit used by the engine calls below; the same TemperatureFPSA is later
		' passed with "deg. R".
		TemperatureFPSA = UNITS.ConvertTemperature(Temper, CMB_TemperatureUnits.Text, "")
		If Not IsLDBFluid() Then PressureFPSA = UNITS.ConvertPressure(Press, CMB_PressureUnits.Text, "", - 1)
		SaveTorneviaFluid()
		
		' SaveTorneviaFluid may leave no project fluid, in which case there is nothing to query
		' and only the cursor is restored.
		If SystemData.NumberOfProjectFluids = 0 Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			Exit Sub
		End If
		
		FractionUnitsSave = SystemData.FractionUnitsType
		' The form's mix fraction basis is in effect only while UpdateTornevia runs, and the
		' project setting is put straight back.
		SystemData.FractionUnitsType = GetOption(FRM_MixFractionBasis, -1)
		
		If Not TorneviaInitializedFlag Then
			UpdateTornevia()
		End If
		
		SystemData.FractionUnitsType = FractionUnitsSave
		' The form's accuracy option is in effect during the engine queries; each return after
		' this point puts the saved value back.
		TempAccuracy = SystemData.InterpolationAccuracy
		SystemData.InterpolationAccuracy = GetOption(FRM_PropertyAccuracy, -1)
		
		' The result is handled as lbm/ft3. A density error ends the calculation at once, after
		' reporting and restoring accuracy and cursor.
		DensityLb_Ft3 = CSng(Tornevia.AFTGetTorneviaPropertyPT(2, PressureFPSA, TemperatureFPSA, 0, ErrorCounter, FluidIndex, False, 1))
		If ErrorCounter > 0 Then
			TorneviaError(ErrorCounter, "", True)
			SystemData.InterpolationAccuracy = TempAccuracy
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			Exit Sub
		End If
		
		ViscosityLbm_Sec_Ft = CSng(Tornevia.AFTGetTorneviaPropertyPT(6, PressureFPSA, TemperatureFPSA, 0, ErrorCounter, FluidIndex, False, 1))
		
		' A zero viscosity in phase 0 is queried again with phase index 1, and that result is used
		' instead.
		If ViscosityLbm_Sec_Ft = 0 And FluidIndex = 0 Then
			ViscosityLbm_Sec_Ft = CSng(Tornevia.AFTGetTorneviaPropertyPT(6, PressureFPSA, TemperatureFPSA, 0, ErrorCounter, 1, False, 1))
		End If
		
		' Vapor pressure is asked for only for non-LDB fluids in phase 0, with 0 as the pressure
		' argument; all other cases use 0.
		If IsLDBFluid() Then
			VaporPressure = 0
		ElseIf FluidIndex = 0 Then 
			VaporPressure = CSng(Tornevia.AFTGetTorneviaPropertyPT(0, 0, TemperatureFPSA, - 1, ErrorCounter, FluidIndex, False, 1))
		Else 
			VaporPressure = 0
		End If
		
		' Only an error count of 2 is reported here, with the critical-point note added and vapor
		' pressure zeroed; other nonzero counts leave the fields filled without a message.
		If ErrorCounter > 0 Then
			If ErrorCounter = 2 Then
				TorneviaError(ErrorCounter, ErrorMessage, False)
				ErrorMessage = ErrorMessage & vbCrLf & vbCrLf & "Above critical point. Cannot calculate vapor pressure."
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
				ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
				VaporPressure = 0
			End If
		End If
		
		' Engine results are scaled from lbm/ft3 and lbm/s-ft to the units picked in the combos.
		TXT_Density.Text = ToSTR(DensityLb_Ft3 * UNITS.Convert_From_lbm_ft3(CMB_DensityUnits.Text))
		TXT_Viscosity.Text = ToSTR(ViscosityLbm_Sec_Ft * UNITS.Convert_From_lbm_p_sec_ft(CMB_ViscosityUnits.Text))
		
		If FluidIndex = 0 Then
			TXT_VaporPressure.Text = ToSTR(UNITS.ConvertPressure(VaporPressure, "", CMB_VaporPressureUnits.Text, - 1))
		Else
			TXT_VaporPressure.Text = ""
		End If
		
		' Normal mode resets solids information, while advanced slurry mode applies the solid
		' effect to the engine values and shows them in the advanced fields.
		If FormDisplayMode = formmodeEnum.formmodeNormal Then
			ResetSolidsObjInfo()
			
		ElseIf FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then 
			TransferSolidsInfo(CSng(PressureFPSA), CSng(TemperatureFPSA))
			DensityLb_Ft3 = CurrentFluidObj.GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyDensity, DensityLb_Ft3, "lbm/ft3", TemperatureFPSA, "deg. R")
			ViscosityLbm_Sec_Ft = CurrentFluidObj.GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyViscosity, ViscosityLbm_Sec_Ft, "lbm/s-ft", TemperatureFPSA, "deg. R")
			BulkModulusPSI = CurrentFluidObj.GetSolidEffect(fluidPropertyTypeEnum.fluidPropertyBulkModulus, BulkModulusPSI, "psia", TemperatureFPSA, "deg. R")
			
			TXT_SlurryDensityAdv.Text = ToSTR(DensityLb_Ft3 * UNITS.Convert_From_lbm_ft3(CMB_DensityUnits.Text))
			TXT_SlurryViscosityAdv.Text = ToSTR(ViscosityLbm_Sec_Ft * UNITS.Convert_From_lbm_p_sec_ft(CMB_ViscosityUnits.Text))
			TXT_SlurryVaporPressureAdv.Text = TXT_VaporPressure.Text
			
		End If
		
		SystemData.InterpolationAccuracy = TempAccuracy
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	''' <summary>
	''' Blanks and disables every property input. Specific heat and thermal conductivity are touched
	''' only with Jalbelia features, and their advanced slurry versions only in settling mode.
	''' Calculate is disabled until the fields are enabled again.
	''' </summary>
	Private Sub DisablePropertyDataFields()
		
		EnableTextBox(TXT_Temperature, False, False, False)
		EnableTextBox(TXT_Pressure, False, False, False)
		EnableTextBox(TXT_Density, False, False, False)
		EnableTextBox(TXT_Viscosity, False, False, False)
		EnableTextBox(TXT_BulkModulus, False, False, False)
		EnableTextBox(TXT_VaporPressure, False, False, False)
		EnableTextBox(TXT_SlurryDensityAdv, False, False, False)
		EnableTextBox(TXT_SlurryViscosityAdv, False, False, False)
		EnableTextBox(TXT_SlurryVaporPressureAdv, False, False, False)
		EnableTextBox(TXT_SlurryBulkModulusAdv, False, False, False)
		
		LBL_Temperature.Enabled = False
		CMB_TemperatureUnits.Enabled = False
		TXT_Temperature.Text = ""
		LBL_Pressure.Enabled = False
		CMB_PressureUnits.Enabled = False
		TXT_Pressure.Text = ""
		CMB_DensityUnits.Enabled = False
		TXT_Density.Text = ""
		CMB_ViscosityUnits.Enabled = False
		TXT_Viscosity.Text = ""
		CMB_BulkModulusUnits.Enabled = False
		TXT_BulkModulus.Text = ""
		CMB_VaporPressureUnits.Enabled = False
		TXT_VaporPressure.Text = ""
		
		TXT_SlurryDensityAdv.Text = ""
		TXT_SlurryViscosityAdv.Text = ""
		TXT_SlurryVaporPressureAdv.Text = ""
		TXT_SlurryBulkModulusAdv.Text = ""
		
		If EnableJalbeliaFeatures Then
			TXT_SpecificHeat.Text = ""
			EnableTextBox(TXT_SpecificHeat, False, False, False)
			TXT_ThermalConductivity.Text = ""
			EnableTextBox(TXT_ThermalConductivity, False, False, False)
			
			If SlurryMode = slurrymodeEnum.slurrymodeSettling Then
				TXT_SlurrySpecificHeatAdv.Text = ""
				EnableTextBox(TXT_SlurrySpecificHeatAdv, False, False, False)
				TXT_SlurryThermCondAdv.Text = ""
				EnableTextBox(TXT_SlurryThermCondAdv, False, False, False)
			End If
		End If
		
		BTN_Calculate.Enabled = False
		
	End Sub
	
	Private Sub UpdateTornevia()
		
		Dim numRows, numcols, FluidObjIndex As Integer
		Dim FluidMixtureFrac(,) As Double
		
		' System properties always use project fluid 1 and one column; otherwise
		' PipeFluidObjectIndex serves as both the fluid index and the column count.
		If mvarFormUsageType = formusageEnum.formusageSystemProperties Then
			FluidObjIndex = 1
			numcols = 1
			
		Else
			FluidObjIndex = PipeFluidObjectIndex
			numcols = PipeFluidObjectIndex
		End If
		
		TorneviaInitialize(FluidObjIndex, numcols)
		
		' Index 0 of each dimension stays unused, as the rows start at 1.
		ReDim FluidMixtureFrac(1, 1)
		If OPT_Database_Tornevia.Checked Then
			' A pure fluid, with zero mixture components, is given one row with fraction 1. A
			' mixture of 3 fills FluidMixtureFrac(1, 1..3). When the Tornevia database is not
			' selected, numRows stays 0.
			If SystemData.ProjectFluid(FluidObjIndex).CPNumFluidsInMixture = 0 Then
				FluidMixtureFrac(1, 1) = 1
				numRows = 1
			Else
				numRows = SystemData.ProjectFluid(FluidObjIndex).CPNumFluidsInMixture
				ReDim FluidMixtureFrac(1, numRows)
				Dim counter As Integer
				For counter = 1 To numRows
					FluidMixtureFrac(1, counter) = SystemData.ProjectFluid(FluidObjIndex).CPMixture(counter).MixtureFraction
				Next 
			End If
		End If
		
		' numRows is passed as 0 when the Tornevia database is not selected, so no fraction rows
		' are given.
		Tornevia.RENVEVIASetPipeConcentrations(FluidMixtureFrac, numRows, 1, True, 1)
		
		' Set so CalculateTorneviaProps does not initialize again on later calculations.
		TorneviaInitializedFlag = True
		
	End Sub
	
	''' <summary>
	''' Takes a snapshot before anything is changed so the original system data and units can be put
	''' back later.
	''' </summary>
	Friend Sub ShowSystemData()
		
		Dim DatabaseTypeCode As Integer
		
		mvarFormUsageType = formusageEnum.formusageSystemProperties
		
		'Save original system data and unit settings (to be used if the original values need to be restored
		SaveSystemData.CopyMeFrom(SystemData)
		
		'Set up form and load common form data
		InitializeSysPropsForm()
		
		'Load Fluid information needed to permit the use of the form
		CurrentFluidObj = New CFluid
		CurrentFluidObj = SystemData.ProjectFluid(1)
		' A simple settling slurry whose fluid has no valid temperature units is given water at 1
		' atm so the form has usable data.
		If SlurryMode() = slurrymodeEnum.slurrymodeSettling And SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeSimple Then
			If Not UnitsExist(CurrentFluidObj.TemperatureUnits) Then
				SetUpCustomFluidData("Water at 1 atm", CurrentFluidObj, 0, DatabaseTypeCode)
			End If
		End If
		
		' At least one project fluid is counted before Load_SystemData fills the form.
		If SystemData.NumberOfProjectFluids = 0 Then SystemData.NumberOfProjectFluids = 1
		Load_SystemData()
		
		'Show system data form
		Me.HelpContextID = 551
		' ShowDialog blocks until the form is closed, so the caller resumes only after the user
		' finishes.
		Me.ShowDialog()
		
	End Sub
	
End Class
