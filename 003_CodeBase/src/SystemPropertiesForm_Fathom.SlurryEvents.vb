' Handles the solid, slurry and fluid-property controls of the system properties form and keeps
' fluid names unique. Override check boxes switch a solid property between user entry and values
' reloaded through LoadSolidProperties. Unit combo boxes rescale the numbers already typed, using
' each combo's Tag to hold the previously selected units. Concentration-type, solid-name and
' concentration-unit changes call ClearProperties. The name helpers share NumFluidAlias with the
' parallel 1-based arrays TempCPFluidname and TempCPFluidnameAlias, and check names against
' SystemData's project fluids or the top-level nodes of TVW_ProjectFluids. Option Compare Text
' makes every string comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

#Region "Solid Property Event Handlers"
    ''' <summary>
    ''' Does nothing while LoadFlag is set, so check-state changes made during loading don't reload
    ''' values. The controls are toggled only when FRM_SolidProps is 2, but the highlight refresh
    ''' runs for any option value.
    ''' </summary>
    Private Sub CHK_SolidD50Override_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_SolidD50Override.CheckStateChanged
        If LoadFlag = True Then Exit Sub
        If Common.GetOption(FRM_SolidProps, -1) = 2 Then
            If CHK_SolidD50Override.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                EnableTextBox(TXT_SolidD50, False, False, False)
                ChangeTextBoxEditing(False, TXT_SolidD50)
                CMB_SolidD50Units.Enabled = False
                ' Reloads only the D50 entry, replacing whatever was typed while the override was
                ' on.
                LoadSolidProperties(solidsPropertyEnum.solidsPropertyD50)
            Else
                EnableTextBox(TXT_SolidD50, True, False, False)
                ChangeTextBoxEditing(True, TXT_SolidD50)
                CMB_SolidD50Units.Enabled = True
            End If
        End If
        ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the D50 handler, applied to D85 and its units combo.
    ''' </summary>
    Private Sub CHK_SolidD85Override_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_SolidD85Override.CheckStateChanged
        If LoadFlag = True Then Exit Sub
        If Common.GetOption(FRM_SolidProps, -1) = 2 Then
            If CHK_SolidD85Override.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                EnableTextBox(TXT_SolidD85, False, False, False)
                ChangeTextBoxEditing(False, TXT_SolidD85)
                CMB_SolidD85Units.Enabled = False
                LoadSolidProperties(solidsPropertyEnum.solidsPropertyD85)
            Else
                EnableTextBox(TXT_SolidD85, True, False, False)
                ChangeTextBoxEditing(True, TXT_SolidD85)
                CMB_SolidD85Units.Enabled = True
            End If
        End If
        ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the D50 handler, applied to density and its units combo.
    ''' </summary>
    Private Sub CHK_SolidDensityOverride_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_SolidDensityOverride.CheckStateChanged
        If LoadFlag = True Then Exit Sub
        If Common.GetOption(FRM_SolidProps, -1) = 2 Then
            If CHK_SolidDensityOverride.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                EnableTextBox(TXT_SolidDensity, False, False, False)
                ChangeTextBoxEditing(False, TXT_SolidDensity)
                CMB_SolidDensityUnits.Enabled = False
                LoadSolidProperties(solidsPropertyEnum.SolidsPropertyDensity)
            Else
                EnableTextBox(TXT_SolidDensity, True, False, False)
                ChangeTextBoxEditing(True, TXT_SolidDensity)
                CMB_SolidDensityUnits.Enabled = True
            End If
        End If
        ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Unlike the other overrides, the M exponent has no units combo; its entry mode is chosen by
    ''' two option buttons and a calculate button.
    ''' </summary>
    Private Sub CHK_SolidMOverride_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_SolidMOverride.CheckStateChanged
        If LoadFlag = True Then Exit Sub
        If Common.GetOption(FRM_SolidProps, -1) = 2 Then
            If CHK_SolidMOverride.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                EnableTextBox(TXT_SolidM, False, False, False)
                ChangeTextBoxEditing(False, TXT_SolidM)
                ' Unchecking clears and disables both entry-mode options, so neither stays
                ' selected while the value is reloaded.
                OPT_SolidMCalc_User.Checked = False
                OPT_SolidMCalc_User.Enabled = False
                OPT_SolidMCalc_Calculated.Checked = False
                OPT_SolidMCalc_Calculated.Enabled = False
                LoadSolidProperties(solidsPropertyEnum.solidsPropertyMExponent)
                ' The calculate button is disabled only here; the checked branch leaves its state
                ' unchanged.
                BTN_SlurryCalcM.Enabled = False
            Else
                If OPT_SlurryCalcMethod_Simplified.Checked Then         'The slurry viscosity will be calculated with the simplified method
                    ' Each option is cleared before the chosen one is set, so the final assignment
                    ' is always a real change and raises CheckedChanged even if that option was
                    ' already selected. With the simplified method only user entry is offered.
                    OPT_SolidMCalc_User.Checked = False
                    OPT_SolidMCalc_User.Enabled = True
                    OPT_SolidMCalc_Calculated.Checked = False
                    OPT_SolidMCalc_Calculated.Enabled = False
                    OPT_SolidMCalc_User.Checked = True
                Else                                                    'The slurry viscosity will be calculated with the advanced method
                    ' With the advanced method both options are enabled and Calculated is selected
                    ' by default.
                    OPT_SolidMCalc_User.Checked = False
                    OPT_SolidMCalc_User.Enabled = True
                    OPT_SolidMCalc_Calculated.Checked = False
                    OPT_SolidMCalc_Calculated.Enabled = True
                    OPT_SolidMCalc_Calculated.Checked = True
                End If
            End If
        End If
        ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' When checked, both K and Xi options are enabled but neither is selected, so the user must
    ''' pick one.
    ''' </summary>
    Private Sub CHK_SolidTermVelParamOverride_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_SolidTermVelParamOverride.CheckStateChanged
        If LoadFlag = True Then Exit Sub
        If Common.GetOption(FRM_SolidProps, -1) = 2 Then
            If CHK_SolidTermVelParamOverride.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                EnableTextBox(TXT_SolidTermVelParam, False, False, False)
                ChangeTextBoxEditing(False, TXT_SolidTermVelParam)
                OPT_TermVelParam_K.Checked = False
                OPT_TermVelParam_K.Enabled = False
                OPT_TermVelParam_Xi.Checked = False
                OPT_TermVelParam_Xi.Enabled = False
                LoadSolidProperties(solidsPropertyEnum.solidsPropertyVoVs)
            Else
                OPT_TermVelParam_K.Enabled = True
                OPT_TermVelParam_Xi.Enabled = True
                EnableTextBox(TXT_SolidTermVelParam, True, False, False)
                ChangeTextBoxEditing(True, TXT_SolidTermVelParam)
            End If
        End If
        ToggleHighlightTwice()
    End Sub
#End Region

#Region "Advanced Pure Fluid and Slurry Property Event Handlers"
    ''' <summary>
    ''' Applies without any FRM_SolidProps check. Unchecking also blanks the entered viscosity
    ''' instead of reloading a value.
    ''' </summary>
    Private Sub CHK_ViscosityOverrideAdv_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ViscosityOverrideAdv.CheckStateChanged
        If LoadFlag = True Then Exit Sub

        If CHK_ViscosityOverrideAdv.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            TXT_SlurryViscosityAdv.Text = ""
            EnableTextBox(TXT_SlurryViscosityAdv, False, False, False)
            ChangeTextBoxEditing(False, TXT_SlurryViscosityAdv)
        Else
            EnableTextBox(TXT_SlurryViscosityAdv, True, False, False)
            ChangeTextBoxEditing(True, TXT_SlurryViscosityAdv)
        End If
        ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' Tag holds the units that were selected before this change, so the typed value can be
    ''' rescaled from Tag to the new .Text.
    ''' </summary>
    Private Sub CMB_BulkModulusUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_BulkModulusUnits.SelectedIndexChanged
        Dim OldUnits As String
        Dim Value As Single
        With CMB_BulkModulusUnits
            ' These conditions use And, so all of them are evaluated. UnitsExist(.Tag) skips
            ' conversion when Tag does not hold recognised units yet, such as on the first
            ' selection, and an empty box is left alone.
            If GetFluidTypeFromForm > 0 And Not VB.Len(TXT_BulkModulus.Text) = 0 And .SelectedIndex >= 0 And UnitsExist(.Tag) Then
                OldUnits = CMB_BulkModulusUnits.Tag
                Value = CSingle(TXT_BulkModulus.Text, False, False)
                Value = ConvertPressure(Value, OldUnits, .Text, -1)
                TXT_BulkModulus.Text = ToSTR(Value)
            End If

            ' Runs only in advanced slurry mode. It must come before Tag is updated, because both
            ' boxes convert from the same old units.
            If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry AndAlso (GetFluidTypeFromForm > 0 And Not VB.Len(TXT_SlurryBulkModulusAdv.Text) = 0 And .SelectedIndex >= 0 And UnitsExist(.Tag)) Then
                OldUnits = .Tag
                Value = CSingle(TXT_SlurryBulkModulusAdv.Text, False, False)
                Value = ConvertPressure(Value, OldUnits, .Text, -1)
                TXT_SlurryBulkModulusAdv.Text = ToSTR(Value)
            End If

            ' Tag is updated last, so the next change converts from these units. Updating it
            ' earlier would make old and new units equal and skip the rescale.
            .Tag = .Text
        End With
    End Sub

    Private Sub CMB_SlurryConcType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SlurryConcType.SelectedIndexChanged
        If EXE_Mode = True Then
            ' In EXE_Mode any runtime error for the rest of this handler is ignored and execution
            ' continues with the next statement.
            On Error Resume Next
        End If

        If CMB_SlurryConcType.SelectedIndex >= 0 Then
            ' The selected item's Value is cast to the concentration-type enum. No combo text is
            ' compared, so the branch depends only on the item values.
            Select Case CType(CMB_SlurryConcType.SelectedItem.Value, CFluid.conctypeEnum)
                Case CFluid.conctypeEnum.conctypeMassFraction, CFluid.conctypeEnum.conctypeVolFraction
                    EnableComboBox(CMB_SolidConcentrationUnits, True, False)
                    Load_Percent_Units(CMB_SolidConcentrationUnits, False)
                Case CFluid.conctypeEnum.conctypeGramsPerLiter
                    EnableComboBox(CMB_SolidConcentrationUnits, True, False)
                    With CMB_SolidConcentrationUnits
                        ' The list is rebuilt between BindStart and BindEnd with a single entry,
                        ' which is then selected.
                        .BindStart()
                        .AFTListAdd("gram/liter", 0)
                        .BindEnd()
                        .AFTListSetSelectedItem("gram/liter")
                    End With
                Case CFluid.conctypeEnum.conctypeSolidsRatio
                    ' Binding with nothing added leaves the units list empty, and the combo is
                    ' then disabled.
                    CMB_SolidConcentrationUnits.BindStart()
                    CMB_SolidConcentrationUnits.BindEnd()
                    EnableComboBox(CMB_SolidConcentrationUnits, False, True)
            End Select
        End If

        ' Runs even when nothing is selected, so any concentration-type change discards the loaded
        ' properties.
        ClearProperties()
    End Sub

    Private Sub CMB_SlurryDensityUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SlurryDensityUnits.SelectedIndexChanged
        Dim set_Renamed As String
        With CMB_SlurryDensityUnits
            ' Only in simple slurry mode, where the pure-fluid and slurry densities share this
            ' units combo.
            If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry AndAlso (Not VB.Len(TXT_PureFluidDensity.Text) = 0 And .SelectedIndex >= 0 And UnitsExist(.Tag) = True) Then
                set_Renamed = .Tag
                ' The value is scaled by the old unit's factor over the new unit's factor. For
                ' example, with factors 2 for the old units and 0.5 for the new, 10 becomes 10 × 2
                ' / 0.5 = 40.
                TXT_PureFluidDensity.Text = ToSTR(CSingle(TXT_PureFluidDensity.Text, False, False) * Convert_To_lbm_ft3(set_Renamed) / Convert_To_lbm_ft3(CMB_SlurryDensityUnits.Text))
                TXT_SlurryDensity.Text = ToSTR(CSingle(TXT_SlurryDensity.Text, False, False) * Convert_To_lbm_ft3(set_Renamed) / Convert_To_lbm_ft3(CMB_SlurryDensityUnits.Text))
            End If
            .Tag = .Text
        End With
    End Sub

    Private Sub CMB_SlurryViscosityUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SlurryViscosityUnits.SelectedIndexChanged
        Dim set_Renamed As String
        With CMB_SlurryViscosityUnits
            ' Same rescaling as the density handler, using the viscosity factor
            ' Convert_To_lbm_p_sec_ft for both pure-fluid and slurry values.
            If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry AndAlso (Not VB.Len(TXT_PureFluidViscosity.Text) = 0 And .SelectedIndex >= 0 And UnitsExist(.Tag) = True) Then
                set_Renamed = .Tag
                TXT_PureFluidViscosity.Text = ToSTR(CSingle(TXT_PureFluidViscosity.Text, False, False) * Convert_To_lbm_p_sec_ft(set_Renamed) / Convert_To_lbm_p_sec_ft(CMB_SlurryViscosityUnits.Text))
                TXT_SlurryViscosity.Text = ToSTR(CSingle(TXT_SlurryViscosity.Text, False, False) * Convert_To_lbm_p_sec_ft(set_Renamed) / Convert_To_lbm_p_sec_ft(CMB_SlurryViscosityUnits.Text))
            End If
            .Tag = .Text
        End With
    End Sub

    Private Sub CMB_SlurryVPUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SlurryVPUnits.SelectedIndexChanged
        Dim OldUnits As String
        Dim Value As Single
        With CMB_SlurryVPUnits
            ' In simple slurry mode, both vapour-pressure boxes are converted through
            ' ConvertPressure from the old Tag units to the newly selected units.
            If FormDisplayMode = formmodeEnum.formmodeSimpleSlurry AndAlso (Not VB.Len(TXT_PureFluidVP.Text) = 0 And .SelectedIndex >= 0 And UnitsExist(.Tag)) Then
                OldUnits = .Tag
                Value = CSingle(TXT_PureFluidVP.Text, False, False)
                Value = ConvertPressure(Value, OldUnits, .Text, -1)
                TXT_PureFluidVP.Text = ToSTR(Value)

                Value = CSingle(TXT_SlurryVP.Text, False, False)
                Value = ConvertPressure(Value, OldUnits, .Text, -1)
                TXT_SlurryVP.Text = ToSTR(Value)
            End If
            .Tag = .Text
        End With
    End Sub
#End Region

#Region "Solid Property Event Handlers"
    Private Sub CMB_SolidName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SolidName.SelectedIndexChanged
        ' Changing the solid discards the current properties and any overrides before loading the
        ' new solid's values.
        ClearProperties()
        ClearOverrides()
        ' Resets the remembered D50/D85 units before reloading.
        TempD50D85Units = "None"
        ' Passes -1 instead of a single solidsPropertyEnum member, unlike the override handlers,
        ' which reload one property.
        LoadSolidProperties(-1)
    End Sub
#End Region


    ''' <summary>
    ''' This private subroutine toggles the highlighting of the currently controls in
    ''' the form twice. This causes the highlighting of the control to workaround an
    ''' issue where highlighting the first time clears and then highlighting again turns
    ''' the highlighting back on
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ToggleHighlightTwice()
        ' Calls the form's KeyDown handler directly with F2, so it runs whatever control has focus
        ' and whether or not KeyPreview is set.
        SystemPropertiesForm_Fathom_KeyDown(Me, New KeyEventArgs(Keys.F2))
        SystemPropertiesForm_Fathom_KeyDown(Me, New KeyEventArgs(Keys.F2))
    End Sub

    Private Sub CMB_SolidConcentrationUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SolidConcentrationUnits.SelectedIndexChanged
        ' This combo's units are not converted like the others; any change discards the loaded
        ' properties instead.
        ClearProperties()
    End Sub

    Private Sub CMB_SpecificHeatUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SpecificHeatUnits.SelectedIndexChanged
        Dim OldUnits As String
        Dim Value As Single
        With CMB_SpecificHeatUnits
            If GetFluidTypeFromForm > 0 And Not VB.Len(TXT_SpecificHeat.Text) = 0 And .SelectedIndex >= 0 And UnitsExist(.Tag) Then
                OldUnits = .Tag
                Value = CSingle(TXT_SpecificHeat.Text, False, False)
                ' Same factor-ratio rescaling as density, using Convert_To_Btu_p_lbm_R; the
                ' advanced slurry box below is converted from the same old Tag.
                Value = Value * Convert_To_Btu_p_lbm_R(OldUnits) / Convert_To_Btu_p_lbm_R(.Text)
                TXT_SpecificHeat.Text = ToSTR(Value)
            End If

            If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry AndAlso (GetFluidTypeFromForm > 0 And Not VB.Len(TXT_SlurrySpecificHeatAdv.Text) = 0 And .SelectedIndex >= 0 And UnitsExist(.Tag)) Then
                OldUnits = .Tag
                Value = CSingle(TXT_SlurrySpecificHeatAdv.Text, False, False)
                Value = Value * Convert_To_Btu_p_lbm_R(OldUnits) / Convert_To_Btu_p_lbm_R(.Text)
                TXT_SlurrySpecificHeatAdv.Text = ToSTR(Value)
            End If

            .Tag = .Text
        End With
    End Sub

    Private Sub CMB_ThermalConductivityUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ThermalConductivityUnits.SelectedIndexChanged
        Dim OldUnits As String
        Dim Value As Single
        With CMB_ThermalConductivityUnits
            If GetFluidTypeFromForm > 0 And Not VB.Len(TXT_ThermalConductivity.Text) = 0 And .SelectedIndex >= 0 And UnitsExist(.Tag) Then
                OldUnits = .Tag
                Value = CSingle(TXT_ThermalConductivity.Text, False, False)
                ' Rescales with Convert_To_Btu_p_hr_ft_R in the same way; Tag is updated only
                ' after both boxes are converted.
                Value = Value * Convert_To_Btu_p_hr_ft_R(OldUnits) / Convert_To_Btu_p_hr_ft_R(.Text)
                TXT_ThermalConductivity.Text = ToSTR(Value)
            End If

            If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry AndAlso (GetFluidTypeFromForm > 0 And Not VB.Len(TXT_SlurryThermCondAdv.Text) = 0 And .SelectedIndex >= 0 And UnitsExist(.Tag)) Then
                OldUnits = .Tag
                Value = CSingle(TXT_SlurryThermCondAdv.Text, False, False)
                Value = Value * Convert_To_Btu_p_hr_ft_R(OldUnits) / Convert_To_Btu_p_hr_ft_R(.Text)
                TXT_SlurryThermCondAdv.Text = ToSTR(Value)
            End If

            .Tag = .Text
        End With
    End Sub

    ''' <summary>
    ''' Appends a name to the alias table, with the count incremented first so entries occupy
    ''' indexes 1 to NumFluidAlias and index 0 is unused.
    ''' </summary>
    Friend Sub AddNewAlias(ByRef FluidName As String)
        NumFluidAlias = NumFluidAlias + 1
        ' ReDim Preserve grows both arrays by one and keeps existing entries, so the two arrays
        ' stay the same length.
        ReDim Preserve TempCPFluidname(NumFluidAlias)
        ReDim Preserve TempCPFluidnameAlias(NumFluidAlias)
        TempCPFluidname(NumFluidAlias) = FluidName
        ' The new alias starts equal to the full name, so GetAliasName returns the name unchanged
        ' until the alias entry is replaced.
        TempCPFluidnameAlias(NumFluidAlias) = TempCPFluidname(NumFluidAlias)
    End Sub

    Friend Function FluidAlreadyInProject(ByRef FluidName As String) As Boolean
        Dim i As Integer
        Dim Node As System.Windows.Forms.TreeNode
        Dim NewFluid As CFluid
        FluidAlreadyInProject = False
        ' For FRM_Constant values up to 3, names are checked against SystemData's project fluids;
        ' otherwise they are checked against the tree's top-level nodes.
        If Common.GetOption(FRM_Constant, -1) <= 3 Then
            For i = 1 To SystemData.NumberOfProjectFluids
                NewFluid = SystemData.ProjectFluid(i)
                ' Only project fluids with at least one mixture component are compared, so a pure
                ' fluid with the same name does not count as a duplicate here.
                If NewFluid.CPNumFluidsInMixture > 0 Then
                    If NewFluid.FluidName = FluidName Then
                        FluidAlreadyInProject = True
                        Exit For
                    End If
                End If
            Next i
        Else
            For Each Node In TVW_ProjectFluids.Nodes
                If Node.Parent Is Nothing Then 'If this is a top level node
                    Dim FluidNodeName As String
                    ' Pure-fluid node text goes through RemoveEndParentheticalString before
                    ' comparing, while slurry node text is compared as shown.
                    If SysPropFluidType(Node.Tag) = 1 Then 'If it is a pure fluid
                        FluidNodeName = RemoveEndParentheticalString(Node.Text)
                    Else 'If it is a slurry
                        FluidNodeName = Node.Text
                    End If

                    If FluidNodeName = FluidName Then
                        FluidAlreadyInProject = True
                        Exit For
                    End If
                End If
            Next Node
        End If
    End Function

    Private Function FluidAvailable(ByRef FluidName As String) As Boolean
        ' An empty name or "None" counts as available without looking at the tree; because of
        ' Option Compare Text, "none" also matches.
        If VB.Len(FluidName) = 0 Or FluidName = "None" Then
            FluidAvailable = True
            Exit Function
        Else
            FluidAvailable = False
        End If

        Dim Node As System.Windows.Forms.TreeNode
        Dim AvailableName As String
        If Not EmptyString(FluidName) And TVW_ProjectFluids.Nodes.Count > 0 Then
            For Each Node In TVW_ProjectFluids.Nodes
                If GetFluidTypeFromForm = 2 Then
                    AvailableName = Node.Text
                Else
                    AvailableName = Node.Text
                End If

                ' Only top-level nodes are matched, so a child node with the same text does not
                ' make the name available.
                If FluidName = AvailableName And Node.Parent Is Nothing Then
                    FluidAvailable = True
                    Exit For
                End If
            Next Node
        End If
    End Function

    Private Function GetAliasName(ByRef FullFluidName As String) As String
        Dim i As Integer
        Dim NameDefined As Boolean
        NameDefined = False
        ' Performs a linear search of the 1-based alias table; when NumFluidAlias is 0 the loop
        ' does not run and the full name is returned.
        For i = 1 To NumFluidAlias
            If TempCPFluidname(i) = FullFluidName Then
                NameDefined = True
                Exit For
            End If
        Next i
        If NameDefined Then
            ' Exit For leaves i at the matching index, so the alias is read from the same position
            ' as the found name.
            GetAliasName = TempCPFluidnameAlias(i)
        Else
            GetAliasName = FullFluidName
        End If
    End Function

    Private Function GetNewMixtureDefaultName() As String
        Dim DefaultName As String
        Dim MixtureNumber As Integer
        DefaultName = "New Mixture "
        MixtureNumber = 1
        ' Tries "New Mixture 1", then 2 and so on. If mixtures 1 and 2 already exist, the loop
        ' stops at 3 and "New Mixture 3" is returned.
        Do While FluidAlreadyInProject(DefaultName & ToSTR(MixtureNumber))
            MixtureNumber = MixtureNumber + 1
        Loop
        GetNewMixtureDefaultName = DefaultName & ToSTR(MixtureNumber)
    End Function
End Class
