' Manages the fluid list, unit changes and keyboard shortcuts on the system properties form.
' Removing a fluid asks for confirmation, then resets which buttons and property frames are
' enabled. Each density, vapor pressure and viscosity unit combo keeps its previous unit in its
' own Tag, so a change of unit can rescale the number already typed; the Tag is then overwritten
' with the new unit. F2, and a double-click on the form, recolours input fields according to the
' fluid type and slurry options. Option Compare Text makes the string equality tests in this class
' ignore case.
Option Compare Text

Partial Friend Class SystemPropertiesForm_Fathom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts activations. Only the first activation (ActivationCount = 0) moves focus to the starting input.
    ''' </summary>
    Dim ActivationCount As Integer

	''' <summary>
	''' Declared WithEvents so its events can be bound with Handles; in this class only its Checked
	''' state is read, to pick the third export branch of dbgPrintAllFluids.
	''' </summary>
	Public WithEvents OPT_Database_AFTStandard As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Searches the 1-based parallel arrays TempCPFluidname and TempCPFluidnameAlias for
    ''' FullFluidName, comparing without regard to case. It removes the match by moving the last
    ''' entry into its slot, so the order of the remaining entries is not kept. Example: with
    ''' NumFluidAlias = 3 and a match at 1, entry 3 is copied into slot 1, the count becomes 2 and
    ''' both arrays are cut to upper bound 2. FullFluidName is passed ByRef but never changed.
    ''' </summary>
    Private Sub RemoveAlias(ByRef FullFluidName As String)

        Dim i As Integer
        Dim Found As Boolean
        Dim SearchString As String
        Found = False

        ' When NumFluidAlias is 0 the loop body never runs, Found stays False and the Sub leaves
        ' unchanged.
        For i = 1 To NumFluidAlias
            SearchString = TempCPFluidname(i)
            If SearchString = FullFluidName Then
                Found = True
                Exit For
            End If
        Next i

        ' The guard matters because after a full loop without a match, i is NumFluidAlias + 1 and
        ' must not be used as an index.
        If Found = False Then Exit Sub

        'remove entry i
        TempCPFluidname(i) = TempCPFluidname(NumFluidAlias)
        ' Both arrays get the same move so that a name and its alias stay at the same index. When
        ' the match is already the last entry, these assignments copy it onto itself.
        TempCPFluidnameAlias(i) = TempCPFluidnameAlias(NumFluidAlias)

        ' Remove the last element of the array
        NumFluidAlias = NumFluidAlias - 1
        ' An emptied list leaves both arrays as Nothing rather than zero-length, so callers must
        ' test NumFluidAlias before indexing.
        If NumFluidAlias > 0 Then
            ReDim Preserve TempCPFluidname(NumFluidAlias)
            ReDim Preserve TempCPFluidnameAlias(NumFluidAlias)
        Else
            TempCPFluidname = Nothing
            TempCPFluidnameAlias = Nothing
        End If

    End Sub

	''' <summary>
	''' Restores the alias text box to the default name held in its Tag and passes that name with
	''' the restored text to SetAliasName. Does nothing while the box is disabled.
	''' </summary>
	Private Sub BTN_ResetAlias_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ResetAlias.Click

		With TXT_Alias
			If .Enabled = False Then Exit Sub
            .Text = .Tag
            SetAliasName(.Tag, .Text)
        End With

	End Sub

	''' <summary>
	''' Needs a selected tree node and a Yes answer before it calls RemoveFluid. It then resets the
	''' buttons and property frames as if nothing were selected.
	''' </summary>
	Private Sub BTN_Remove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Remove.Click

		Dim result As System.Windows.Forms.DialogResult
        Dim Prompt As String

        If Me.TVW_ProjectFluids.SelectedNode Is Nothing Then
            Prompt = "No fluid is selected. Cannot remove."
            ShowMessage(Prompt, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub

        End If

        ' In EXE_Mode, runtime errors in the rest of this handler are skipped rather than raised.
        If EXE_Mode Then On Error Resume Next

        ' The confirmation wording depends on whether the form is editing a pipe, a group or the
        ' whole model.
        Select Case mvarFormUsageType
            Case formusageEnum.formusagePipeProperties
                Prompt = "Delete " & Me.TVW_ProjectFluids.SelectedNode.Text & " from pipe?"
            Case formusageEnum.formusageGroupProperties
                Prompt = "Delete " & Me.TVW_ProjectFluids.SelectedNode.Text & " from group?"
            Case formusageEnum.formusageSystemProperties
                Prompt = "Delete " & Me.TVW_ProjectFluids.SelectedNode.Text & " from model?"
        End Select


        ' Button2 (No) is the default, so pressing Enter does not delete the fluid.
        result = ShowMessage(Prompt, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button2, Nothing)
        If result = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        RemoveFluid()

        ' Create Mixture becomes available only once the tree is empty and the fluid type is 2 or
        ' 6. Because And/Or do not short-circuit, GetFluidTypeFromForm is called twice.
        If Me.TVW_ProjectFluids.Nodes.Count = 0 And (GetFluidTypeFromForm() = 2 Or _
                                                     GetFluidTypeFromForm() = 6) Then
            Me.BTN_CreateMixture.Enabled = True
        Else
            Me.BTN_CreateMixture.Enabled = False

        End If
        Me.BTN_Remove.Enabled = False
        Me.BTN_AddToDatabase.Enabled = False

        ' Add is re-enabled only for fluid types 1, 2 and 5; for any other type its state is left
        ' as it was.
        Select Case GetFluidTypeFromForm()
            Case 1, 2, 5
                Me.BTN_Add.Enabled = True
        End Select

		' With no fluid now selected, the constant-properties frame is disabled and its data
		' fields are cleared.
		EnableControlsInContainer(Me, Me.FRM_Constant, False, False, True) 'Disabled Props Frame
        DisablePropertyDataFields()

        ' When EnableJalbeliaFeatures is set, the FRM_BayerLiquor frame is also disabled and the
        ' solid source resets to the no-solids option.
        If EnableJalbeliaFeatures Then
            EnableControlsInContainer(Me, Me.FRM_BayerLiquor, False, False, True)
            OPT_SolidSource_NoSolids.Checked = True
        End If

	End Sub

	''' <summary>
	''' Shows the cmData menu under the clicked button, with its top at the button's height. The
	''' mSlurryData item is hidden in normal display mode and shown in every slurry mode. The CType
	''' cast fails if the sender is not a Button.
	''' </summary>
	Private Sub BTN_SameAsParent_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click

        If FormDisplayMode = formmodeEnum.formmodeNormal Then
            mSlurryData.Visible = False
        Else
            mSlurryData.Visible = True
		End If
		cmData.Show(Sender, 0, CType(Sender, System.Windows.Forms.Button).Height)

	End Sub

	''' <summary>
	''' Tag holds the unit that was selected before this change. The value is rescaled through the
	''' lbm/ft3 factors as new = old * factor(old) / factor(new). Example: factors of 2 for the old
	''' unit and 4 for the new one turn 10 into 5.
	''' </summary>
	Private Sub CMB_DensityUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_DensityUnits.SelectedIndexChanged

		Dim NewValue, OldValue As Single
		Dim OldUnits As String

		With CMB_DensityUnits

            ' Conversion is skipped for fluid type 0, for an empty box, for no selection, and when
            ' Tag is not a known unit, as happens before any unit has been stored. In those cases
            ' the number is kept and only the unit label changes.
            If GetFluidTypeFromForm() > 0 And TXT_Density.Text <> "" And .SelectedIndex >= 0 And UnitsExist(.Tag) Then
                OldUnits = .Tag
                OldValue = CSingle(TXT_Density.Text, False, False)
                NewValue = OldValue * Convert_To_lbm_ft3(OldUnits) / Convert_To_lbm_ft3(.Text)
                TXT_Density.Text = ToSTR(NewValue)

            End If
            ' In advanced slurry mode the slurry density box shares this combo and is rescaled
            ' with the same old and new units.
            If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then
                If GetFluidTypeFromForm() > 0 And TXT_SlurryDensityAdv.Text <> "" And .SelectedIndex >= 0 And UnitsExist(.Tag) Then
                    OldUnits = .Tag
                    OldValue = CSingle(TXT_SlurryDensityAdv.Text, False, False)
                    NewValue = OldValue * Convert_To_lbm_ft3(OldUnits) / Convert_To_lbm_ft3(.Text)
                    TXT_SlurryDensityAdv.Text = ToSTR(NewValue)

                End If
			End If
			' Tag is updated even when no conversion ran, so the next change always converts from
			' the unit now shown.
			.Tag = .Text
		End With
    End Sub

    ''' <summary>
    ''' Instead of converting here, the handler reruns the pressure box's Leave handler, and only
    ''' when that box has text (a nonzero Len counts as True).
    ''' </summary>
    Private Sub CMB_PressureUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_PressureUnits.SelectedIndexChanged

        If Len(TXT_Pressure.Text) Then
            TXT_Pressure_Leave(TXT_Pressure, New System.EventArgs())
        End If

    End Sub

    ''' <summary>
    ''' Calculated properties are cleared first, then the temperature Leave handler runs, even when
    ''' the box is empty.
    ''' </summary>
    Private Sub CMB_TemperatureUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_TemperatureUnits.SelectedIndexChanged
        ClearProperties()
        TXT_Temperature_Leave(TXT_Temperature, New System.EventArgs())
    End Sub

	''' <summary>
	''' Uses the same Tag old-unit pattern as the density combo. The value goes through
	''' ConvertPressure rather than a factor ratio, because pressure conversion is not a plain
	''' multiply in this code.
	''' </summary>
	Private Sub CMB_VaporPressureUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_VaporPressureUnits.SelectedIndexChanged

		Dim NewValue, OldValue As Single
		Dim OldUnits As String

		With CMB_VaporPressureUnits
            If GetFluidTypeFromForm() > 0 And TXT_VaporPressure.Text <> "" And .SelectedIndex >= 0 And UnitsExist(.Tag) Then
                OldUnits = .Tag
                OldValue = CSingle(TXT_VaporPressure.Text, False, False)
                NewValue = ConvertPressure(OldValue, OldUnits, .Text, -1)
                TXT_VaporPressure.Text = ToSTR(NewValue)
            End If

            If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then

                If GetFluidTypeFromForm() > 0 And TXT_SlurryVaporPressureAdv.Text <> "" And .SelectedIndex >= 0 And UnitsExist(.Tag) Then
                    OldUnits = .Tag
                    OldValue = CSingle(TXT_SlurryVaporPressureAdv.Text, False, False)
                    NewValue = ConvertPressure(OldValue, OldUnits, .Text, -1)
                    TXT_SlurryVaporPressureAdv.Text = ToSTR(NewValue)
                End If
            End If
			.Tag = .Text
		End With

	End Sub

	''' <summary>
	''' Uses the same Tag old-unit and ratio pattern as the density combo, with
	''' Convert_To_lbm_p_sec_ft as the factor, and also rescales the advanced slurry viscosity box.
	''' </summary>
	Private Sub CMB_ViscosityUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ViscosityUnits.SelectedIndexChanged

		Dim NewValue, OldValue As Single
		Dim OldUnits As String

		With CMB_ViscosityUnits
            If GetFluidTypeFromForm() > 0 And TXT_Viscosity.Text <> "" And .SelectedIndex >= 0 And UnitsExist(.Tag) Then
                OldUnits = .Tag
                OldValue = CSingle(TXT_Viscosity.Text, False, False)
                NewValue = OldValue * Convert_To_lbm_p_sec_ft(OldUnits) / Convert_To_lbm_p_sec_ft(.Text)
                TXT_Viscosity.Text = ToSTR(NewValue)
            End If

            If FormDisplayMode = formmodeEnum.formmodeAdvancedSlurry Then

                If GetFluidTypeFromForm() > 0 And TXT_SlurryViscosityAdv.Text <> "" And .SelectedIndex >= 0 And UnitsExist(.Tag) Then
                    OldUnits = .Tag
                    OldValue = CSingle(TXT_SlurryViscosityAdv.Text, False, False)
                    NewValue = OldValue * Convert_To_lbm_p_sec_ft(OldUnits) / Convert_To_lbm_p_sec_ft(.Text)
                    TXT_SlurryViscosityAdv.Text = ToSTR(NewValue)
                End If
            End If
			.Tag = .Text
		End With
	End Sub

	''' <summary>
	''' On the first activation, focus goes to density for type 0, temperature for type 1, and
	''' pressure for types 2, 3, 4, 6 and 7. Type 5 gets no focus. The counter rises even when no
	''' box was focusable, so later activations never move focus.
	''' </summary>
	Private Sub SystemPropertiesForm_Fathom_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        If ActivationCount = 0 Then
            Select Case GetFluidTypeFromForm()
                Case 0
                    With TXT_Density
                        If .Enabled And .Visible Then
                            .Focus()
                        End If
                    End With
                Case 1
                    With TXT_Temperature
                        If .Enabled And .Visible Then
                            .Focus()
                        End If
                    End With
                Case 2, 3, 4, 6, 7
                    With TXT_Pressure
                        If .Enabled And .Visible Then
                            .Focus()
                        End If
                    End With
            End Select
            ActivationCount = ActivationCount + 1
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+K is ignored. F2 turns highlighting on in FORMMDI and recolours the input fields. F1
    ''' opens help, and F3 dumps the fluid list, but only when EXE_Mode is False.
    ''' </summary>
    Private Sub SystemPropertiesForm_Fathom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Dim BackColour, HighLightColor As System.Drawing.Color
        Dim slurryCalcMethod As slurrycalcEnum

        If eventArgs.Modifiers = Keys.Control And KeyCode = System.Windows.Forms.Keys.K Then
            Exit Sub

        End If

        If KeyCode = System.Windows.Forms.Keys.F2 Then
            FORMMDI.MNU_OptionsHighlight(True)

            ' The ambient pressure box's colour is taken as the normal field colour. When
            ' highlighting is off, the highlight colour equals it, so F2 changes nothing visible
            ' in those fields.
            BackColour = TXT_AmbientPressure.BackColor
            If ParameterData.Highlight Then
                HighLightColor = GetHighlightColor()
            Else
                HighLightColor = BackColour
            End If

            ' Fluid property fields are recoloured only when the tree holds fluids or the form is
            ' in simple slurry mode.
            If Me.TVW_ProjectFluids.Nodes.Count > 0 Or FormDisplayMode = formmodeEnum.formmodeSimpleSlurry Then

                Select Case GetFluidTypeFromForm()

                    ' For types 1 to 5 the calculated property boxes take the form's colour.
                    ' Viscosity boxes are highlighted only when their override box is checked. For
                    ' type 0, density, viscosity and bulk modulus are highlighted as inputs.
                    Case 1, 2, 3, 4, 5
                        TXT_Density.BackColor = Me.BackColor
                        TXT_Viscosity.BackColor = Me.BackColor
                        TXT_BulkModulus.BackColor = Me.BackColor
                        TXT_VaporPressure.BackColor = Me.BackColor
                        TXT_SlurryDensityAdv.BackColor = Me.BackColor
                        If CHK_ViscosityOverrideAdv.CheckState = System.Windows.Forms.CheckState.Checked Then
                            TXT_SlurryViscosityAdv.BackColor = HighLightColor
                        Else
                            TXT_SlurryViscosityAdv.BackColor = Me.BackColor
                        End If
                        TXT_SlurryVaporPressureAdv.BackColor = Me.BackColor
                        TXT_SlurryBulkModulusAdv.BackColor = Me.BackColor
                        TXT_PureFluidDensity.BackColor = Me.BackColor
                        TXT_PureFluidViscosity.BackColor = Me.BackColor
                        TXT_PureFluidVP.BackColor = Me.BackColor
                        TXT_PureFluidBulkModulus.BackColor = Me.BackColor
                        TXT_SlurryDensity.BackColor = Me.BackColor
                        If CHK_SlurryViscosityOverride.CheckState = System.Windows.Forms.CheckState.Checked Then
                            TXT_SlurryViscosity.BackColor = HighLightColor
                        Else
                            TXT_SlurryViscosity.BackColor = Me.BackColor
                        End If
                        TXT_SlurryVP.BackColor = Me.BackColor
                        TXT_SlurryBulkModulus.BackColor = Me.BackColor

                    Case 0
                        TXT_Density.BackColor = HighLightColor
                        TXT_Viscosity.BackColor = HighLightColor
                        TXT_BulkModulus.BackColor = HighLightColor
                        TXT_VaporPressure.BackColor = BackColour

                End Select
                ' Type 1 highlights temperature only, while types 2, 3, 4, 6 and 7 highlight both
                ' temperature and pressure. Types 0 and 5 leave both boxes as they are.
                Select Case GetFluidTypeFromForm()
                    Case 1
                        TXT_Temperature.BackColor = HighLightColor
                        ' The unqualified BackColor is the form's own colour, not the local
                        ' BackColour.
                        TXT_Pressure.BackColor = BackColor

                    Case 2, 3, 4, 6, 7
                        TXT_Temperature.BackColor = HighLightColor
                        TXT_Pressure.BackColor = HighLightColor

                End Select

            End If

            ' In settling slurry mode the solid property option picks the fields. Option 0
            ' highlights temperature only, option 1 highlights the solid inputs, and option 2
            ' highlights only the fields whose override box is checked. The calculation method
            ' then adds or drops fields: Minimal drops M and D50 and adds Mus, while Detailed adds
            ' the terminal velocity parameter and D85.
            If IsSettlingSlurryMode() Then
                slurryCalcMethod = GetOption(Me.FRM_CalcMethod, -1)

                Select Case GetOption(FRM_SolidProps, -1)

                    Case 0
                        TXT_SimpleTemperature.BackColor = HighLightColor

                    Case 1

                        TXT_SimpleTemperature.BackColor = HighLightColor
                        TXT_SolidDensity.BackColor = HighLightColor
                        If OPT_SolidMCalc_User.Checked And slurryCalcMethod <> slurrycalcEnum.slurrycalcMinimal Then
                            TXT_SolidM.BackColor = HighLightColor
                        End If
                        If slurryCalcMethod = slurrycalcEnum.slurrycalcDetailed Then
                            TXT_SolidTermVelParam.BackColor = HighLightColor
                            If OPT_SolidMCalc_Calculated.Checked Then TXT_SolidD85.BackColor = HighLightColor
                        End If
                        If slurryCalcMethod <> slurrycalcEnum.slurrycalcMinimal Then
                            TXT_SolidD50.BackColor = HighLightColor
                        End If
                        TXT_SolidBulkModulus.BackColor = HighLightColor
                        TXT_SolidAmount.BackColor = HighLightColor
                        ' The VSM value box is an input only when the VSM method combo is at index
                        ' 2.
                        If CMB_VSMCalcMethod.SelectedIndex = 2 Then TXT_VsmValue.BackColor = HighLightColor
                        If slurryCalcMethod = slurrycalcEnum.slurrycalcMinimal Then
                            TXT_Mus.BackColor = HighLightColor
                        End If

                    Case 2

                        TXT_SimpleTemperature.BackColor = HighLightColor
                        If CHK_SolidDensityOverride.CheckState = System.Windows.Forms.CheckState.Checked Then
                            TXT_SolidDensity.BackColor = HighLightColor
                        End If
                        ' M counts as an input only when it is overridden, entered by the user,
                        ' and the calculation method is not Minimal.
                        If CHK_SolidMOverride.CheckState = System.Windows.Forms.CheckState.Checked And OPT_SolidMCalc_User.Checked And slurryCalcMethod <> slurrycalcEnum.slurrycalcMinimal Then
                            TXT_SolidM.BackColor = HighLightColor
                        End If
                        If slurryCalcMethod = slurrycalcEnum.slurrycalcDetailed Then
                            If CHK_SolidTermVelParamOverride.CheckState = System.Windows.Forms.CheckState.Checked Then
                                TXT_SolidTermVelParam.BackColor = HighLightColor
                            End If
                            If CHK_SolidD85Override.CheckState = System.Windows.Forms.CheckState.Checked Then
                                TXT_SolidD85.BackColor = HighLightColor
                            End If
                        End If
                        If slurryCalcMethod <> slurrycalcEnum.slurrycalcMinimal Then
                            If CHK_SolidD50Override.CheckState = System.Windows.Forms.CheckState.Checked Then
                                TXT_SolidD50.BackColor = HighLightColor
                            End If
                        End If
                        If CHK_SolidBulkModulusOverride.CheckState = System.Windows.Forms.CheckState.Checked Then
                            TXT_SolidBulkModulus.BackColor = HighLightColor
                        End If
                        TXT_SolidAmount.BackColor = HighLightColor
                        If CMB_VSMCalcMethod.SelectedIndex = 2 Then TXT_VsmValue.BackColor = HighLightColor
                        If slurryCalcMethod = slurrycalcEnum.slurrycalcMinimal Then
                            TXT_Mus.BackColor = HighLightColor
                        End If

                End Select

            End If


        End If

        ' Key codes 112 and 114 are the values of Keys.F1 and Keys.F3.
        If KeyCode = 112 Then
            Me.BTN_Help_Click(Me.BTN_Help, New System.EventArgs())
            KeyCode = 0
        ElseIf EXE_Mode = False Then
            'DEBUG MODE ONLY
            If KeyCode = 114 Then 'F3 key
                Call dbgPrintAllFluids()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the available fluids to a text file in the working directory, one tab-separated line
    ''' per item. Which database option is checked picks the file and the columns. Print adds no
    ''' line break, so each line ends with its own vbCrLf. It does nothing in EXE_Mode.
    ''' </summary>
    Private Sub dbgPrintAllFluids()
        Dim ErrFlag As Integer
        Dim fi As Integer = FreeFile()
        Dim aftfluid As CFluid

        Dim strLine As String

        If EXE_Mode Then Exit Sub

        If OPT_Database_Tornevia.Checked Then

            FileOpen(fi, "cpfluids.txt", OpenMode.Output)

            ' Each item must have at least five subitems, or SubItems(4) throws.
            For Each item As ListViewItem In LVW_AvailableFluids.Items
                strLine = item.Text
                strLine = strLine & vbTab & item.SubItems(1).Text.ToString
                strLine = strLine & vbTab & item.SubItems(2).Text.ToString
                strLine = strLine & vbTab & item.SubItems(3).Text.ToString
                strLine = strLine & vbTab & item.SubItems(4).Text.ToString


                strLine = strLine & vbCrLf
                Print(fi, strLine)
            Next item

            FileClose(fi)

        ElseIf OPT_Database_RefProp.Checked Then

            FileOpen(fi, "regpropfluids.txt", OpenMode.Output)

            For Each item As ListViewItem In LVW_AvailableFluids.Items
                strLine = item.Text
                strLine = strLine & vbTab & item.SubItems(1).Text.ToString
                strLine = strLine & vbTab & item.SubItems(2).Text.ToString
                strLine = strLine & vbTab & item.SubItems(3).Text.ToString
                strLine = strLine & vbTab & item.SubItems(4).Text.ToString

                strLine = strLine & vbCrLf
                Print(fi, strLine)
            Next item

            FileClose(fi)

        ElseIf OPT_Database_AFTStandard.Checked Then

            FileOpen(fi, "aftfluids.txt", OpenMode.Output)
            Dim cpIndex As String
            Dim index As Integer

            For Each item As ListViewItem In LVW_AvailableFluids.Items
                ' The first character of the Tag is dropped and 1 is added. The + turns the
                ' remaining digits into a number, so a Tag of "X4" gives index 5 in
                ' CustomFluidObj.
                cpIndex = item.Tag.ToString
                index = CInt(cpIndex.Substring(1, cpIndex.Length - 1) + 1)
                aftfluid = CustomFluidObj(index)
                ' Custom data is loaded before it is read, and only read-only fluids are written,
                ' with their temperature range and units.
                aftfluid.SetUpCustomData(ErrFlag)

                If aftfluid.FluidReadOnly = True Then
                    strLine = item.Text
                    strLine = strLine & vbTab & aftfluid.MinTemp.ToString
                    strLine = strLine & vbTab & aftfluid.MaxTemp.ToString
                    strLine = strLine & vbTab & aftfluid.TemperatureUnits.ToString
                    strLine = strLine & vbCrLf
                    Print(fi, strLine)
                End If

            Next item

            FileClose(fi)

        End If

    End Sub

	''' <summary>
	''' Double-clicking the form passes F2 with no modifiers into the KeyDown handler, so it takes
	''' the same highlighting path as pressing F2.
	''' </summary>
	Private Sub SystemPropertiesForm_Fathom_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
		SystemPropertiesForm_Fathom_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
	End Sub

End Class
