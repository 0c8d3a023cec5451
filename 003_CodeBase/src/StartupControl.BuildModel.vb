' Startup form handlers that record how the user leaves the startup screen and, on the quick-build
' path, copy the chosen modules, unit system, fluid, pressure, temperature and heat-transfer
' choice into FastTrackOptions before closing with OK. Results reach the caller through
' FormExitType, DoNotShow, FileToOpen and DialogResult. The fluid option buttons all route through
' SetFluidControls, which enables or disables the fluid inputs. For a recent fluid it also calls
' FillRecientFluidPandTInputs to load pressure, temperature and heat-transfer values from
' RecentFluidList. The Load handler fills the recent files, unit lists and recent fluids, with
' LoadFlag set True for its whole run.
Partial Friend Class StartupControl
    Inherits System.Windows.Forms.Form

    Private Sub BTN_GoToWorkspace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_GoToWorkspace.Click
        ' Closes with a Cancel result and an empty FileToOpen, so FormExitType is what marks this
        ' exit as the workspace choice; only the don't-show-again box is recorded besides.
        FormExitType = FormExitOptions.startupWorkspace
        DoNotShow = CHK_DontShowAgain.Checked
        FileToOpen = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the form state into FastTrackOptions and closes with OK. A missing pressure or
    ''' temperature returns early and leaves the form open.
    ''' </summary>
    Private Sub BTN_BuildModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_BuildModel.Click

        FormExitType = FormExitOptions.startupFastTrackModel
        DoNotShow = CHK_DontShowAgain.Checked
        FileToOpen = ""
        FastTrackOptions.UseXTS = CHK_XTS.Checked
        FastTrackOptions.UseGSC = CHK_GSC.Checked
        FastTrackOptions.UseSSL = CHK_SSL.Checked
        FastTrackOptions.UsePFA = CHK_PFA.Checked
        FastTrackOptions.UseAPS = CHK_APS.Checked
        FastTrackOptions.UseANS = CHK_ANS.Checked

        ' Reset first so that only the metric or both-metric choices turn it on. US gives UseUS
        ' with False, metric gives UseMetric with True, both-metric gives UseIP with True, and
        ' anything else gives UseIP with False.
        FastTrackOptions.MetricDefaults = False
        If OPT_UnitSystem_US.Checked Then
            'US custom fields
            FastTrackOptions.UnitType = UnitTypeFlagEnum.UseUS
        Else
            If OPT_UnitSystem_Metric.Checked Then
                FastTrackOptions.UnitType = UnitTypeFlagEnum.UseMetric
                FastTrackOptions.MetricDefaults = True
            Else
                'Just use default IP for units unless both metric is used for Pd/d values
                FastTrackOptions.UnitType = UnitTypeFlagEnum.UseIP
                If OPT_UnitSystem_BothMetric.Checked Then
                    FastTrackOptions.MetricDefaults = True
                End If
            End If
        End If

        FastTrackOptions.SetUnitDefault = CHK_UpdateOutputControl.Checked

        If OPT_Water.Checked Then
            FastTrackOptions.WorkingFluidOption = 1
            FastTrackOptions.WorkingFluidDB = FluidPackageEnum.fldpkgSteamCalc
            FastTrackOptions.WorkingFluidName = "ASME '97 Water"
            FastTrackOptions.WorkingFluidIndex = 0
        ElseIf OPT_RecentFluid.Checked Then
            FastTrackOptions.WorkingFluidOption = 2
            ' The combo index is zero-based while RecentFluidList is read from 1, so the first
            ' entry (0) maps to 1. No selection (-1) maps to 0 and falls back to the "None"
            ' values.
            Dim RecentFluidIndex As Integer = CMB_RecentFluids.SelectedIndex + 1
            If RecentFluidIndex > 0 Then
                FastTrackOptions.WorkingFluidDB = RecentFluidList(RecentFluidIndex).FluidDBType
                FastTrackOptions.WorkingFluidName = RecentFluidList(RecentFluidIndex).Name
                FastTrackOptions.WorkingFluidIndex = RecentFluidIndex
            Else
                FastTrackOptions.WorkingFluidOption = 0
                FastTrackOptions.WorkingFluidDB = 0
                FastTrackOptions.WorkingFluidName = "None"
                FastTrackOptions.WorkingFluidIndex = 0
            End If
        Else
            FastTrackOptions.WorkingFluidOption = 0
            FastTrackOptions.WorkingFluidDB = 0
            FastTrackOptions.WorkingFluidName = "None"
            FastTrackOptions.WorkingFluidIndex = 0
        End If

        ' Pressure and temperature are read only when UnitsExist is true for the chosen fluid
        ' name. Pressure is required only while its box is enabled, which is not the case for a
        ' recent fluid of type fldpkgAFT. Temperature is always required.
        If UnitsExist(FastTrackOptions.WorkingFluidName) Then
            If TXT_Pressure.Enabled AndAlso String.IsNullOrEmpty(TXT_Pressure.Text) Then
                ShowMessage("Please enter a fluid pressure to use.",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation,
                                Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                TXT_Pressure.Focus()
                ' Leaving here skips the DialogResult assignment, so the dialog stays open with
                ' focus on the empty box.
                Exit Sub
            Else
                FastTrackOptions.FluidPressure = CSingle(TXT_Pressure.Text, False, False)
                FastTrackOptions.FluidPressureUnits = CMB_PressureUnits.AFTListSelectedNameText
            End If
            If String.IsNullOrEmpty(TXT_Temperature.Text) Then
                ShowMessage("Please enter a fluid temperature to use.",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation,
                                    Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                TXT_Temperature.Focus()
                Exit Sub

            Else
                FastTrackOptions.FluidTemperature = CSingle(TXT_Temperature.Text, False, False)
                FastTrackOptions.FluidTemperatureUnits = CMB_TemperatureUnits.AFTListSelectedNameText
            End If
        Else
            ' A fluid without units stores zero values and "None" unit names, so no stale pressure
            ' or temperature is carried forward.
            FastTrackOptions.FluidTemperature = 0
            FastTrackOptions.FluidTemperatureUnits = "None"

            FastTrackOptions.FluidPressure = 0
            FastTrackOptions.FluidPressureUnits = "None"
        End If

        'gets a temporary holder variable because the flags are saved when the file is written and
        ' we cannot set the flag from here at startup.
        FastTrackOptions.ModelHeatTransfer = CHK_HeatTransfer.Checked

        ' OK marks the fast-track exit; FormExitType was already set to startupFastTrackModel
        ' above.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
        Exit Sub

    End Sub

    Private Sub LLBL_CustomSetup_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LLBL_CustomSetup.LinkClicked
        ' Only shows a message; no option or exit state is changed.
        ShowMessage("This option is not functional in the Beta release yet.",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation,
                                    Me, -1, MessageBoxDefaultButton.Button1, Nothing)
        Exit Sub

    End Sub

    Private Sub OPT_RecentFluid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_RecentFluid.CheckedChanged
        ' CheckedChanged also fires on the button that loses its check, so this can run twice per
        ' switch; each run reads the current option state.
        SetFluidControls()
    End Sub

    Private Sub OPT_NoFluid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_NoFluid.CheckedChanged
        SetFluidControls()
    End Sub

    ''' <summary>
    ''' No fluid disables the pressure, temperature and heat-transfer inputs. Water and recent fluid
    ''' enable them, and the recent-fluid branch also fills them from the list.
    ''' </summary>
    Private Sub SetFluidControls()
        If OPT_NoFluid.Checked Then
            LBL_FluidTemperature.Enabled = False
            TXT_Temperature.Enabled = False
            CMB_TemperatureUnits.Enabled = False

            LBL_FluidPressure.Enabled = False
            TXT_Pressure.Enabled = False
            CMB_PressureUnits.Enabled = False

            CHK_HeatTransfer.Enabled = False

        ElseIf OPT_Water.Checked Then
            LBL_FluidTemperature.Enabled = True
            TXT_Temperature.Enabled = True
            CMB_TemperatureUnits.Enabled = True

            LBL_FluidPressure.Enabled = True
            TXT_Pressure.Enabled = True
            CMB_PressureUnits.Enabled = True

            CHK_HeatTransfer.Enabled = True
        Else

            LBL_FluidTemperature.Enabled = True
            TXT_Temperature.Enabled = True
            CMB_TemperatureUnits.Enabled = True

            LBL_FluidPressure.Enabled = True
            TXT_Pressure.Enabled = True
            CMB_PressureUnits.Enabled = True

            CHK_HeatTransfer.Enabled = True

            ' Temperature is cleared here, and the recent-fluid step below refills it when a fluid
            ' is selected.
            TXT_Temperature.Text = ""

        End If

        'recient fluid
        If OPT_RecentFluid.Checked Then
            CMB_RecentFluids.Enabled = True
            ' Runs after the general enabling above, so its pressure disabling for fldpkgAFT
            ' fluids is the state that remains.
            FillRecientFluidPandTInputs()
        Else
            CMB_RecentFluids.Enabled = False
        End If
    End Sub

    Private Sub FillRecientFluidPandTInputs()

        ' A value above 0 is used directly as an index into RecentFluidList. Anything else clears
        ' pressure, temperature and heat transfer.
        Dim selectedIndex As Integer = CMB_RecentFluids.AFTListSelectedValue()
        If selectedIndex > 0 Then

            Select Case RecentFluidList(selectedIndex).FluidDBType

                ' Disabling the pressure box here also makes the build click skip its
                ' required-pressure check for this fluid.
                Case FluidPackageEnum.fldpkgAFT
                    'NOTE: this database cannot/does not carry pressure, since it is simply at equilibrium with the atmosphere or whatever is around the pipe
                    LBL_FluidPressure.Enabled = False
                    Me.TXT_Pressure.Text = ""
                    Me.TXT_Pressure.Enabled = False
                    Me.CMB_PressureUnits.Enabled = False

                Case Else
                    LBL_FluidPressure.Enabled = True
                    TXT_Pressure.Enabled = True
                    CMB_PressureUnits.Enabled = True

                    ' The stored pressure is shown only when setting the units combo to the
                    ' record's units succeeds. Otherwise the box is left empty instead of showing
                    ' a value under different units.
                    If CompData.Change_ComboBox_ListIndex(Me.CMB_PressureUnits, RecentFluidList(selectedIndex).PressureUnits, False, False, False) Then
                        Me.TXT_Pressure.Text = RecentFluidList(selectedIndex).Pressure.ToString
                    Else
                        Me.TXT_Pressure.Text = ""
                    End If
            End Select

            If CompData.Change_ComboBox_ListIndex(Me.CMB_TemperatureUnits, RecentFluidList(selectedIndex).TemperatureUnits, False, False, False) Then
                Me.TXT_Temperature.Text = RecentFluidList(selectedIndex).Temperature.ToString
            Else
                Me.TXT_Temperature.Text = ""
            End If

            ' Only a stored value of 2 checks heat transfer; every other value clears it.
            Select Case RecentFluidList(selectedIndex).ModelHT
                Case 2
                    CHK_HeatTransfer.Checked = True
                Case Else
                    CHK_HeatTransfer.Checked = False
            End Select

        Else
            Me.TXT_Pressure.Text = ""
            Me.TXT_Temperature.Text = ""
            CHK_HeatTransfer.Checked = False
        End If

    End Sub

    Private Sub OPT_Water_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Water.CheckedChanged
        SetFluidControls()
        ' Focus moves to pressure because SetFluidControls has just enabled it for water.
        TXT_Pressure.Focus()
    End Sub

    Private Sub FillTemperatureUnits()

        Call LoadUnitsInControl(CMB_TemperatureUnits, UNIT_TYPE_TEMPERATURE)

    End Sub

    Private Sub FillPressureUnits()
        Call LoadUnitsInControl(CMB_PressureUnits, UNIT_TYPE_PRESSURE)

    End Sub

    Private Sub StartupControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter and Escape both go through the build button, so either key runs the same
        ' validation and may close the form with OK.
        If (e.KeyCode = Keys.Enter) Or (e.KeyCode = Keys.Escape) Then
            BTN_BuildModel.PerformClick()
        End If
    End Sub

    Private Sub StartupControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With DevTesting fixed to False, the else branches run: the recent file list, the recent
        ' fluids and the full version text.
        Dim DevTesting As Boolean = False

        ' LoadFlag stays True until the last line of this handler.
        LoadFlag = True
        Call Common.SetFonts(Me)
        LBL_StudentVersion.Visible = False

        CHK_PFA.Visible = False
        Me.LBL_PFA.Visible = False

        PictureBox1.Image = My.Resources.AFT_Header_Fathom

        'set default fluid prompts
        SetFluidControls()

        If DevTesting Then
            LLBL_File1.Text = "No Files Available"
            LLBL_File1.Visible = True
        Else
            LoadLastFileList()
        End If

        ' The unit preferences are read before the pressure and temperature unit combos are filled
        ' below.
        Call Read_INI_UnitPref(0)


        Call FillPressureUnits()
        Call FillTemperatureUnits()
        Call LoadModelPrefPanel()

        If DevTesting Then
            LBL_VerAndDate.Text = GetAppVersionString(1).Trim
        Else
            Call LoadRecentFluids()
            LBL_VerAndDate.Text = GetAppVersionString(1).Trim + " " + GetAppVersionString(4).Trim
        End If
        Me.Icon = FORMMDI.Icon
        Call LoadModelPrefSummary()
        Call UpdateFormForLanguage()

        ' When the INI file was not found, the configuration panel is arranged instead of focusing
        ' the build button.
        If INIFileNotFound Then
            ArrangeFormForConfigPanel(True)
        Else
            BTN_BuildModel.Focus()
        End If

        'Center text in PanelEx
        PNL_OpenModelBanner.TextAlign = ContentAlignment.MiddleCenter
        PNL_FastTrackBanner.TextAlign = ContentAlignment.MiddleCenter
        PNL_GettingStartedBanner.TextAlign = ContentAlignment.MiddleCenter

        PNL_ModelingPrefPanelBanner.TextAlign = ContentAlignment.MiddleCenter

        ' All groups are collapsed first so that NavBarUnits is the only group left open.
        For Each group As DevExpress.XtraNavBar.NavBarGroup In NavBarControl1.Groups
            group.Expanded = False
        Next

        NavBarUnits.Expanded = True

        LoadFlag = False

    End Sub

End Class
