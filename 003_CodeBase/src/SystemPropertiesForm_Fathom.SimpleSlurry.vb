' Checks and loads the simple-slurry inputs of the system properties form. On close,
' DataOnCloseOKSimple calls IsSolidsInfoOK when a solids source is chosen, then checks the ambient
' pressure, sub-zero density and Reynolds transition fields. On open, Load_SimpleSlurry copies
' SystemData into the controls while LoadFlag is raised, leaves the environment fields to
' LoadEnvironmentInfo, and ends by recalculating slurry properties. The two fill routines populate
' the concentration-type and solids-name combos. Option Compare Text makes string tests such as
' the "Percent" unit check ignore case.
Option Compare Text
Imports RENVEVIA.MaterialSample

Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

#Region "CheckFormData"
    ''' <summary>
    ''' Returns whether the form may close. CloseFormFlag is set to True first and re-read at the
    ''' end, so if it is False after the checks the close is refused. ShowHelpPage collects failures
    ''' from the solids check and from each field check, and any failure makes the result False.
    ''' </summary>
    Private Function DataOnCloseOKSimple() As Boolean
        Dim OKToClose As Boolean
        Dim ShowHelpPage As Boolean

        OKToClose = True
        CloseFormFlag = True
        ShowHelpPage = False

        Dim solidsrc As solidsourceEnum
        solidsrc = GetOption(FRM_SolidProps, -1)
        ' With no solids source, the whole solids validation is skipped.
        If solidsrc <> solidsourceEnum.solidsourceNone Then
            If Not IsSolidsInfoOK() Then
                ShowHelpPage = True
            End If
        End If

        'PELines
        If OPT_ConstantAmbientPressure.Checked Or OPT_SubZeroDensity.Checked Then
            ' Constant and sub-zero modes both use the ambient pressure value, which is why
            ' LoadEnvironmentInfo fills it in both cases, so it is checked for either option.
            ChkSpecWinPress(TXT_AmbientPressure, CMB_AmbientPressureUnits, "Ambient Pressure", ShowHelpPage, True)
        End If

        If OPT_SubZeroDensity.Checked Then
            CheckParameterMagnitude(TXT_SubZeroDensity, "Sub-Zero Density", 0.0, NOTLESSTHAN, 0, NOCOMPARISON, ShowHelpPage, False)
        End If

        'PElines
        If OPT_PAmbientTable.Checked Then
            With mvarLocalPAmbientTable
            End With
        End If

        ' The second bound here is the current turbulent text, so the laminar and turbulent
        ' transition numbers are checked against each other rather than only against fixed limits.
        CheckParameterMagnitude(TXT_Laminar, "Laminar Reynolds Number", 0, NOTLESSTHAN, CSingle(TXT_Turbulent.Text, False, False), NOTLESSTHAN, ShowHelpPage, False)
        CheckParameterMagnitude(TXT_Turbulent, "Turbulent Reynolds Number", 0, NOTLESSTHAN, 1, NOCOMPARISON, ShowHelpPage, False)

        If CloseFormFlag = False Then
            ShowHelpPage = True
        End If

        If ShowHelpPage Then
            OKToClose = False
        End If

        Return OKToClose
    End Function
    ''' <summary>
    ''' Fills the concentration-type list with codes 0 to 3 between BindStart and BindEnd. In
    ''' EXE_Mode, errors are passed over rather than raised.
    ''' </summary>
    Private Sub FillConcTypeCombo()
        If EXE_Mode Then On Error Resume Next

        With CMB_SlurryConcType
            .BindStart()
            .AFTListAdd("Grams per Liter of Mixture", 0)
            .AFTListAdd("Volume Fraction", 1)
            .AFTListAdd("Mass Fraction", 2)
            .AFTListAdd("Solids Ratio (M-solids/M-liquid)", 3)
            .BindEnd()
            ' Jalbelia mode starts on grams per liter of mixture. Every other mode starts on
            ' volume fraction.
            If SlurryMode = slurrymodeEnum.slurrymodeJalbelia Then
                .SelectedIndex = 0
            Else
                .SelectedIndex = 1
            End If
        End With
    End Sub
    ''' <summary>
    ''' Lists every solid from the 1-based SolidsObj collection and stores its position as the item
    ''' code. If NumSolidsObjs is 0, the loop adds nothing and both the combo and the database
    ''' source option are disabled.
    ''' </summary>
    Private Sub FillSolidsCombo()
        Dim i As Integer
        If EXE_Mode Then On Error Resume Next
        With CMB_SolidName
            .BindStart()
            For i = 1 To NumSolidsObjs
                .AFTListAdd(SolidsObj(i).SolidName, i)
            Next i
            .BindEnd()
            If .Items.Count = 0 Then
                .Enabled = False
                OPT_SolidSource_Database.Enabled = False
            Else
                .Enabled = True
                OPT_SolidSource_Database.Enabled = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Returns True when the solids inputs pass. A source of none passes at once. Otherwise the
    ''' fields checked depend on the source (user or database) and the calculation method. Minimal
    ''' skips the d50, d85, M and terminal velocity fields but requires the sliding friction
    ''' coefficient. Detailed adds the terminal velocity parameter.
    ''' </summary>
    Private Function IsSolidsInfoOK() As Boolean
        Dim BadData As Boolean
        Dim TempBool As Boolean
        Dim SolidSrc As solidsourceEnum
        Dim CalcMeth As slurrycalcEnum
        Dim MsgText As String
        If EXE_Mode Then On Error Resume Next

        BadData = False

        SolidSrc = GetOption(FRM_SolidProps)
        CalcMeth = GetOption(FRM_CalcMethod)
        If SolidSrc = solidsourceEnum.solidsourceNone Then
            TempBool = True
            IsSolidsInfoOK = TempBool
            Exit Function
        End If

        If BadData = False Then
            Select Case SolidSrc
                Case solidsourceEnum.solidsourceUser
                    CheckParameterMagnitude(TXT_SolidDensity, "Solids Density", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, True)
                    If CalcMeth <> slurrycalcEnum.slurrycalcMinimal Then
                        CheckParameterMagnitude(TXT_SolidD50, "d50 Size", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                    End If
                    ' d85 is needed only when M is calculated, so a user-specified M with a
                    ' non-minimal method checks TXT_SolidM instead.
                    If CalcMeth <> slurrycalcEnum.slurrycalcMinimal And OPT_SolidMCalc_Calculated.Checked = True Then
                        CheckParameterMagnitude(TXT_SolidD85, "d85 Size", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                        ' Keeps d85 at least d50. For example, d50 0.5 and d85 0.3 fails with an
                        ' error message, while equal values pass.
                        If CSng(TXT_SolidD85.Text) < CSng(TXT_SolidD50.Text) Then
                            BadData = True
                            MsgText = "The d85 value must be greater than or equal to the d50 value."
                            ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
                        End If
                    End If
                    If CalcMeth = slurrycalcEnum.slurrycalcDetailed Then
                        CheckParameterMagnitude(TXT_SolidTermVelParam, "Terminal Velocity Parameter", 0.0, NOTLESSTHAN, 1, NOMORETHAN, BadData, False)
                    End If

                    If OPT_SolidMCalc_User.Checked Then
                        If CalcMeth <> slurrycalcEnum.slurrycalcMinimal Then
                            CheckParameterMagnitude(TXT_SolidM, "User Specified M Value", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                        End If
                    End If
                    ' A deposition velocity value is required only when index 2 of the Vsm method
                    ' combo is selected.
                    If CMB_VSMCalcMethod.SelectedIndex = 2 Then
                        CheckParameterMagnitude(TXT_VsmValue, "Deposition Velocity (Vsm) Value", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                    End If

                    If CalcMeth = slurrycalcEnum.slurrycalcMinimal Then
                        CheckParameterMagnitude(TXT_Mus, "Sliding Friction Coefficient", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                    End If

                    ' Bed concentration is optional. An empty box is not checked, and the range
                    ' depends on the unit: 0 to 100 for Percent, 0 to 1 otherwise.
                    If Not String.IsNullOrEmpty(TXT_BedCb.Text) Then
                        If CMB_BedCbUnits.Text = "Percent" Then
                            CheckParameterMagnitude(TXT_BedCb, "Bed Concentration", 0.0, NOMORETHAN, 100.0, NOTLESSTHAN, BadData, False)
                            ' A percent value of 1 or less may be a fraction typed into a percent
                            ' field; for example, 0.5 would mean 0.5%, not 50%. The user must
                            ' confirm, and the dialog defaults to No.
                            If CSng(TXT_BedCb.Text) <= 1 Then
                                MsgText = "Typically the bed concentration is much greater than 1%. The value enterd is " & TXT_BedCb.Text & "%. Do you want to continue using this value?"
                                ' Answering No puts the focus back on the field and fails the
                                ' check. Answering Yes keeps the value.
                                If ShowMessage(MsgText, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                    TXT_BedCb.Focus()
                                    BadData = True
                                End If
                            End If
                        Else
                            CheckParameterMagnitude(TXT_BedCb, "Bed Concentration", 0.0, NOMORETHAN, 1, NOTLESSTHAN, BadData, False)
                        End If
                    End If

                ' Database solids must have a name selected. Each override checkbox changes only
                ' the label passed to the check, not the limits. Unlike the user branch, there is
                ' no low-percent bed warning here.
                Case solidsourceEnum.solidsourceDatabase
                    If EmptyString(CMB_SolidName.Text) Then
                        BadData = True
                        MsgBox("Please select a solids name from the database or select 'No Solids Added'.", MsgBoxStyle.Exclamation, AFTAppName)
                    End If

                    If CHK_SolidDensityOverride.CheckState = CheckState.Checked Then
                        CheckParameterMagnitude(TXT_SolidDensity, "Solids Density Override", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                    Else
                        CheckParameterMagnitude(TXT_SolidDensity, "Solids Density", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                    End If

                    If CalcMeth <> slurrycalcEnum.slurrycalcMinimal Then
                        If CHK_SolidD50Override.CheckState = CheckState.Checked Then
                            CheckParameterMagnitude(TXT_SolidD50, "D50 Size Override", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                        Else
                            CheckParameterMagnitude(TXT_SolidD50, "D50 Size", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                        End If
                    End If

                    If CalcMeth <> slurrycalcEnum.slurrycalcMinimal And OPT_SolidMCalc_Calculated.Checked = True Then
                        If CHK_SolidD85Override.CheckState = CheckState.Checked Then
                            CheckParameterMagnitude(TXT_SolidD85, "d85 Size Override", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                        Else
                            CheckParameterMagnitude(TXT_SolidD85, "d85 Size", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                        End If
                        ' Applies the same d85 not less than d50 rule as the user branch, whether
                        ' or not the sizes are overridden.
                        If CSng(TXT_SolidD85.Text) < CSng(TXT_SolidD50.Text) Then
                            BadData = True
                            MsgText = "The d85 value must be greater than or equal to the d50 value."
                            ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
                        End If
                    End If

                    If CalcMeth = slurrycalcEnum.slurrycalcDetailed Then
                        If CHK_SolidTermVelParamOverride.CheckState = CheckState.Checked Then
                            CheckParameterMagnitude(TXT_SolidTermVelParam, "Terminal Velocity Parameter Override", 0.0, NOTLESSTHAN, 1, NOMORETHAN, BadData, False)
                        Else
                            CheckParameterMagnitude(TXT_SolidTermVelParam, "Terminal Velocity Parameter", 0.0, NOTLESSTHAN, 1, NOMORETHAN, BadData, False)
                        End If
                    End If

                    If OPT_SolidMCalc_User.Checked Then
                        If CalcMeth <> slurrycalcEnum.slurrycalcMinimal Then
                            CheckParameterMagnitude(TXT_SolidM, "User Specified M Value", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                        End If
                    End If
                    If CMB_VSMCalcMethod.SelectedIndex = 2 Then
                        CheckParameterMagnitude(TXT_VsmValue, "Deposition Velocity (Vsm) Value", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                    End If

                    If CalcMeth = slurrycalcEnum.slurrycalcMinimal Then
                        CheckParameterMagnitude(TXT_Mus, "Sliding Friction Coefficient", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                    End If

                    If Not String.IsNullOrEmpty(TXT_BedCb.Text) Then
                        If CMB_BedCbUnits.Text = "Percent" Then
                            CheckParameterMagnitude(TXT_BedCb, "Bed Concentration", 0.0, NOMORETHAN, 100.0, NOTLESSTHAN, BadData, False)
                        Else
                            CheckParameterMagnitude(TXT_BedCb, "Bed Concentration", 0.0, NOMORETHAN, 1.0, NOTLESSTHAN, BadData, False)
                        End If
                    End If

            End Select

            ' The viscosity override is checked for either solids source, but only in
            ' simple-slurry display mode and only when the override box is ticked.
            If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Then
                If CHK_SlurryViscosityOverride.CheckState = CheckState.Checked Then
                    CheckParameterMagnitude(TXT_SlurryViscosity, "Viscosity Override", 0.0, NOTLESSTHAN, 0.0, NOTLESSTHAN, BadData, False)
                End If
            End If

            ' Switches to the slurry data tab so the failing fields are visible when the messages
            ' close.
            If BadData Then
                SSTab.SelectedTab = SSTab_SlurryData
            End If
        End If

        IsSolidsInfoOK = Not BadData
    End Function
#End Region
    ''' <summary>
    ''' Exposes the form's M raw data set field to callers through a read-only property.
    ''' </summary>
    Friend ReadOnly Property LocalSlurryMRawData() As CRawDataSet
        Get
            LocalSlurryMRawData = mvarLocalSlurryMRawData
        End Get
    End Property
#Region "DataIO And Conversion"
    ''' <summary>
    ''' Copies SystemData into the slurry controls. LoadFlag stays True until the last step. The
    ''' temperature, once converted to deg. C, is passed to LoadSolidInfo, and slurry properties are
    ''' recalculated only for an existing fluid.
    ''' </summary>
    Private Sub Load_SimpleSlurry()
        Dim ChangeFlag As Boolean
        Dim TempSingle As Single

        LoadFlag = True

        Select Case SystemData.SlurryCalcMethod
            Case slurrycalcEnum.slurrycalcMinimal
                OPT_SlurryCalcMethod_Minimal.Checked = True
            Case slurrycalcEnum.slurrycalcSimplified
                OPT_SlurryCalcMethod_Simplified.Checked = True
            Case slurrycalcEnum.slurrycalcDetailed
                OPT_SlurryCalcMethod_Detailed.Checked = True
        End Select

        ' The database and property-variation options are always reset to standard and constant,
        ' whatever SystemData holds.
        OPT_Database_AFTStandard.Checked = True

        OPT_PropertyVariation_Constant.Checked = True

        ' The temperature text is filled only when the stored unit matches a combo entry.
        ' Otherwise the box is blanked and 0 is passed on as the temperature.
        ChangeFlag = Change_ComboBox_ListIndex(CMB_SimpleTemperatureUnits, SystemData.TemperatureUnits, False, False, False)
        If ChangeFlag Then
            TXT_SimpleTemperature.Text = ToSTR(SystemData.Temperature)
            TempSingle = ConvertTemperature(SystemData.Temperature, SystemData.TemperatureUnits, "deg. C")
        Else
            TXT_SimpleTemperature.Text = ""
            TempSingle = 0.0
        End If

        ' The returned flags are overwritten and not used, so an unmatched unit here leaves no
        ' trace.
        ChangeFlag = Change_ComboBox_ListIndex(CMB_SlurryDensityUnits, SystemData.DensityUnits, False, False, False)
        ChangeFlag = Change_ComboBox_ListIndex(CMB_SlurryViscosityUnits, SystemData.ViscosityUnits, False, False, False)
        ChangeFlag = Change_ComboBox_ListIndex(CMB_SlurryVPUnits, SystemData.VaporPressureUnits, False, False, False)

        CMB_SlurryModel.SelectedIndex = CMB_SlurryModel.AFTListGetIndex(SystemData.ViscosityData.ViscosityModel)

        LoadEnvironmentInfo()

        With CurrentFluidObj
            ' Empty density units are treated as no fluid defined yet, and the fluid defaults to
            ' water, except when the form is used for group properties.
            If EmptyString(SystemData.DensityUnits) And mvarFormUsageType <> formusageEnum.formusageGroupProperties Then
                .FluidType = 1
                .FluidName = "Water at 1 atm"
                .FluidNameAlias = "Water slurry"
            End If
            TXT_SlurryAlias.Text = .FluidNameAlias
        End With

        LoadSolidInfo(TempSingle)

        ' The calculate button handler is called directly so derived properties show on open. It
        ' is skipped when no units are stored.
        If Not EmptyString(SystemData.DensityUnits) Then
            BTN_CalcSlurryProps_Click(BTN_CalcSlurryProps, New System.EventArgs)
        End If

        LoadFlag = False

    End Sub
    ''' <summary>
    ''' Loads the ambient pressure mode and the gravity and Reynolds fields. The stored units are
    ''' trimmed before matching, and each value is written only when its unit matched a combo entry,
    ''' leaving the text box untouched otherwise.
    ''' </summary>
    Private Sub LoadEnvironmentInfo()
        Dim ChangeFlag As Boolean
        Select Case SystemData.AmbientPressureVariation
            Case AmbientPressureVariationEnum.ConstantPressure
                OPT_ConstantAmbientPressure.Checked = True
                ChangeFlag = Change_ComboBox_ListIndex(CMB_AmbientPressureUnits, SystemData.AmbientPressureUnits.Trim, False, False, False)
                If ChangeFlag Then
                    TXT_AmbientPressure.Text = ToSTR(SystemData.AmbientPressure)
                End If
            Case AmbientPressureVariationEnum.SubZeroDensity
                OPT_SubZeroDensity.Checked = True
                ChangeFlag = Change_ComboBox_ListIndex(CMB_AmbientPressureUnits, SystemData.AmbientPressureUnits.Trim, False, False, False)
                If ChangeFlag Then
                    TXT_AmbientPressure.Text = ToSTR(SystemData.AmbientPressure)
                End If
                ChangeFlag = Change_ComboBox_ListIndex(CMB_SubZeroDensityUnits, SystemData.AmbientPressSubZeroDensityUnits.Trim, False, False, False)
                If ChangeFlag Then
                    TXT_SubZeroDensity.Text = ToSTR(SystemData.AmbientPressSubZeroDensity)
                End If
            Case AmbientPressureVariationEnum.UseTable
                ' Table mode fills the form's local table with CopyMeFrom from SystemData, so no
                ' pressure text fields are set.
                OPT_PAmbientTable.Checked = True
                'PElines
                mvarLocalPAmbientTable.CopyMeFrom(SystemData.AmbientPressureTable)
        End Select

        ' Gravity and both transition Reynolds numbers are loaded for every pressure mode.
        TXT_Gravity.Text = ToSTR(SystemData.Gravity)
        TXT_Laminar.Text = ToSTR(SystemData.ReTransLam)
        TXT_Turbulent.Text = ToSTR(SystemData.ReTransTurb)

    End Sub
#End Region

End Class
