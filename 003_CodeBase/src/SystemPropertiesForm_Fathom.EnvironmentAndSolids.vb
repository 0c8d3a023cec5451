' Moves values between this dialog's controls and the shared SystemData, CurrentFluidObj and
' SolidsObj objects. TransferEnvironmentalData writes the ambient-pressure choice, gravity and the
' laminar/turbulent transition values into SystemData. LoadBayerFluidInfo and LoadSolidProperties
' do the reverse, filling Bayer-liquor and solid fields at a temperature converted to deg. C.
' InitializeSysPropsForm runs once per load, guarded by Loaded, and creates the local raw-data
' sets; TransferEnvironmentalData later copies mvarLocalPAmbientTable from one of them. The solids
' combos are filled only in settling-slurry mode, and LoadSolidProperties depends on them.
Partial Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the branch for the checked pressure option runs, and each branch resets the fields the
    ''' other branches own to defaults ("None" units, 14.69598 psia, 62.4 lbm/ft3). Values from a
    ''' previously chosen mode therefore do not remain. If no option is checked, the pressure fields
    ''' keep their old values, while gravity and the transition values are still written.
    ''' </summary>
    Private Sub TransferEnvironmentalData()
        If OPT_ConstantAmbientPressure.Checked Then
            SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure
            If Not String.IsNullOrEmpty(TXT_AmbientPressure.Text) Then
                ' The raw entry and its unit text are stored as typed, and PAmbientPSIA holds the
                ' same entry converted to psia.
                SystemData.AmbientPressure = CSingle(TXT_AmbientPressure.Text, False, False)
                SystemData.AmbientPressureUnits = CMB_AmbientPressureUnits.Text
                SystemData.PAmbientPSIA = ConvertPressure(SystemData.AmbientPressure, SystemData.AmbientPressureUnits, "psia", -1)
            Else
                SystemData.AmbientPressureUnits = "None"
                SystemData.PAmbientPSIA = 14.69598F
            End If
            SystemData.AmbientPressSubZeroDensityUnits = "None"
            SystemData.AmbientPressSubZeroDenity_Lbm_p_ft3 = 62.4F
        ElseIf OPT_SubZeroDensity.Checked Then
            SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.SubZeroDensity
            If Not String.IsNullOrEmpty(TXT_AmbientPressure.Text) Then
                SystemData.AmbientPressure = CSingle(TXT_AmbientPressure.Text, False, False)
                SystemData.AmbientPressureUnits = CMB_AmbientPressureUnits.Text
                SystemData.PAmbientPSIA = ConvertPressure(SystemData.AmbientPressure, SystemData.AmbientPressureUnits, "psia", -1)
            Else
                SystemData.AmbientPressureUnits = "None"
                SystemData.PAmbientPSIA = 14.69598F
            End If

            If Not String.IsNullOrEmpty(TXT_SubZeroDensity.Text) Then
                SystemData.AmbientPressSubZeroDensity = CSingle(TXT_SubZeroDensity.Text, False, False)
                SystemData.AmbientPressSubZeroDensityUnits = CMB_SubZeroDensityUnits.Text
                ' The lbm/ft3 density is the entered value times the factor returned for the
                ' chosen units. For example, an entry of 2 with a factor f gives 2·f.
                SystemData.AmbientPressSubZeroDenity_Lbm_p_ft3 = SystemData.AmbientPressSubZeroDensity * Convert_To_lbm_ft3(SystemData.AmbientPressSubZeroDensityUnits)
            Else
                SystemData.AmbientPressSubZeroDensityUnits = "None"
                SystemData.AmbientPressSubZeroDenity_Lbm_p_ft3 = 62.4F
            End If
        ElseIf OPT_PAmbientTable.Checked Then
            SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.UseTable
            SystemData.AmbientPressureUnits = "None"
            SystemData.PAmbientPSIA = 14.69598F
            SystemData.AmbientPressSubZeroDensityUnits = "None"
            SystemData.AmbientPressSubZeroDenity_Lbm_p_ft3 = 62.4F
            ' The working table edited in the dialog, created in InitializeSysPropsForm, is passed
            ' to CopyMeFrom. Its arrays are then set up in solver units.
            SystemData.AmbientPressureTable.CopyMeFrom(mvarLocalPAmbientTable)
            SystemData.AmbientPressureTable.SetupArraysInSolverUnits(-1, -1, -1)
        End If

        If Not String.IsNullOrEmpty(TXT_Gravity.Text) Then
            SystemData.Gravity = CSingle(TXT_Gravity.Text, False, False)
        Else
            ' An empty gravity box stores 0 rather than keeping the previous gravity.
            SystemData.Gravity = 0
        End If
        SystemData.ReTransLam = CSingle(TXT_Laminar.Text, False, False)
        SystemData.ReTransTurb = CSingle(TXT_Turbulent.Text, False, False)
    End Sub

    Private Sub LoadBayerFluidInfo()


        ' In EXE_Mode, a failing statement in this routine is skipped and execution continues with
        ' the next one.
        If EXE_Mode = True Then On Error Resume Next

        Dim LocalTemperatureC As Single
        Dim ForceReadOnly As Boolean
        ' Every control in the Bayer liquor frame is enabled first, and the six text boxes are
        ' then set one by one through EnableTextBox.
        EnableControlsInContainer(Me, FRM_BayerLiquor, True, False, True)

        With CurrentFluidObj
            TXT_BayerTA.Text = ToSTR(.BayerTA)
            TXT_BayerTC.Text = ToSTR(.BayerTC)
            TXT_BayerA.Text = ToSTR(.BayerA)
            TXT_BayerCl.Text = ToSTR(.BayerCl)
            TXT_BayerSO4.Text = ToSTR(.BayerSO4)
            TXT_BayerTOC.Text = ToSTR(.BayerTOC)

            ' ForceReadOnly is False when the fluid is read-only or has a database source
            ' (DBSourceNum > 0), and True otherwise. It is passed as the second argument to
            ' EnableTextBox for each Bayer box.
            If .FluidReadOnly = True Or .DBSourceNum > 0 Then
                ForceReadOnly = False
            Else
                ForceReadOnly = True
            End If
            EnableTextBox(TXT_BayerTA, ForceReadOnly, False, False)
            EnableTextBox(TXT_BayerTC, ForceReadOnly, False, False)
            EnableTextBox(TXT_BayerA, ForceReadOnly, False, False)
            EnableTextBox(TXT_BayerCl, ForceReadOnly, False, False)
            EnableTextBox(TXT_BayerSO4, ForceReadOnly, False, False)
            EnableTextBox(TXT_BayerTOC, ForceReadOnly, False, False)

            ' If the system temperature units are not recognised, 0 deg. C is used, so
            ' LoadSolidInfo still runs.
            If UnitsExist(SystemData.TemperatureUnits) Then
                LocalTemperatureC = ConvertTemperature(SystemData.Temperature, SystemData.TemperatureUnits, "deg. C")
            Else
                LocalTemperatureC = 0
            End If
            LoadSolidInfo(LocalTemperatureC)
        End With

    End Sub

    ''' <summary>
    ''' Each combo is rebuilt with a single entry, so SelectedIndex 0 picks that only unit. The
    ''' density list and the size lists pass different first arguments (8 and 10) to GetUnitIndex.
    ''' </summary>
    Private Sub LoadBayerOverrideUnits()

        With CMB_SolidDensityUnits
            .BindStart()
            .AFTListAdd("kg/m3", GetUnitIndex(8, "kg/m3"))
            .BindEnd()
            .SelectedIndex = 0
        End With

        With CMB_SolidD50Units
            .BindStart()
            .AFTListAdd("mm", GetUnitIndex(10, "mm"))
            .BindEnd()
            .SelectedIndex = 0
        End With

        With CMB_SolidD85Units
            .BindStart()
            .AFTListAdd("mm", GetUnitIndex(10, "mm"))
            .BindEnd()
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' LocalType picks which property group to refresh, and SolidsPropertyAll refreshes every
    ''' group. The temperature comes from the simple or the full temperature box depending on
    ''' FormDisplayMode. Density and bulk modulus are evaluated at that temperature, so without a
    ''' usable temperature and units both boxes are blanked.
    ''' </summary>
    Private Sub LoadSolidProperties(ByRef LocalType As solidsPropertyEnum)

        Dim SolidRowIndex As Integer
        Dim TempC As Single
        Dim LocalTempExists As Boolean 'local temp info OK
        Dim Value As Single

        If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Then
            Dim LocalTempStr As String
            Dim LocalTempUnits As String
            LocalTempStr = TXT_SimpleTemperature.Text.Trim
            LocalTempUnits = CMB_SimpleTemperatureUnits.Text
            'Check for a valid temperature value which allows calculation of solid density.
            If Not String.IsNullOrEmpty(LocalTempStr) And UnitsExist(LocalTempUnits) Then
                LocalTempExists = True
                TempC = ConvertTemperature(CSingle(LocalTempStr, False, False), LocalTempUnits, "deg. C")
            Else
                LocalTempExists = False
            End If
        Else
            Dim LocalTempStr As String
            Dim LocalTempUnits As String
            LocalTempStr = TXT_Temperature.Text.Trim
            LocalTempUnits = CMB_TemperatureUnits.Text
            'Check for a valid temperature value which allows calculation of solid density.
            If Not String.IsNullOrEmpty(LocalTempStr) And UnitsExist(LocalTempUnits) Then
                LocalTempExists = True
                TempC = ConvertTemperature(CSingle(LocalTempStr, False, False), LocalTempUnits, "deg. C")
            Else
                LocalTempExists = False
            End If
        End If

        If CMB_SolidName.SelectedIndex < 0 Then 'no solid is selected (none in list)
            Exit Sub 'bug 410 - there was no solids combobox in this dlgbox
        End If

        'Get the ID for the solid selected
        SolidRowIndex = CInt(CMB_SolidName.SelectedItem.Value)

        ' A row index of 0 or less means no solid: only a full refresh clears the fields, and
        ' single-property refreshes leave them as they are.
        If SolidRowIndex > 0 Then
            With SolidsObj.Item(SolidRowIndex)
                If LocalType = solidsPropertyEnum.SolidsPropertyAll Or _
                    LocalType = solidsPropertyEnum.SolidsPropertyDensity Then

                    If UnitsExist(.DensityUnits) Then
                        Change_ComboBox_ListIndex(CMB_SolidDensityUnits, .DensityUnits, False, False, False)
                    Else
                        Change_ComboBox_ListIndex(CMB_SolidDensityUnits, ParameterData.PreferredUnits(ParameterIDs.SolidDensity), False, False, False)
                    End If

                    If LocalTempExists Then
                        Value = .GetDensityValue(TempC)
                        ' Values below 0.001, or at or above 10000, use scientific notation. For
                        ' example, 0.0005 shows as "5.0000e-04" and 2650 as "2650.0".
                        If Value < 0.001 Or Value >= 10000 Then
                            TXT_SolidDensity.Text = Format(Value, "0.0000e+00")
                        Else
                            TXT_SolidDensity.Text = Format(Value, "###0.0####")
                        End If

                    Else
                        TXT_SolidDensity.Text = ""
                    End If
                End If

                If LocalType = solidsPropertyEnum.SolidsPropertyAll Or _
                LocalType = solidsPropertyEnum.solidsPropertyD50 Then

                    If UnitsExist(.d50d85Units) Then
                        Change_ComboBox_ListIndex(CMB_SolidD50Units, .d50d85Units, False, False, False)
                        ' TempD50D85Units takes the solid's own d50/d85 units only when they
                        ' exist. Otherwise it keeps its earlier value, which
                        ' InitializeSysPropsForm sets to "None".
                        TempD50D85Units = .d50d85Units
                    Else
                        Change_ComboBox_ListIndex(CMB_SolidD50Units, ParameterData.PreferredUnits(ParameterIDs.SolidSizeDistSizingCoeff), False, False, False)
                    End If

                    ' D50 is shown only when its units exist and the value is positive. A zero or
                    ' negative value leaves the box blank.
                    If UnitsExist(.d50d85Units) And .d50 > 0 Then
                        TXT_SolidD50.Text = ToSTR(.d50)
                    Else
                        TXT_SolidD50.Text = ""
                    End If
                End If

                If LocalType = solidsPropertyEnum.SolidsPropertyAll Or _
                LocalType = solidsPropertyEnum.solidsPropertyD85 Then
                    If UnitsExist(.d50d85Units) Then
                        Change_ComboBox_ListIndex(CMB_SolidD85Units, .d50d85Units, False, False, False)
                        TempD50D85Units = .d50d85Units
                    Else
                        Change_ComboBox_ListIndex(CMB_SolidD85Units, ParameterData.PreferredUnits(ParameterIDs.SolidSizeDistSizingCoeff), False, False, False)
                    End If

                    If UnitsExist(.d50d85Units) And .d85 > 0 Then
                        TXT_SolidD85.Text = ToSTR(.d85)
                    Else
                        TXT_SolidD85.Text = ""
                    End If
                End If

                If LocalType = solidsPropertyEnum.SolidsPropertyAll Or _
                LocalType = solidsPropertyEnum.solidsPropertyBulkModulus Then

                    If UnitsExist(.BulkModulusUnits) Then
                        Change_ComboBox_ListIndex(CMB_SolidBulkModulusUnits, .BulkModulusUnits, False, False, False)
                    Else
                        Change_ComboBox_ListIndex(CMB_SolidBulkModulusUnits, ParameterData.PreferredUnits(ParameterIDs.SolidsBulkModulus), False, False, False)
                    End If

                    If LocalTempExists Then
                        Value = .GetBulkModulusValue(TempC)
                        If Value < 0.001 Or Value >= 10000 Then
                            TXT_SolidBulkModulus.Text = Format(Value, "0.0000e+00")
                        Else
                            TXT_SolidBulkModulus.Text = Format(Value, "###0.0####")
                        End If

                    Else
                        TXT_SolidBulkModulus.Text = ""
                    End If
                End If

                If LocalType = solidsPropertyEnum.SolidsPropertyAll Or _
                LocalType = solidsPropertyEnum.solidsPropertyVoVs Then

                    ' The sign of VoVs picks the terminal-velocity parameter: positive checks Xi,
                    ' and negative checks K and shows the magnitude. For example, -0.3 displays
                    ' 0.3 with K checked. Zero blanks the box and leaves both options as they
                    ' were. Enabled is changed only under the detailed method.
                    If .VoVs > 0 Then
                        OPT_TermVelParam_Xi.Checked = True
                        If OPT_SlurryCalcMethod_Detailed.Checked Then
                            OPT_TermVelParam_Xi.Enabled = True
                        End If
                        TXT_SolidTermVelParam.Text = ToSTR(.VoVs)
                    ElseIf .VoVs < 0 Then
                        OPT_TermVelParam_K.Checked = True
                        If OPT_SlurryCalcMethod_Detailed.Checked Then
                            OPT_TermVelParam_K.Enabled = True
                        End If
                        TXT_SolidTermVelParam.Text = ToSTR(Math.Abs(.VoVs))
                    Else
                        TXT_SolidTermVelParam.Text = ""
                    End If
                End If

                If LocalType = solidsPropertyEnum.SolidsPropertyAll Or _
                LocalType = solidsPropertyEnum.solidsPropertyMExponent Then

                    TXT_SolidM.Text = ""

                    ' Cases are tested in order. Values below the flag from
                    ' GetSpecialOutputFlags(0, True) check User and show no value. Values
                    ' otherwise below -0.5 check Calculated. All others are a user m and are
                    ' displayed. Clearing TXT_SolidM first means only the last case leaves text.
                    Select Case (.MExponent)
                        Case Is < GetSpecialOutputFlags(0, True) 'Step 1a. The calculated option.
                            OPT_SolidMCalc_User.Checked = True
                            If OPT_SlurryCalcMethod_Minimal.Checked = False Then
                                OPT_SolidMCalc_User.Enabled = True
                            End If
                        Case Is < -0.5 'Step 1b. m is undefined (i.e. Cv is 0.005 g/m3 of no D50 value.)
                            OPT_SolidMCalc_Calculated.Checked = True
                            OPT_SolidMCalc_Calculated.Enabled = True
                        Case Else 'Step 1c. m is defined by the user.
                            OPT_SolidMCalc_User.Checked = True
                            If OPT_SlurryCalcMethod_Minimal.Checked = False Then
                                OPT_SolidMCalc_Calculated.Enabled = True
                            End If
                            TXT_SolidM.Text = ToSTR(.MExponent)
                    End Select
                End If
            End With
        ElseIf LocalType = solidsPropertyEnum.SolidsPropertyAll Then
            ClearSolidProperties()
        End If

    End Sub


    ''' <summary>
    ''' Loaded returns at once on later calls and is set only at the end. In EXE_Mode, On Error
    ''' Resume Next lets the remaining steps and Loaded still run after a failure. The flags are
    ''' reset and three fresh CRawDataSet objects replace any earlier ones.
    ''' </summary>
    Private Sub InitializeSysPropsForm()

        If EXE_Mode = True Then On Error Resume Next

        If Loaded = True Then Exit Sub
        Dim SM As slurrymodeEnum
        LoadFlag = True
        TorneviaInitializedFlag = False
        Cancelled = False
        HeatTransferPropertiesChanged = False

        mvarLocalSlurryMRawData = New CRawDataSet
        mvarLocalRheologicalData = New CRawDataSet
        mvarLocalPAmbientTable = New CRawDataSet

        SM = SlurryMode()
        ' The Basic/Advanced slurry-type options are shown only for settling slurries, checked
        ' from SystemData.SlurryType, and are hidden otherwise.
        If SM = slurrymodeEnum.slurrymodeSettling Then
            OPT_SlurryType_Basic.Visible = True
            OPT_SlurryType_Advanced.Visible = True
            If SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeAdvanved Then
                OPT_SlurryType_Advanced.Checked = True
            Else
                OPT_SlurryType_Basic.Checked = True
            End If
        Else
            OPT_SlurryType_Basic.Visible = False
            OPT_SlurryType_Advanced.Visible = False
        End If

        ArrangeForm()
        SetupDemoTorneviaFluids()
        OPT_Fittings_EqLen.Checked = True

        ' Column 0 and ascending order are set on lvwColumnSorter before LVW_AvailableFluids.Sort
        ' is called.
        lvwColumnSorter.Column = 0
        lvwColumnSorter.SortOrder = SortOrder.Ascending

        LVW_AvailableFluids.Sort()
        ' Starts with no remembered d50/d85 units until LoadSolidProperties finds a solid that has
        ' them.
        TempD50D85Units = "None"

        LocalSlurryMRawDataUsed = 0
        ' The solids, concentration-type and Vsm method combos are filled only in settling-slurry
        ' mode. In other modes CMB_SolidName can be empty, and LoadSolidProperties then exits
        ' early.
        If IsSettlingSlurryMode() Then
            FillSolidsCombo()
            FillConcTypeCombo() 'Valid for complex and simple settling slurries.
            FillVsmCalcMethodCombo()
        End If
        Loaded = True
    End Sub

End Class
