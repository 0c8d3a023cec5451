' Copies the solids section of this form into CurrentFluidObj, and handles the buttons and the
' viscosity check box that feed that section. TransferSolidsInfo branches on the selected solid
' source. With no source, or an unknown one, the solids are reset. A user solid is built entirely
' from the form's boxes. A database solid keeps its stored properties except where an override box
' is ticked and holds a usable value. BTN_SlurryCalcM_Click fills mvarLocalSlurryMRawData and
' LocalSlurryMRawDataUsed, and TransferSolidsInfo later copies them onto the fluid's solid, so the
' M dialog must run before the transfer for its raw data to be kept. BTN_CalcSlurryProps_Click
' checks temperature, concentration and solids, in that order, before calling
' TransferSimpleSlurryPropertyData.
Partial Friend Class SystemPropertiesForm_Fathom
    Inherits Form

    ''' <summary>
    ''' Pressure and Temperature are only passed on to SetSolidFractions. Every branch either resets
    ''' the solids or fills the fluid object field by field. Flags use -1 for set and 0 for clear,
    ''' which matches VB's numeric True and False.
    ''' </summary>
    Private Sub TransferSolidsInfo(ByRef Pressure As Single, ByRef Temperature As Single)

        ' With On Error Resume Next, a statement that fails is skipped and the next one runs, so a
        ' box that cannot be read leaves its target field holding whatever it held before.
        If EXE_Mode Then On Error Resume Next
        Dim SolidID As Integer
        Dim TempConc As Single

        'Transfer solids data

        CurrentFluidObj.FluidSolidSource = GetOption(FRM_SolidProps, -1)
        CurrentFluidObj.FluidType = GetFluidTypeFromForm()

        ' The source is the option index read from FRM_SolidProps just above. It is stored on the
        ' fluid and then chooses the branch.
        Select Case CurrentFluidObj.FluidSolidSource

            Case solidsourceEnum.solidsourceNone

                ResetSolidsObjInfo()
                ' Fractions are still recomputed after the reset, so the fluid reflects having no
                ' solid at the given pressure and temperature.
                CurrentFluidObj.SetSolidFractions(Pressure, Temperature)

            Case solidsourceEnum.solidsourceUser
                With CurrentFluidObj
                    'Highest level
                    .NumSolidsAdded = 1
                    ' A user-entered solid is reset with ID 0, while the database branch passes
                    ' the selected solid's ID. Only one solid is ever recorded (NumSolidsAdded =
                    ' 1).
                    .ResetSolidObj(0)
                    .SolidConcentrationType = CMB_SlurryConcType.SelectedItem.Value
                    .SolidConcentration = CSingle(TXT_SolidAmount.Text, False, False)
                    ' A solids-ratio concentration stores "None" as its units, whatever the units
                    ' combo shows.
                    If .SolidConcentrationType = CFluid.conctypeEnum.conctypeSolidsRatio Then
                        .SolidConcentrationUnits = "None"
                    Else
                        .SolidConcentrationUnits = CMB_SolidConcentrationUnits.Text
                    End If
                    .OverrideSolidDensity = 0
                    .NewSolidDensityValue = 0
                    'Density
                    With .FluidSolid
                        ' Density is stored as a fit of type 1 with a single constant, the box
                        ' value, and no temperature units. No override flags are set, because
                        ' these are the solid's base values.
                        .DensityCurveFitType = 1
                        .NumDensityCurveFitConstants = 1
                        .DensityConstant(0) = CSingle(TXT_SolidDensity.Text, False, False)
                        .DensityUnits = CMB_SolidDensityUnits.Text
                        .OverrideDensityFlag = 0
                        .CurveFitTemperatureUnits = "None"
                    End With
                    'Particle size
                    If GetOption(FRM_CalcMethod, -1) = 0 Then
                        ' FRM_CalcMethod option 0 does not use particle size. Both diameters and
                        ' both override pairs are zeroed, and the units become "None".
                        .OverrideD50 = 0
                        .OverrideD85 = 0
                        .NewD50Value = 0
                        .NewD85Value = 0
                        With .FluidSolid
                            .d50 = 0
                            .d85 = 0
                            .d50d85Units = "None"
                            .OverrideD50 = 0
                            .OverrideD85 = 0
                        End With
                    Else
                        ' Other calculation methods always read d50. d85 is read only when
                        ' FRM_MExponent is option 1 and is zeroed otherwise.
                        .OverrideD50 = 0
                        .NewD50Value = 0
                        With .FluidSolid
                            .d50 = CSingle(TXT_SolidD50.Text, False, False)
                            .d50d85Units = CMB_SolidD50Units.Text
                            .OverrideD50 = 0
                        End With
                        'Mixed
                        If GetOption(FRM_MExponent, -1) = 1 Then
                            .OverrideD85 = 0
                            .NewD85Value = 0
                            With .FluidSolid
                                .d85 = CSingle(TXT_SolidD85.Text, False, False)
                                ' d50 and d85 share the single d50d85Units field, so when both are
                                ' read, the D85 combo's text overwrites the D50 units written
                                ' above.
                                .d50d85Units = CMB_SolidD85Units.Text
                                .OverrideD85 = 0
                            End With
                        Else
                            .OverrideD85 = 0
                            .NewD85Value = 0
                            With .FluidSolid
                                .d85 = 0
                                .OverrideD85 = 0
                            End With
                        End If
                    End If
                    ' Bulk modulus
                    .OverrideSolidBulkModulus = 0
                    .NewSolidBulkModulusValue = 0
                    With .FluidSolid
                        .BulkModulusCurveFitType = 1
                        .NumBulkModulusCurveFitConstants = 1
                        .BulkModulusConstant(0) = CSingle(TXT_SolidBulkModulus.Text, False, False)
                        .BulkModulusUnits = CMB_SolidBulkModulusUnits.Text
                        .OverrideBulkModulusFlag = 0
                        .CurveFitTemperatureUnits = "None"
                    End With
                    ' Terminal velocity parameter
                    .OverrideVoVs = 0
                    .NewVoVsValue = 0
                    With .FluidSolid

                        TempConc = CSingle(TXT_SolidTermVelParam.Text, False, False)
                        ' The K option is recorded only as a sign. For example, 0.4 entered with K
                        ' checked is stored as VoVs = -0.4, and 0.4 entered without it stays 0.4.
                        If OPT_TermVelParam_K.Checked = True Then TempConc = -TempConc
                        .VoVs = TempConc

                        .OverrideVoVs = 0
                    End With  'fluidsolid

                    ' M exponent
                    .OverrideMExponent = 0
                    ' FRM_MExponent option 0 takes the M box when it is positive. A zero or
                    ' negative entry falls back to GetSpecialOutputFlags(3, False). Every other
                    ' option stores -1.
                    Select Case GetOption(FRM_MExponent, -1)
                        Case 0
                            If CSingle(TXT_SolidM.Text, False, False) > 0 Then
                                .NewMExponentValue = CSingle(TXT_SolidM.Text, False, False)
                            Else
                                .NewMExponentValue = GetSpecialOutputFlags(3, False)
                            End If
                        Case 1
                            .NewMExponentValue = -1
                        Case Else
                            .NewMExponentValue = -1
                    End Select
                    ' Jan 2014 - update CFluid object with M exponent overrise flag
                    .FluidSolid.MExponent = .NewMExponentValue
                    .FluidSolid.OverrideMExponent = 0
                    ' Raw M data is copied only when the M dialog left at least two points (flag
                    ' 1) and the exponent is positive. Option 1 and Case Else always store -1, so
                    ' they always clear the raw data.
                    If (LocalSlurryMRawDataUsed = 1) And (.NewMExponentValue > 0) Then
                        .FluidSolid.MRawDataUsed = LocalSlurryMRawDataUsed
                        .FluidSolid.MRawData.CopyMeFrom(mvarLocalSlurryMRawData)
                    Else
                        .FluidSolid.ClearMRawData()
                    End If

                    ' This runs once the concentration and all solid properties above are
                    ' assigned. The viscosity, VSM, Mu_s and Bed Cb settings that follow are
                    ' written after it.
                    .SetSolidFractions(Pressure, Temperature)

                    If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Then
                        ' The override applies only when the box is ticked and the value is above
                        ' zero. VB's And evaluates both sides, so the text box is parsed even when
                        ' unticked. When the override is off, only the flag and units are reset;
                        ' NewViscosity is left as it was.
                        If (CHK_SlurryViscosityOverride.CheckState = CheckState.Checked) And (CSingle(TXT_SlurryViscosity.Text, False, False) > 0) Then
                            .OverrideViscosity = -1
                            .NewViscosity = CSingle(TXT_SlurryViscosity.Text, False, False)
                            .NewViscosityUnits = CMB_SlurryViscosityUnits.Text
                        Else
                            .OverrideViscosity = 0
                            .NewViscosityUnits = "None"
                        End If
                    Else
                        If (CHK_ViscosityOverrideAdv.CheckState = CheckState.Checked) And (CSingle(TXT_SlurryViscosityAdv.Text, False, False) > 0) Then
                            .OverrideViscosity = -1
                            .NewViscosity = CSingle(TXT_SlurryViscosityAdv.Text, False, False)
                            .NewViscosityUnits = CMB_ViscosityUnits.Text
                        Else
                            .OverrideViscosity = 0
                            .NewViscosityUnits = "None"
                        End If
                    End If

                    'VSM  22 may 2018
                    Select Case CMB_VSMCalcMethod.SelectedIndex
                        ' Index 0 stores -1 and index 1 stores -2, both unitless. Index 2 stores
                        ' the typed value with its units. Any other index, including -1 when
                        ' nothing is selected, leaves VsmValue and VsmUnits unchanged.
                        Case 0
                            .VsmValue = -1
                            .VsmUnits = "None"
                        Case 1
                            .VsmValue = -2
                            .VsmUnits = "None"
                        Case 2
                            .VsmValue = CSingle(TXT_VsmValue.Text, False, False)
                            .VsmUnits = CMB_VsmUnits.Text
                    End Select

                    ' Mus stuff added April 2021
                    .Mu_s = 0.0#
                    ' Mu_s is zeroed first and read only under the Minimal method from a non-empty
                    ' box, so an empty box leaves it at 0.
                    If OPT_SlurryCalcMethod_Minimal.Checked = True Then
                        If Not (String.IsNullOrEmpty(TXT_Mus.Text) = True) Then
                            .Mu_s = CSingle(TXT_Mus.Text, False, False)
                        End If
                    End If

                    ' Bed Cb added January 2023
                    .BedCb = 0.0#
                    .BedCbUnits = "None"
                    ' Bed Cb is read under the opposite condition from Mu_s, so at most one of the
                    ' two can come out non-zero from this form.
                    If Not OPT_SlurryCalcMethod_Minimal.Checked Then
                        If Not (String.IsNullOrEmpty(TXT_BedCb.Text) = True) Then
                            .BedCb = CSingle(TXT_BedCb.Text, False, False) ' Bed Cb entered in %
                            .BedCbUnits = CMB_BedCbUnits.Text
                        End If
                    End If

                End With  'currentfluidobject

            Case solidsourceEnum.solidsourceDatabase

                ' The solid ID is the selected item's Value, or -1 when nothing is selected.
                If CMB_SolidName.SelectedIndex >= 0 Then
                    SolidID = CMB_SolidName.SelectedItem.Value
                Else
                    SolidID = -1
                End If

                With CurrentFluidObj
                    'Highest level
                    If SolidID > 0 Then

                        ' Only IDs above zero load a database solid. An ID of 0 or -1 goes to the
                        ' reset below.
                        .NumSolidsAdded = 1
                        .ResetSolidObj(SolidID)
                        .SolidConcentrationType = CMB_SlurryConcType.SelectedItem.Value
                        .SolidConcentration = CSingle(TXT_SolidAmount.Text, False, False)
                        If .SolidConcentrationType = CFluid.conctypeEnum.conctypeSolidsRatio Then
                            .SolidConcentrationUnits = "None"
                        Else
                            .SolidConcentrationUnits = CMB_SolidConcentrationUnits.Text
                        End If

                        'Override density
                        If (CHK_SolidDensityOverride.CheckState = CheckState.Checked) And (CSingle(TXT_SolidDensity.Text, False, False) > 0) Then
                            ' Each override sets both the fluid-level New... fields and the
                            ' matching FluidSolid override fields. Unticking, or a value of zero
                            ' or less, clears both sets.
                            .OverrideSolidDensity = -1
                            .NewSolidDensityValue = CSingle(TXT_SolidDensity.Text, False, False)
                            .NewSolidDensityUnits = CMB_SolidDensityUnits.Text
                            .FluidSolid.OverrideDensityFlag = -1
                            .FluidSolid.OverrideDensityValue = .NewSolidDensityValue
                            .FluidSolid.OverrideDensityUnits = .NewSolidDensityUnits
                        Else
                            .OverrideSolidDensity = 0
                            .NewSolidDensityValue = 0
                            .NewSolidDensityUnits = "None"
                            .FluidSolid.OverrideDensityFlag = 0
                            .FluidSolid.OverrideDensityUnits = "None"
                        End If

                        'Override particle size
                        'D50
                        If (CHK_SolidD50Override.CheckState = CheckState.Checked) And (CSingle(TXT_SolidD50.Text, False, False) > 0) Then
                            ' An active D50 override also overwrites FluidSolid.d50 itself with
                            ' the new value. D85 below works the same way.
                            .OverrideD50 = -1
                            .NewD50Value = CSingle(TXT_SolidD50.Text, False, False)
                            .NewD50Units = CMB_SolidD50Units.Text
                            .FluidSolid.OverrideD50 = -1
                            .FluidSolid.d50 = .NewD50Value
                            .FluidSolid.OverrideD50Units = .NewD50Units
                        Else
                            .OverrideD50 = 0
                            .NewD50Value = 0
                            .NewD50Units = "None"
                            .FluidSolid.OverrideD50 = 0
                            .FluidSolid.OverrideD50Units = "None"
                        End If

                        'Mixed
                        'D85
                        If (CHK_SolidD85Override.CheckState = CheckState.Checked) And (CSingle(TXT_SolidD85.Text, False, False) > 0) Then
                            .OverrideD85 = -1
                            .NewD85Value = CSingle(TXT_SolidD85.Text, False, False)
                            .NewD85Units = CMB_SolidD85Units.Text
                            .FluidSolid.OverrideD85 = -1
                            .FluidSolid.d85 = .NewD85Value
                            .FluidSolid.OverrideD85Units = .NewD85Units
                        Else
                            .OverrideD85 = 0
                            .NewD85Value = 0
                            .NewD85Units = "None"
                            .FluidSolid.OverrideD85 = 0
                            .FluidSolid.OverrideD85Units = "None"
                        End If

                        'Override bulk modulus
                        If (CHK_SolidBulkModulusOverride.CheckState = CheckState.Checked) And (CSingle(TXT_SolidBulkModulus.Text, False, False) > 0) Then
                            .OverrideSolidBulkModulus = -1
                            .NewSolidBulkModulusValue = CSingle(TXT_SolidBulkModulus.Text, False, False)
                            .NewSolidBulkModulusUnits = CMB_SolidBulkModulusUnits.Text
                            .FluidSolid.OverrideBulkModulusFlag = -1
                            .FluidSolid.OverrideBulkModulusValue = .NewSolidBulkModulusValue
                            .FluidSolid.OverrideBulkModulusUnits = .NewSolidBulkModulusUnits
                        Else
                            .OverrideSolidBulkModulus = 0
                            .NewSolidBulkModulusValue = 0
                            .NewSolidBulkModulusUnits = "None"
                            .FluidSolid.OverrideBulkModulusFlag = 0
                            .FluidSolid.OverrideBulkModulusUnits = "None"
                        End If

                        'Terminal velocity parameter
                        TempConc = CSingle(TXT_SolidTermVelParam.Text, False, False)
                        ' The test here is non-zero rather than positive, so negative entries are
                        ' accepted. The K negation happens after the test: 2 with K becomes -2,
                        ' and -2 with K becomes 2.
                        If CHK_SolidTermVelParamOverride.CheckState = CheckState.Checked And TempConc <> 0 Then
                            .OverrideVoVs = -1
                            If OPT_TermVelParam_K.Checked = True Then TempConc = -TempConc
                            .NewVoVsValue = TempConc
                            .FluidSolid.OverrideVoVs = -1
                            .FluidSolid.VoVs = .NewVoVsValue
                        Else
                            .OverrideVoVs = 0
                            .NewVoVsValue = 0
                            .FluidSolid.OverrideVoVs = 0
                        End If

                        'Override M exponent
                        If CHK_SolidMOverride.CheckState = CheckState.Checked Then
                            ' The value chosen from FRM_MExponent follows the same rules as the
                            ' user branch. Here, though, FluidSolid.OverrideMExponent is set to -1
                            ' in every case.
                            .OverrideMExponent = -1
                            Select Case GetOption(FRM_MExponent, -1)
                                Case 0
                                    If CSingle(TXT_SolidM.Text, False, False) > 0 Then
                                        .NewMExponentValue = CSingle(TXT_SolidM.Text, False, False)
                                        .FluidSolid.OverrideMExponent = -1
                                        .FluidSolid.MExponent = .NewMExponentValue
                                    Else
                                        .NewMExponentValue = GetSpecialOutputFlags(3, False)
                                        .FluidSolid.OverrideMExponent = -1
                                        .FluidSolid.MExponent = .NewMExponentValue
                                    End If
                                Case 1
                                    ' Jan 2014 - update CFluid object with M exponent overrise flag
                                    .NewMExponentValue = -1
                                    .FluidSolid.OverrideMExponent = -1
                                    .FluidSolid.MExponent = .NewMExponentValue
                                Case Else
                                    .NewMExponentValue = -1
                                    .FluidSolid.OverrideMExponent = -1
                                    .FluidSolid.MExponent = .NewMExponentValue
                            End Select
                            If (LocalSlurryMRawDataUsed = 1) And (.NewMExponentValue > 0) Then
                                .FluidSolid.MRawDataUsed = LocalSlurryMRawDataUsed
                                .FluidSolid.MRawData.CopyMeFrom(mvarLocalSlurryMRawData)
                            Else
                                .FluidSolid.ClearMRawData()
                            End If
                        Else
                            ' Without the override, the exponent becomes -1 and the raw M data is
                            ' cleared, whatever LocalSlurryMRawDataUsed holds.
                            .OverrideMExponent = 0
                            .NewMExponentValue = -1
                            .FluidSolid.OverrideMExponent = 0
                            .FluidSolid.ClearMRawData()
                        End If

                        ' Fractions are computed only for a loaded database solid. The reset path
                        ' does not call SetSolidFractions.
                        .SetSolidFractions(Pressure, Temperature)

                        ' Unlike user-entered solids, a database solid in Jalbelia mode also takes
                        ' its viscosity from the simple box.
                        If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Or SlurryMode() = slurrymodeEnum.slurrymodeJalbelia Then
                            If (CHK_SlurryViscosityOverride.CheckState = CheckState.Checked) And (CSingle(TXT_SlurryViscosity.Text, False, False) > 0) Then
                                .OverrideViscosity = -1
                                .NewViscosity = CSingle(TXT_SlurryViscosity.Text, False, False)
                                .NewViscosityUnits = CMB_SlurryViscosityUnits.Text
                            Else
                                .OverrideViscosity = 0
                                .NewViscosityUnits = "None"
                            End If
                        Else
                            If CHK_ViscosityOverrideAdv.CheckState = CheckState.Checked And CSingle(TXT_SlurryViscosityAdv.Text, False, False) > 0 Then
                                .OverrideViscosity = -1
                                .NewViscosity = CSingle(TXT_SlurryViscosityAdv.Text, False, False)
                                .NewViscosityUnits = CMB_ViscosityUnits.Text
                            Else
                                .OverrideViscosity = 0
                                .NewViscosityUnits = "None"
                            End If
                        End If
                    Else
                        'Reset fluid solids
                        ResetSolidsObjInfo()
                    End If

                    'VSM 22 may 2018
                    Select Case CMB_VSMCalcMethod.SelectedIndex
                        ' This VSM block and the Mu_s and Bed Cb steps below run for any database
                        ' selection, including when the solids were just reset for a missing ID.
                        Case 0
                            .VsmValue = -1
                            .VsmUnits = "None"
                        Case 1
                            .VsmValue = -2
                            .VsmUnits = "None"
                        Case 2
                            .VsmValue = CSingle(TXT_VsmValue.Text, False, False)
                            .VsmUnits = CMB_VsmUnits.Text
                    End Select

                    ' Mus stuff added April 2021
                    .Mu_s = 0.0#
                    If OPT_SlurryCalcMethod_Minimal.Checked = True Then
                        If Not (String.IsNullOrEmpty(TXT_Mus.Text) = True) Then
                            .Mu_s = CSingle(TXT_Mus.Text, False, False)
                        End If
                    End If

                    ' Bed Cb added January 2023
                    .BedCb = 0.0#
                    .BedCbUnits = "None"
                    If Not OPT_SlurryCalcMethod_Minimal.Checked Then
                        If Not (String.IsNullOrEmpty(TXT_BedCb.Text) = True) Then
                            .BedCb = CSingle(TXT_BedCb.Text, False, False) ' Bed Cb entered in %
                            .BedCbUnits = CMB_BedCbUnits.Text
                        End If
                    End If

                End With ' FluidObj

            Case Else

                ' Any source value other than None, User or Database clears the solids without
                ' recomputing fractions.
                ResetSolidsObjInfo()

        End Select

    End Sub

    Private Sub BTN_EditSolidDB_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_EditSolidDB.Click

        ' The selected name is saved before the editor opens because FillSolidsCombo rebuilds the
        ' list.
        Dim OldSolidName = CMB_SolidName.Text
        Dim fm As New SolidsEditForm
        fm.ShowDialog(Me)

        'Refill candidate solid name combo
        FillSolidsCombo()
        If Not EmptyString(OldSolidName) Then
            ' The earlier selection is restored by name only when one existed, so an empty combo
            ' stays unselected.
            Change_ComboBox_ListIndex(CMB_SolidName, OldSolidName, False, False, False)
        End If

    End Sub

    Private Sub BTN_Search_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Search.Click
        If EXE_Mode Then On Error Resume Next
        ' The focus change is guarded by Enabled and Visible because focusing a disabled or hidden
        ' control has no effect.
        SearchTornevia(LVW_AvailableFluids)
        With LVW_AvailableFluids
            If (.Enabled = True) And (.Visible = True) Then .Focus()
        End With
    End Sub

    Private Sub BTN_CalcSlurryProps_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_CalcSlurryProps.Click

        Dim UserResp As DialogResult
        Dim ErrMsg As String
        Dim CheckTemperature As Single

        ' An empty temperature stops the calculation. The prompt is suppressed while LoadFlag is
        ' set, so loading the form does not raise it.
        If String.IsNullOrEmpty(TXT_SimpleTemperature.Text) Then
            If Not LoadFlag Then
                ErrMsg = "First enter a Temperature."
                ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                With TXT_SimpleTemperature
                    If (.Enabled = True) And (.Visible = True) Then .Focus()
                End With
            End If
        Else
            ' The entered temperature is converted into the fluid's TemperatureUnits before it is
            ' compared with MinTemp and MaxTemp, which are held in those units.
            CheckTemperature = ConvertTemperature(CSingle(TXT_SimpleTemperature.Text, False, False), CMB_SimpleTemperatureUnits.Text, CurrentFluidObj.TemperatureUnits)
            If CheckTemperature < CurrentFluidObj.MinTemp Or CheckTemperature > CurrentFluidObj.MaxTemp Then
                ErrMsg = FluidIndVarText(CInt(CurrentFluidObj.IndependentVariableType), True, 0) & " is outside range of " & LBL_SimpleTempRange.Text & ". Do you want to calculate properties anyway?"
                ' Button2, No, is the default. Answering No clears the displayed properties and
                ' stops the calculation.
                UserResp = ShowMessage(ErrMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing)
                If UserResp = System.Windows.Forms.DialogResult.No Then
                    ClearProperties()
                    Exit Sub
                End If
            End If
            ' Concentration is checked before the solids, and the property transfer runs only when
            ' both checks pass.
            If Not IsConcentrationOK() Then Exit Sub
            If Not IsSolidsInfoOK() Then Exit Sub
            TransferSimpleSlurryPropertyData()
            If CloseFormFlag Then
                Exit Sub
            End If
        End If

    End Sub

    Private Sub BTN_SlurryCalcM_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_SlurryCalcM.Click

        Dim fm As New SlurryMRawDataForm
        Dim rtncode As DialogResult

        ' The dialog is told whether the fluid is a water slurry from option 1 of this form's
        ' option group.
        If GetOption(Me, -1) = 1 Then
            fm.IsWaterSlurry = True
        Else
            fm.IsWaterSlurry = False
        End If

        fm.ShowSlurryForm(Me)
        rtncode = fm.ShowDialog()
        If rtncode = DialogResult.OK Then
            ' Results are taken only on OK, so Cancel leaves the previous raw data and the M box
            ' unchanged.
            mvarLocalSlurryMRawData.CopyMeFrom(fm.RawDataObj)
            ' The raw-data flag is set only with at least two points. With fewer,
            ' TransferSolidsInfo clears the solid's raw data instead of copying it.
            If mvarLocalSlurryMRawData.NumDataPoints >= 2 Then
                LocalSlurryMRawDataUsed = 1
            Else
                LocalSlurryMRawDataUsed = 0
            End If
            ' The M box is refilled from the dialog's SolidM, so the transfer's positive-M test
            ' sees the fitted value.
            TXT_SolidM.Text = FormattedNumber(fm.SolidM, fm.SolidM, fm.SolidM, 3)
        End If

    End Sub

    Private Sub BTN_SlurryResetAlias_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_SlurryResetAlias.Click
        With CurrentFluidObj
            ' The alias is reset on the fluid object and mirrored into the text box, so the two
            ' match.
            .FluidNameAlias = "Water slurry"
            Me.TXT_SlurryAlias.Text = .FluidNameAlias
        End With
    End Sub

    Private Sub BTN_VariableG_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_VariableG.Click

        Dim NewVariableGForm As New GeneralTableForm
        Dim MyDialogResult As System.Windows.Forms.DialogResult

        ' The dialog is loaded from SystemData.VariableGTable and writes its grid back through
        ' XferGridRawData only when closed with OK.
        NewVariableGForm.ShowVariableG(SystemData.VariableGTable)
        MyDialogResult = NewVariableGForm.ShowDialog()

        If MyDialogResult = System.Windows.Forms.DialogResult.OK Then
            NewVariableGForm.XferGridRawData(SystemData.VariableGTable, 1, 1)
        End If
    End Sub

    Private Sub CHK_SlurryViscosityOverride_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CHK_SlurryViscosityOverride.CheckStateChanged

        ' LoadFlag skips this handler while the form sets the check box itself during loading.
        If LoadFlag Then Exit Sub

        ' In Jalbelia mode, checking the override enables the slurry viscosity box with its units
        ' and disables the general viscosity units; unchecking reverses this.
        If SlurryMode() = slurrymodeEnum.slurrymodeJalbelia Then
            If CHK_SlurryViscosityOverride.CheckState = CheckState.Checked Then
                EnableTextBox(TXT_SlurryViscosity, True, False, False)
                EnableComboBox(CMB_SlurryViscosityUnits, True, False)
                EnableComboBox(CMB_ViscosityUnits, False, True)
            Else
                EnableTextBox(TXT_SlurryViscosity, False, False, False)
                EnableComboBox(CMB_SlurryViscosityUnits, False, True)
                EnableComboBox(CMB_ViscosityUnits, True, False)
            End If
        Else
            If CHK_SlurryViscosityOverride.CheckState = CheckState.Checked Then
                EnableTextBox(TXT_SlurryViscosity, True, False, False)
                ChangeTextBoxEditing(True, TXT_SlurryViscosity)
            Else
                ' Outside Jalbelia mode, unchecking clears the typed viscosity and makes the box
                ' read-only.
                TXT_SlurryViscosity.Text = ""
                EnableTextBox(TXT_SlurryViscosity, False, False, False)
                ChangeTextBoxEditing(False, TXT_SlurryViscosity)
            End If
        End If

        ' This runs after either mode's enabling changes have been applied.
        ToggleHighlightTwice()

    End Sub

End Class
