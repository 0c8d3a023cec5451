' Reads rated results for one chosen pump from the model output, shows them on labels, and
' switches which label groups are active for each analysis case. On load the form is styled and
' centered, the pump combo is filled with pump junctions, the first pump is selected, and US
' engineering units are set as the default. A change of pump fetches rated data only when the form
' is used for export and output exists. GetRatedModelData stores four values with their units in
' the shared Object fields, which keep the last shown results until it runs again. The two option
' handlers enable the curve-data labels or the operating-condition labels, each turning the other
' group off.
Partial Friend Class AEXDataTransferForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each rated value and its unit text form a pair of fields that only GetRatedModelData writes;
    ''' they keep their contents until the next successful fetch.
    ''' </summary>
    Dim RatedDifferentialHead, RatedDifferentialHeadUnits As Object
    Dim RatedHydraulicPower, RatedHydraulicPowerUnits As Object
    Dim RatedNPSHA, RatedNPSHAUnits As Object
    Dim RatedSuctionPressure, RatedSuctionPressureUnits As Object
    Private Enum PressureBasisEnum
        PRESS_ABSOLUTE
        PRESS_GAUGE
    End Enum
    Private Enum analysisTypeEnum
        rated
        MAX_SUCTION
        VERIFICATION
    End Enum
    Private Enum UnitSetEnum
        SI_UNITS
        METRIC_UNITS
        USENGINEERING_UNITS
    End Enum
    Private Enum AEXUnitTypesEnum
        AEX_DENSITY_UNITS
        AEX_VOLUMETRICFLOW_UNITS
        AEX_LENGTH_UNITS
        AEX_PRESSURE_UNITS
        AEX_POWER_UNITS
        AEX_TEMPERATURE_UNITS
        AEX_VISCOSITY_UNITS
    End Enum
    ''' <summary>
    ''' The selection handler compares AEXPumpTransferFormUsage with this enum, and only
    ''' EXPORT_PUMP_AEX leads to a rated-data fetch.
    ''' </summary>
    Private Enum AEXPumpTransferEnum
        IMPORT_PUMP_AEX
        EXPORT_PUMP_AEX
    End Enum

    Private Sub GetRatedModelData()
        Dim I As Integer
        Dim SelectedPumpJct(1) As Integer
        Dim NumOutputVars As Integer
        Dim outputVar() As pumpsumOutputEnum
        Dim PumpOperate As Double()
        Dim RatedData() As Double
        Dim PumpPerfUnits() As String ' each pumpFunction can have its own units specified,

        '*** Set number of output variables, assign their units and the
        '    identification of whether they have a label or not.
        NumOutputVars = 4 'Set the number of output variables
        ' The arrays get NumOutputVars + 1 slots and are used from index 1, so slot 0 stays empty
        ' and slots 1 to 4 hold head, power, NPSHA and suction pressure.
        ReDim RatedData(NumOutputVars)
        ReDim outputVar(NumOutputVars)
        ReDim PumpPerfUnits(NumOutputVars)
        SelectedPumpJct(1) = CMB_SelectPump.AFTListSelectedValue()
        ' PumpOperate is sized to the selected junction number so the junction query below can
        ' write at that index; for example, junction 7 gives slots 0 to 7.
        ReDim PumpOperate(SelectedPumpJct(1)) 'dim matrix large enough to hold calculations for all pumps, then extract those listed in seledctedpumpjct
        outputVar(1) = pumpsumOutputEnum.pumpsumDH
        PumpPerfUnits(1) = ParameterData.PreferredUnits(ParameterFunctionEnum.Length) 'ft
        outputVar(2) = pumpsumOutputEnum.pumpsumOverallPower
        PumpPerfUnits(2) = ParameterData.PreferredUnits(ParameterFunctionEnum.Power) 'hp
        outputVar(3) = pumpsumOutputEnum.pumpsumNPSHA
        PumpPerfUnits(3) = ParameterData.PreferredUnits(ParameterFunctionEnum.Length) 'ft
        Dim hasLabeval As Boolean = False
        ' The loop covers only slots 1 to 3 from the pump summary; slot 4 comes from a separate
        ' junction query.
        For I = 1 To NumOutputVars - 1
            ' Each call overwrites PumpOperate, so the result in PumpOperate(1) must be copied out
            ' before the next output variable is requested.
            GetPumpSumOutputVars(1, SelectedPumpJct, PumpOperate, outputVar(I), PumpPerfUnits(I), 0, hasLabeval, True, -1, False)
            RatedData(I) = PumpOperate(1)
        Next

        PumpPerfUnits(4) = ParameterData.PreferredUnits(ParameterFunctionEnum.Pressure)
        'rated suction pressure
        GetJctOutputVars(PumpOperate, JUNCTIONVarEnum.jctP, PumpPerfUnits(4), SelectedPumpJct(1), True, -1, False, 3)
        ' The junction query places the pressure at the junction's own index, so junction 7 is
        ' read from PumpOperate(7), not from slot 1.
        RatedData(4) = PumpOperate(SelectedPumpJct(1))

        '******* Write Output ******************

        'DifferentialHead
        RatedDifferentialHead = RatedData(1)
        RatedDifferentialHeadUnits = PumpPerfUnits(1)
        ' "#0.0000" always shows at least one integer digit and four decimals, so 12.5 displays as
        ' "12.5000" followed by the unit.
        LBL_RatedDifferentialHeadData.Text = Format(RatedDifferentialHead, "#0.0000") & " " & RatedDifferentialHeadUnits
        LBL_RatedDifferentialHeadData.ForeColor = Color.Blue

        'Hydraulic Power
        RatedHydraulicPower = RatedData(2)
        RatedHydraulicPowerUnits = PumpPerfUnits(2)
        LBL_RatedHydraulicPowerData.Text = Format(RatedHydraulicPower, "#0.0000") & " " & RatedHydraulicPowerUnits
        LBL_RatedHydraulicPowerData.ForeColor = Color.Blue

        'NPSHA at Rated Q
        RatedNPSHA = RatedData(3)
        RatedNPSHAUnits = PumpPerfUnits(3)
        LBL_RatedNPSHAData.Text = Format(RatedNPSHA, "#0.0000") & " " & RatedNPSHAUnits
        LBL_RatedNPSHAData.ForeColor = Color.Blue

        'Suction Pressure
        RatedSuctionPressure = RatedData(4)
        RatedSuctionPressureUnits = PumpPerfUnits(4)
        LBL_RatedSuctionPressureData.Text = Format(RatedSuctionPressure, "#0.0000") & " " & RatedSuctionPressureUnits
        LBL_RatedSuctionPressureData.ForeColor = Color.Blue


    End Sub

    Private Sub CMB_SelectPump_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_SelectPump.SelectedIndexChanged

        ' Both conditions are checked because the operator is And, not AndAlso. If either fails,
        ' nothing is fetched and the labels keep their earlier text.
        If AEXPumpTransferFormUsage = AEXPumpTransferEnum.EXPORT_PUMP_AEX And COMPDATA.OutputData.IsThereOutput = True Then
            GetRatedModelData()

        End If

    End Sub

    Private Sub AEXDataTransferForm_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        Dim SystemData_found As Boolean

        Common.SetFonts(Me)
        CommonControls.SetFormStyles(Me, 0)
        Common.CenterForm(Me)

        LBL_PumpDatasheetFilename.Text = "A Pump datasheet must be loaded in order to transfer datasheet information."
        LBL_PumpDatasheetFilename.ForeColor = Color.Red

        ' Both flags are reset on every load, so the form opens with no datasheet and no
        ' max-suction scenario until later actions set them.
        PumpDatasheetIsLoaded = False
        SpecifiedMaxSuctionScenario = False

        JUNCTION.LoadJctsIntoCombo(CMB_SelectPump, ArrowAPI.GlobalDeclarationsJunctionTypeEnum.PUMP, False, 0, False, False, True, False)
        If CMB_SelectPump.Items.Count > 0 Then
            ' A change of SelectedIndex raises the selection handler, so rated data may already be
            ' filled during load when output exists in export use.
            CMB_SelectPump.SelectedIndex = 0
        End If
        SystemData_found = SetControls()

        ' Default units are applied after SetControls has run, so these defaults are the last unit
        ' setting of the load sequence.
        SetDefaultAEXUnits(UnitSetEnum.USENGINEERING_UNITS)
    End Sub

    Private Sub AEXDataTransferForm_FormClosed(eventSender As Object, eventArgs As FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' The handler runs on every change of Checked and does not test the new state, so whichever
    ''' option's handler fires last sets which labels are enabled.
    ''' </summary>
    Private Sub OPT_AnalysisCase_Rated_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_AnalysisCase_Rated.CheckedChanged

        LBL_PerformanceData.Enabled = False
        LBL_RatedHeadCurveData.Enabled = False
        LBL_RatedHeadCurveDataAvailable.Enabled = False
        LBL_RatedEffCurveData.Enabled = False
        LBL_RatedEffCurveDataAvailable.Enabled = False
        LBL_RatedNPSHCurveData.Enabled = False
        LBL_RatedNPSHCurveDataAvailable.Enabled = False
        LBL_RatedOperatingConditionData.Enabled = True
        LBL_RatedCapacity.Enabled = True
        LBL_RatedCapacityData.Enabled = True


    End Sub

    Private Sub OPT_AnalysisCase_Verification_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_AnalysisCase_Verification.CheckedChanged

        LBL_PerformanceData.Enabled = True
        LBL_RatedHeadCurveData.Enabled = True
        LBL_RatedHeadCurveDataAvailable.Enabled = True
        LBL_RatedEffCurveData.Enabled = True
        LBL_RatedEffCurveDataAvailable.Enabled = True
        LBL_RatedNPSHCurveData.Enabled = True
        LBL_RatedNPSHCurveDataAvailable.Enabled = True
        LBL_RatedOperatingConditionData.Enabled = False
        LBL_RatedCapacity.Enabled = False
        LBL_RatedCapacityData.Enabled = False

    End Sub


End Class
