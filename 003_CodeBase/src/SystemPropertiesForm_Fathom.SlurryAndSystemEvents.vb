' Handles the events of a fluid and system properties form by enabling, disabling, showing or
' checking related controls, storing some choices into shared data, and opening child dialogs
' whose results are copied back only when they return OK. The slurry type, calculation method and
' solid source handlers store or clear values and then hand layout to ArrangeSolidControlStates or
' ArrangeForm, and most solids handlers end with ToggleHighlightTwice. The non-Newtonian junction
' list keeps each junction number as an item value. SelectNonNewtonianJcts and
' ReturnSelectedNonNewtonianJcts convert between that list and a bit mask. Unit combos keep their
' previous unit in Tag, so a change can convert from the old unit to the new one.
Option Compare Text
Option Strict Off
Option Explicit On

Imports RENVEVIAFathomCOMLib

Partial Friend Class SystemPropertiesForm_Fathom
    Inherits Form

#Region "Events"

    ''' <summary>
    ''' Both option buttons in the group raise CheckedChanged, so the early exit keeps the work to
    ''' the button that became checked. The steps after it are: set the heat transfer flag,
    ''' re-enable constant density, show the note only for system-properties usage, refill the
    ''' viscosity model list, then decide FRM_KNonNewtonian visibility from the model.
    ''' </summary>
    Private Sub OPT_PropertyVariation_Variable_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PropertyVariation_Variable.CheckedChanged
        Dim LocalViscModel As viscModelConsts

        'Run once only
        If OPT_PropertyVariation_Variable.Checked = False Then Exit Sub

        HeatTransferPropertiesChanged = True 'special handling for heat transfer

        'enable constant density chack box
        CHK_ConstantDensity.Enabled = True
        ' The check is cleared each time variable properties are chosen, so any earlier constant
        ' density choice has to be made again.
        CHK_ConstantDensity.CheckState = CheckState.Unchecked

        If mvarFormUsageType = formusageEnum.formusageSystemProperties Then
            LBL_PropNote.Visible = True
            LBL_PropNote.Text = GetVariablePropertyNote(1)
        End If

        'X can show power law and bingham plastic for english and metric, save previous selection
        DoNotChangeSelection = True
        LocalViscModel = CMB_ViscModel.AFTListSelectedValue
        PIPEMod.Load_ViscModel_Text(CMB_ViscModel, False)
        CMB_ViscModel.AFTListSetSelectedItem(LocalViscModel)
        DoNotChangeSelection = False

        ' And, unlike AndAlso, evaluates every term, so CMB_ViscModel.SelectedItem must be set
        ' here even when the usage type is not system properties. For example, Newtonian hides the
        ' frame, while power law in system-properties usage shows it.
        If (mvarFormUsageType = formusageEnum.formusageSystemProperties) _
            And (CMB_ViscModel.SelectedItem.Value <> viscModelConsts.viscNewtonian) _
            And (CMB_ViscModel.SelectedItem.Value <> viscModelConsts.viscWilsonAddieClift) _
            And (CMB_ViscModel.SelectedItem.Value <> viscModelConsts.viscSRC2Layer) Then
            FRM_KNonNewtonian.Visible = True
        Else
            FRM_KNonNewtonian.Visible = False
        End If
        TXT_NewtonianOnlyWarning.Visible = False

        'ATKF temporarily
        If mvarFormUsageType = formusageEnum.formusageSystemProperties And ComplexityLevel < 100 Then
            FRM_NSLFittings.Visible = True
            FRM_KNonNewtonian.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' The three calculation-method handlers have no Checked test. They therefore run for the
    ''' button being cleared as well as the one being set, and ArrangeSolidControlStates can run
    ''' more than once for a single switch.
    ''' </summary>
    Private Sub OPT_SlurryCalcMethod_Detailed_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SlurryCalcMethod_Detailed.CheckedChanged
        ArrangeSolidControlStates()
    End Sub
    Private Sub OPT_SlurryCalcMethod_Minimal_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SlurryCalcMethod_Minimal.CheckedChanged
        ArrangeSolidControlStates()
    End Sub
    Private Sub OPT_SlurryCalcMethod_Simplified_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SlurryCalcMethod_Simplified.CheckedChanged
        ArrangeSolidControlStates()
    End Sub
    ''' <summary>
    ''' The slurry type is written to COMPDATA.SystemData before SetupSimpleFluidObj and ArrangeForm
    ''' run, so that both calls see the new type.
    ''' </summary>
    Private Sub OPT_SlurryType_Basic_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SlurryType_Basic.CheckedChanged
        COMPDATA.SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeSimple
        SetupSimpleFluidObj()
        ArrangeForm()
    End Sub
    Private Sub OPT_SlurryType_Advanced_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SlurryType_Advanced.CheckedChanged
        Dim PreviousViscModelValue As Integer

        COMPDATA.SystemData.SlurryType = slrSlurryTypeEnum.slurrytypeAdvanved

        'X make sure a DB option is selected
        If GetOption(_FRM_TabFolder_0, -1) = -1 Then OPT_Database_AFTStandard.Checked = True

        PreviousViscModelValue = CMB_ViscModel.AFTListSelectedValue
        PIPEMod.Load_ViscModel_Text(CMB_ViscModel, False)
        ' During loading, the reselection is skipped and the refilled list keeps its own
        ' selection. Otherwise the previous model is found by value in the unsorted rows and
        ' selected by index.
        If LoadFlag = False Then
            'don't display combo sorted, find previous selection in unsorted list rows
            CMB_ViscModel.SelectedIndex = CMB_ViscModel.AFTListGetIndex(PreviousViscModelValue)
        End If

        ArrangeForm()
        ' ArrangeForm decides whether the fluid list is visible, so focus is only moved after that
        ' call.
        If LVW_AvailableFluids.Visible = True Then LVW_AvailableFluids.Focus()
    End Sub
    ''' <summary>
    ''' TXT_SolidM is fully editable when the solid source is user, or when it is database and the M
    ''' override is checked. In every other case EnableTextBox is called with False, but Enabled is
    ''' then set back to True.
    ''' </summary>
    Private Sub OPT_SolidMCalc_User_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SolidMCalc_User.CheckedChanged
        'user enters get enabled

        If OPT_SolidSource_User.Checked Or (OPT_SolidSource_Database.Checked And CHK_SolidMOverride.CheckState = CheckState.Checked) Then
            Common.EnableTextBox(TXT_SolidM, True, False, False)
        Else
            Common.EnableTextBox(TXT_SolidM, False, False, False)
            TXT_SolidM.Enabled = True
        End If

        ' In Detailed mode, entering M by user turns off every D85 control and clears the D85
        ' override.
        If OPT_SlurryCalcMethod_Detailed.Checked Then
            LBL_SolidD85.Enabled = False
            Common.EnableTextBox(TXT_SolidD85, False, True, False)
            CMB_SolidD85Units.Enabled = False
            CHK_SolidD85Override.Enabled = False
            CHK_SolidD85Override.CheckState = CheckState.Unchecked
        End If
        ' The slurry M calculation button is enabled when M is user-entered and disabled when M is
        ' calculated.
        BTN_SlurryCalcM.Enabled = True

        ToggleHighlightTwice()
    End Sub
    ''' <summary>
    ''' The M text is cleared and locked. In Detailed mode the D85 state then depends on the source.
    ''' With user source, D85 is editable and its override is disabled. With database source, the
    ''' override is enabled and D85 is editable only while the override is checked. Otherwise the
    ''' box stays enabled with the units combo off.
    ''' </summary>
    Private Sub OPT_SolidMCalc_Calculated_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SolidMCalc_Calculated.CheckedChanged
        'calcuate grids out

        TXT_SolidM.Text = ""
        Common.EnableTextBox(TXT_SolidM, False, False, False)
        Common.ChangeTextBoxEditing(False, TXT_SolidM)

        If OPT_SlurryCalcMethod_Detailed.Checked Then
            If OPT_SolidSource_User.Checked Then
                LBL_SolidD85.Enabled = True
                Common.EnableTextBox(TXT_SolidD85, True, False, False)
                CMB_SolidD85Units.Enabled = True
                CHK_SolidD85Override.Enabled = False
            Else
                CHK_SolidD85Override.Enabled = True
                If CHK_SolidD85Override.CheckState = CheckState.Checked Then
                    LBL_SolidD85.Enabled = True
                    Common.EnableTextBox(TXT_SolidD85, True, True, False)
                    CMB_SolidD85Units.Enabled = True
                Else
                    LBL_SolidD85.Enabled = True
                    Common.EnableTextBox(TXT_SolidD85, False, False, False)

                    TXT_SolidD85.Enabled = True
                    CMB_SolidD85Units.Enabled = False
                End If
            End If

        End If

        BTN_SlurryCalcM.Enabled = False

        ToggleHighlightTwice()
    End Sub
    ''' <summary>
    ''' Only the no-solids choice also calls ClearSolidProperties. The user and database choices
    ''' clear overrides and properties but keep the solid property values.
    ''' </summary>
    Private Sub OPT_SolidSource_NoSolids_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SolidSource_NoSolids.CheckedChanged

        ClearOverrides()
        ClearProperties()
        ClearSolidProperties()
        ArrangeSolidControlStates()

        ToggleHighlightTwice()
    End Sub
    ''' <summary>
    ''' These three handlers have no Checked test, so clearing runs for the button being unchecked
    ''' as well as for the one being checked.
    ''' </summary>
    Private Sub OPT_SolidSource_User_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SolidSource_User.CheckedChanged
        'behavior is same for database
        ClearOverrides()
        ClearProperties()
        ArrangeSolidControlStates()

        ToggleHighlightTwice()
    End Sub
    Private Sub OPT_SolidSource_Database_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SolidSource_Database.CheckedChanged
        'behavior is same for user
        ClearOverrides()
        ClearProperties()
        ArrangeSolidControlStates()

        ToggleHighlightTwice()
    End Sub
    ''' <summary>
    ''' The case is chosen by matching the clicked item's Name to a menu item. Each case resets one
    ''' grid category of the current scenario with SetSysPropsSameAsParent_Fathom. The fluid case
    ''' and the all case also point CurrentFluidObj back at ProjectFluid(1). An item that matches no
    ''' case still triggers the reload below.
    ''' </summary>
    Private Sub cmData_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmData.ItemClicked
        'copy data with current fluid object from one scenario to all others
        'revert current fluid object back to original (parent) fluid

        Me.Cursor = Cursors.WaitCursor

        Select Case e.ClickedItem.Name
            Case mFluidData.Name
                ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Fathom(GUIPROPDATAGRIDS.dtFluidData)
                CurrentFluidObj = Nothing
                CurrentFluidObj = SystemData.ProjectFluid(1)
            Case mViscosityModelData.Name
                ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Fathom(GUIPROPDATAGRIDS.dtViscosityModelData)
            Case mSystemData.Name
                ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Fathom(GUIPROPDATAGRIDS.dtSystemData)
            Case mSlurryData.Name
                ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Fathom(GUIPROPDATAGRIDS.dtSolidsData)
            Case mAllData.Name
                ' The all-data case passes False instead of a grid category.
                ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Fathom(False)
                CurrentFluidObj = Nothing
                CurrentFluidObj = SystemData.ProjectFluid(1)
        End Select

        'reload all properties
        TVW_ProjectFluids.Nodes.Clear()
        Load_SystemData()

        Me.Cursor = Cursors.Default

        With BTN_OK
            If .Visible And .Enabled Then .Focus()
        End With

    End Sub
    ''' <summary>
    ''' After OK, the fluid's NSL scale data is rebuilt from nothing. Units come from the header
    ''' row, and each data row after it that has both column 1 and column 2 filled adds two linked
    ''' points. For example, a row "10", "5", "Laminar" adds (10, 5) to group 1 and (10, 0) to group
    ''' 2. A row with either of those cells blank is skipped.
    ''' </summary>
    Private Sub BTN_EnterScaledData_Click(sender As Object, e As EventArgs) Handles BTN_EnterScaledData.Click
        'User specifies data with NSL fitting form

        Dim NewGroupNum As Integer
        Dim ReturnValue As Integer
        Dim Frm As New NSLScalingForm
        Dim X As Single
        Dim Y1 As Single
        Dim Y2 As Single

        With Frm
            .SetupFormBeforeLoad()
            .ShowData(CurrentFluidObj, Me)
            ' Cancel, or closing the dialog, keeps the fluid's scale data as it was.
            If .ShowDialog() <> DialogResult.OK Then Exit Sub

            CurrentFluidObj.NSLScaleDataUsed = WARNING_UNDEFINED_LONG
            CurrentFluidObj.NSLScaleData.ClearAllXYData()
            ' The header row at index RAWDATA_HEADER_ROWS holds the unit text, with X units in
            ' column 1 and the first Y group's units in column 2.
            CurrentFluidObj.NSLScaleData.XUnits = .GRD_Data.TextMatrix(RAWDATA_HEADER_ROWS, 1)
            CurrentFluidObj.NSLScaleData.ResetNumYGroups(2)
            CurrentFluidObj.NSLScaleData.YUnits(1) = .GRD_Data.TextMatrix(RAWDATA_HEADER_ROWS, 2)
            For NewGroupNum = RAWDATA_HEADER_ROWS + 1 To .GRD_Data.Rows - 1
                If Not String.IsNullOrEmpty(.GRD_Data.TextMatrix(NewGroupNum, 1)) And Not String.IsNullOrEmpty(.GRD_Data.TextMatrix(NewGroupNum, 2)) Then
                    X = CSingle(.GRD_Data.TextMatrix(NewGroupNum, 1), False, False)
                    Y1 = CSingle(.GRD_Data.TextMatrix(NewGroupNum, 2), False, False)
                    ' The index returned by the group 1 add is passed into the group 2 add, so the
                    ' regime point for a row is tied to that row's data point.
                    ReturnValue = CurrentFluidObj.NSLScaleData.AddXYData(X, Y1, 1, 0, False)
                    ' Option Compare Text makes this comparison case-insensitive, so "laminar"
                    ' also gives 0. Any other text, including a blank, gives 1.
                    Y2 = CSng(IIf(.GRD_Data.TextMatrix(NewGroupNum, 3) = "Laminar", 0, 1))
                    ReturnValue = CurrentFluidObj.NSLScaleData.AddXYData(X, Y2, 2, ReturnValue, False)
                End If
            Next

            CurrentFluidObj.NSLScaleID = CSingle(.TXT_InnerDiameter.Text, False, False)
            CurrentFluidObj.NSLScaleIDUnits = .CMB_InnerDiameterUnits.Text
            CurrentFluidObj.NSLScaleMaterial = .CMB_Material.Text
            ' When no size is chosen, both size and material type are stored as "None", even if a
            ' type is shown.
            If Not EmptyString(.CMB_Size.Text) Then
                CurrentFluidObj.NSLScaleSize = .CMB_Size.Text
                CurrentFluidObj.NSLScaleMaterialType = .CMB_Type.Text
            Else
                CurrentFluidObj.NSLScaleSize = "None"
                CurrentFluidObj.NSLScaleMaterialType = "None"
            End If

        End With
        Frm = Nothing


    End Sub
    ''' <summary>
    ''' The button exits when no viscosity model is selected. Only power law (mode 0) and Bingham
    ''' (mode 1) open the fit dialog. For any other model the form is created and disposed without
    ''' being shown.
    ''' </summary>
    Private Sub BTN_NSLConstantCalculation_Click(sender As Object, e As EventArgs) Handles BTN_NSLConstantCalculation.Click
        'Non-slurry runs the viscosity model regression
        Dim Frm As CurveFitConfigurationForm
        Dim X As DialogResult

        'Workaround - if trying to the button when loading, don't do an energ balance
        With CMB_ViscModel
            If .SelectedIndex < 0 Then Exit Sub
            Frm = New CurveFitConfigurationForm

            Select Case .AFTListSelectedValue
                Case viscModelConsts.viscPowerLaw
                    Frm.ShowNSLData(Me, 0)
                    X = Frm.ShowDialog(Me)
                    Me.BringToFront()
                    ' On OK the fitted data is moved back into this form, and the unit combo Tag
                    ' is set to its current text, the same previous-unit pattern used by the bulk
                    ' modulus units combo. The power law case updates only the K units Tag, while
                    ' Bingham updates both K and n.
                    If X = DialogResult.OK Then
                        Frm.XferNSLDataFromFrom(Me, 0)
                        CMB_ViscModelUnits_K.Tag = CMB_ViscModelUnits_K.Text
                        LocalNSLCurveType = viscModelConsts.viscPowerLaw
                    End If
                Case viscModelConsts.viscBingham
                    Frm.ShowNSLData(Me, 1)
                    X = Frm.ShowDialog(Me)
                    Me.BringToFront()
                    If X = DialogResult.OK Then
                        Frm.XferNSLDataFromFrom(Me, 1)
                        CMB_ViscModelUnits_K.Tag = CMB_ViscModelUnits_K.Text
                        CMB_ViscModelUnits_n.Tag = CMB_ViscModelUnits_n.Text
                        LocalNSLCurveType = viscModelConsts.viscBingham
                    End If
            End Select
            ' Exceptions thrown while disposing the dialog are caught and ignored, so they cannot
            ' end the handler.
            Try
                CommonControls.DisposeControls(Frm)
            Catch ex As Exception
            End Try
        End With

    End Sub
    ''' <summary>
    ''' User entry makes K and n editable and turns the regression button off. The rheological
    ''' option reverses both. Each handler returns when its button becomes unchecked.
    ''' </summary>
    Private Sub OPT_NSLConstantCalculation_User_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_NSLConstantCalculation_User.CheckedChanged

        If Not OPT_NSLConstantCalculation_User.Checked Then Exit Sub

        Common.EnableTextBox(TXT_ViscModelValue_K, True, False, True)
        Common.EnableTextBox(TXT_ViscModelValue_n, True, False, True)
        BTN_NSLConstantCalculation.Enabled = False

    End Sub
    Private Sub OPT_NSLConstantCalculation_Rheological_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_NSLConstantCalculation_Rheological.CheckedChanged

        If Not OPT_NSLConstantCalculation_Rheological.Checked Then Exit Sub

        Common.EnableTextBox(TXT_ViscModelValue_K, False, False, True)
        Common.EnableTextBox(TXT_ViscModelValue_n, False, False, True)
        BTN_NSLConstantCalculation.Enabled = True

    End Sub
    ''' <summary>
    ''' Clicking the column already sorted flips its order, and clicking a new column sorts it
    ''' ascending. For example, with column 2 ascending, a click on column 2 gives descending, and a
    ''' click on column 3 gives column 3 ascending.
    ''' </summary>
    Private Sub LVW_AvailableFluids_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles LVW_AvailableFluids.ColumnClick
        'toggle the sorting variable and the column
        If e.Column = lvwColumnSorter.Column Then
            ' Reverse the current sort direction for this column.
            If (lvwColumnSorter.SortOrder = SortOrder.Ascending) Then
                lvwColumnSorter.SortOrder = SortOrder.Descending
            Else
                lvwColumnSorter.SortOrder = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.Column = e.Column
            lvwColumnSorter.SortOrder = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        Me.LVW_AvailableFluids.Sort()
    End Sub
    ''' <summary>
    ''' All three entries share the value -1, so the handlers tell them apart by index. Index 2 is
    ''' the user specified entry.
    ''' </summary>
    Private Sub FillVsmCalcMethodCombo()
        Dim Combo As AFTComboBox = CMB_VSMCalcMethod
        Combo.BindStart()
        Combo.AFTListAdd("Nomograph - Equation Limited", -1)
        Combo.AFTListAdd("Equation Only", -1)
        Combo.AFTListAdd("User Specified", -1)
        Combo.BindEnd()
        Combo.SelectedIndex = 0
        Combo = Nothing
    End Sub
    ''' <summary>
    ''' Click and SelectedIndexChanged run the same steps. Only index 2 makes the Vsm value and its
    ''' units editable. Indexes 0 and 1 lock them.
    ''' </summary>
    Private Sub CMB_VSMCalcMethod_Click(sender As Object, e As EventArgs) Handles CMB_VSMCalcMethod.Click
        'These two methods do the same thing.

        If CMB_VSMCalcMethod.SelectedIndex = 2 Then
            Common.EnableTextBox(TXT_VsmValue, True, False, False)
            Common.ChangeTextBoxEditing(True, TXT_VsmValue)
            CMB_VsmUnits.Enabled = True
        Else
            Common.EnableTextBox(TXT_VsmValue, False, False, True)
            Common.ChangeTextBoxEditing(False, TXT_VsmValue)
            CMB_VsmUnits.Enabled = False
        End If
        ToggleHighlightTwice()
    End Sub
    Private Sub CMB_VSMCalcMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_VSMCalcMethod.SelectedIndexChanged
        If CMB_VSMCalcMethod.SelectedIndex = 2 Then
            Common.EnableTextBox(TXT_VsmValue, True, False, False)
            Common.ChangeTextBoxEditing(True, TXT_VsmValue)
            CMB_VsmUnits.Enabled = True
        Else
            Common.EnableTextBox(TXT_VsmValue, False, False, True)
            Common.ChangeTextBoxEditing(False, TXT_VsmValue)
            CMB_VsmUnits.Enabled = False
        End If
        ToggleHighlightTwice()
    End Sub
    Private Sub TXT_ViscModelValue_K_VisibleChanged(sender As Object, e As EventArgs) Handles TXT_ViscModelValue_K.VisibleChanged
    End Sub
    ''' <summary>
    ''' In the three ambient pressure options, the constant option enables ambient pressure only.
    ''' The sub-zero density option enables both pressure and density. The table option enables only
    ''' the table button.
    ''' </summary>
    Private Sub OPT_ConstantAtmPressure_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ConstantAmbientPressure.CheckedChanged
        LBL_AmbientPressure.Enabled = True
        TXT_AmbientPressure.Enabled = True
        CMB_AmbientPressureUnits.Enabled = True
        LBL_SubZeroDensity.Enabled = False
        TXT_SubZeroDensity.Enabled = False
        CMB_SubZeroDensityUnits.Enabled = False
        BTN_PAmbientTable.Enabled = False

    End Sub
    Private Sub OPT_SubZeroDensity_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_SubZeroDensity.CheckedChanged

        LBL_AmbientPressure.Enabled = True
        TXT_AmbientPressure.Enabled = True
        CMB_AmbientPressureUnits.Enabled = True
        LBL_SubZeroDensity.Enabled = True
        TXT_SubZeroDensity.Enabled = True
        CMB_SubZeroDensityUnits.Enabled = True
        BTN_PAmbientTable.Enabled = False

    End Sub
    Private Sub OPT_PAmbientTable_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_PAmbientTable.CheckedChanged
        LBL_AmbientPressure.Enabled = False
        TXT_AmbientPressure.Enabled = False
        CMB_AmbientPressureUnits.Enabled = False
        LBL_SubZeroDensity.Enabled = False
        TXT_SubZeroDensity.Enabled = False
        CMB_SubZeroDensityUnits.Enabled = False
        BTN_PAmbientTable.Enabled = True
    End Sub
    ''' <summary>
    ''' Equivalent length enables the ATKF check box, hides its warning, enables both non-Newtonian
    ''' frames and checks all four loss corrections.
    ''' </summary>
    Private Sub OPT_Fittings_EqLen_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Fittings_EqLen.CheckedChanged
        If Not OPT_Fittings_EqLen.Checked Then Exit Sub

        'X enable ATKF frame
        CHK_ATKFInTurbulent.Enabled = True
        TXT_ATKFWarning.Visible = False
        FRM_KNonNewtonian.Enabled = True
        FRM_NonNewtonianJctsApply.Enabled = True

        CHK_NonNewtonianCorrectionToLosses_PipeLosses.Checked = True
        CHK_NonNewtonianCorrectionToLosses_JctK.Checked = True
        CHK_NonNewtonianCorrectionToLosses_JctSpecial.Checked = True
        CHK_NonNewtonianCorrectionToLosses_JctPolynomial.Checked = True
    End Sub
    ''' <summary>
    ''' None disables the ATKF check box and both frames, shows the warning, and clears all four
    ''' corrections.
    ''' </summary>
    Private Sub OPT_Fittings_None_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Fittings_None.CheckedChanged
        If Not OPT_Fittings_None.Checked Then Exit Sub


        'X disable ATKF frame
        CHK_ATKFInTurbulent.Enabled = False
        TXT_ATKFWarning.Visible = True
        FRM_KNonNewtonian.Enabled = False
        FRM_NonNewtonianJctsApply.Enabled = False

        'overrides
        CHK_NonNewtonianCorrectionToLosses_PipeLosses.Checked = False
        CHK_NonNewtonianCorrectionToLosses_JctK.Checked = False
        CHK_NonNewtonianCorrectionToLosses_JctSpecial.Checked = False
        CHK_NonNewtonianCorrectionToLosses_JctPolynomial.Checked = False
    End Sub
    ''' <summary>
    ''' Friction ratio disables the ATKF check box and clears the corrections like None does, but it
    ''' leaves both non-Newtonian frames enabled.
    ''' </summary>
    Private Sub OPT_Fittings_FrictionRatio_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Fittings_FrictionRatio.CheckedChanged
        If Not OPT_Fittings_FrictionRatio.Checked Then Exit Sub

        'X disable ATKF frame
        CHK_ATKFInTurbulent.Enabled = False
        TXT_ATKFWarning.Visible = True
        FRM_KNonNewtonian.Enabled = True
        FRM_NonNewtonianJctsApply.Enabled = True

        CHK_NonNewtonianCorrectionToLosses_PipeLosses.Checked = False
        CHK_NonNewtonianCorrectionToLosses_JctK.Checked = False
        CHK_NonNewtonianCorrectionToLosses_JctSpecial.Checked = False
        CHK_NonNewtonianCorrectionToLosses_JctPolynomial.Checked = False
    End Sub
    ''' <summary>
    ''' The dialog edits the local ambient pressure table. Only OK copies the grid back through
    ''' XferGridRawData, so Cancel leaves mvarLocalPAmbientTable unchanged.
    ''' </summary>
    Private Sub BTN_PAmbientTable_Click(sender As Object, e As EventArgs) Handles BTN_PAmbientTable.Click
        Dim Frm As New GeneralTableForm
        Dim X As DialogResult

        Frm.ShowPAmbientTable(mvarLocalPAmbientTable)
        X = Frm.ShowDialog()
        If X = DialogResult.OK Then
            Frm.XferGridRawData(mvarLocalPAmbientTable, 1, -1)
        End If
    End Sub
    Private Sub BTN_ATKFInfo_Click(sender As Object, e As EventArgs) Handles BTN_ATKFInfo.Click
        Dialog.Get_Help(5005)
    End Sub
    ''' <summary>
    ''' Junction numbers 1 to 29 that are valid for the application are listed, except 11, 17, 18,
    ''' 19 and 28. Junction 9 gets a suffix. Each item's value is its junction number, which the
    ''' mask methods use as a bit position.
    ''' </summary>
    Private Sub LoadNonNewtonianJctsIntoList()
        Dim JctNum As Int32

        With LST_NonNewtonianJctApply
            .BindStart()
            For JctNum = 1 To 29
                If VERSION.IsJctTypeValidForApp(JctNum) Then
                    Select Case JctNum
                        Case 11, 17, 18, 19, 28
                            'skip these
                        Case 9
                            .RENVEVIAListAdd(JunctionTypeText(JctNum) & " (non-controlling)", JctNum)
                        Case Else
                            .RENVEVIAListAdd(JunctionTypeText(JctNum), JctNum)
                    End Select
                End If
            Next

            .BindEnd()
        End With

    End Sub
    ''' <summary>
    ''' Each item's value, its junction number, selects the bit tested in JctListValue. An item is
    ''' checked only when that bit is 1, so a mask of 0 unchecks every item.
    ''' </summary>
    Private Sub SelectNonNewtonianJcts(JctListValue As Int32)
        Dim ItemValue As Int32
        Dim ItemNum As Int32

        With LST_NonNewtonianJctApply
            For ItemNum = 0 To .Items.Count - 1
                ItemValue = .Items(ItemNum).Value
                If GetBit(ItemValue, JctListValue) = 1 Then
                    .SetItemChecked(ItemNum, True)
                Else
                    .SetItemChecked(ItemNum, False)
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' The mask starts at 0, and PutBit sets the bit for each checked item's junction number. This
    ''' is the inverse of SelectNonNewtonianJcts, and an empty selection returns 0.
    ''' </summary>
    Private Function ReturnSelectedNonNewtonianJcts() As Int32
        Dim JctList As Int32
        Dim ItemValue As Int32
        Dim ListNum As Int32

        Dim Mask As Int32

        JctList = 0
        With LST_NonNewtonianJctApply
            For ListNum = 0 To .Items.Count - 1
                If .GetItemChecked(ListNum) = True Then
                    Mask = 1
                    ItemValue = .Items(ListNum).Value
                    PutBit(Mask, ItemValue, JctList)
                    .Items(ListNum).Value = ItemValue

                End If
            Next
        End With
        ReturnSelectedNonNewtonianJcts = JctList
    End Function
    Private Sub BTN_NonNewtonianJctsAll_Click(sender As Object, e As EventArgs) Handles BTN_NonNewtonianJctsAll.Click
        Dim Index As Integer

        With LST_NonNewtonianJctApply
            For Index = 0 To .Items.Count - 1
                .SetItemChecked(Index, True)
            Next
        End With
    End Sub
    Private Sub BTN_NonNewtonianJctsNone_Click(sender As Object, e As EventArgs) Handles BTN_NonNewtonianJctsNone.Click
        Dim Index As Integer

        With LST_NonNewtonianJctApply
            For Index = 0 To .Items.Count - 1
                .SetItemChecked(Index, False)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Checking the equivalent length option raises its handler, which re-enables the frames. Then
    ''' ATKF is cleared, all four corrections are checked, and the default junction mask from
    ''' COMPDATA sets the list checks.
    ''' </summary>
    Private Sub BTN_NonNewtonianJctsAppDefault_Click(sender As Object, e As EventArgs) Handles BTN_NonNewtonianAppDefault.Click
        Dim JctList As Int32

        OPT_Fittings_EqLen.Checked = True
        CHK_ATKFInTurbulent.Checked = False

        CHK_NonNewtonianCorrectionToLosses_PipeLosses.Checked = True
        CHK_NonNewtonianCorrectionToLosses_JctK.Checked = True
        CHK_NonNewtonianCorrectionToLosses_JctSpecial.Checked = True
        CHK_NonNewtonianCorrectionToLosses_JctPolynomial.Checked = True

        JctList = COMPDATA.GetNonNewtonianJctApplyDefault
        SelectNonNewtonianJcts(JctList)
    End Sub
    Private Sub SystemPropertiesForm_Fathom_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
    End Sub

#End Region
#Region "Calculation and Load Updates"

    Private Sub CHK_SolidBulkModulusOverride_CheckedChanged(sender As Object, eventArgs As EventArgs) Handles CHK_SolidBulkModulusOverride.CheckedChanged

    End Sub
    ''' <summary>
    ''' Conversion happens only in simple slurry mode, when the pure fluid text is not empty, an
    ''' item is selected and Tag holds a known unit. Both the pure fluid and slurry bulk modulus
    ''' values are converted from the Tag unit to the newly shown unit. The slurry text is parsed
    ''' without its own empty test.
    ''' </summary>
    Private Sub CMB_SlurryBulkModulusUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_SlurryBulkModulusUnits.SelectedIndexChanged
        Dim Combo As AFTComboBox = CMB_SlurryBulkModulusUnits
        Dim FromUnit As String
        Dim InValue As Single

        'convert both values if not empty
        If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Then
            If Not String.IsNullOrEmpty(TXT_PureFluidBulkModulus.Text) And Combo.SelectedIndex >= 0 And UnitsExist(Combo.Tag) Then
                FromUnit = Combo.Tag
                InValue = CSingle(TXT_PureFluidBulkModulus.Text, False, False)
                InValue = ConvertPressure(InValue, FromUnit, Combo.Text, -1)
                TXT_PureFluidBulkModulus.Text = ToSTR(InValue)
                InValue = CSingle(TXT_SlurryBulkModulus.Text, False, False)
                InValue = ConvertPressure(InValue, FromUnit, Combo.Text, -1)
                TXT_SlurryBulkModulus.Text = ToSTR(InValue)
            End If
        End If
        ' Tag is updated even when nothing was converted, so the next unit change always converts
        ' from the unit that is showing now.
        Combo.Tag = Combo.Text

    End Sub

#End Region


End Class
