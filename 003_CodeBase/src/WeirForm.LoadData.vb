' Loads a weir junction's stored data into this editing form and handles a few check-box events
' that follow from it. New_JctLoad is the entry point. It sets LoadFlag, copies the selected
' junction (or the generic one at index 0 for global or custom edits) into FormJctObj, and fills
' the unit combos through Load_Units. Only then does it call Load_WeirData, so every unit lookup
' has a list to search. Load_WeirData pushes values, transient grids and event settings into the
' controls, then refreshes the tab indicators. ToggleHighlightTwice reads the shared LoadFlag, so
' check-box events raised while loading do not redo highlighting; New_JctLoad sets up highlighting
' once at its end.
Option Compare Text

Partial Friend Class WeirForm
    Inherits System.Windows.Forms.Form
    Implements JUNCTION.iCommonJunctionForm
    Implements JUNCTION.iCommonJunctionTransientform
    Implements JUNCTION.iOverrideCustomJctEditForm

    ''' <summary>
    ''' Reads only FormJctObj, so New_JctLoad must copy the junction in first; text boxes are filled
    ''' only when the matching unit combo call returns True.
    ''' </summary>
    Private Sub Load_WeirData()

        'This takes the current Weir information and
        'loads it into the form controls for editing.

        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim J As Integer
        Dim Changed As Boolean

        With Me

            SetupJctName(Me)

            ' Cleared first so a junction without a custom name keeps an empty snapshot; with a
            ' custom name it holds BuildJctTypeData(True) from the stored data, before any control
            ' is edited.
            OriginalCustomData = ""

            If Not EmptyString(FormJctObj.CustomName) Then
                SetCustomCombo(Me)
                OriginalCustomData = FormJctObj.JWeir.BuildJctTypeData(True)
            End If

            With FormJctObj.JWeir

                'Make sure that the parameters are initialized to default values if not defined in the dat file.
                'This will be changed when the default response file is read.

                CMB_WeirType.AFTListSetSelectedItem(.WeirType)

                ' Each value/units pair follows the same pattern: the units combo is positioned
                ' first, and the number is written only if that call reports True, otherwise the
                ' text box keeps its previous content.
                Changed = Change_ComboBox_ListIndex(CMB_SurfacePressureUnits, .SurfacePressureUnits)
                If Changed Then
                    TXT_SurfacePressure.Text = CStr(.SurfacePressure)
                End If

                Changed = Change_ComboBox_ListIndex(CMB_NotchElevation, .NotchElevationUnits)
                If Changed Then
                    TXT_NotchElevation.Text = CStr(.NotchElevation)
                End If

                Changed = Change_ComboBox_ListIndex(CMB_NotchWidthUnits, .NotchWidthUnits)
                If Changed Then
                    TXT_NotchWidth.Text = CStr(.NotchWidth)
                End If

                Changed = Change_ComboBox_ListIndex(CMB_ChannelWidthUnits, .ChannelWidthUnits)
                If Changed Then
                    TXT_ChannelWidth.Text = CStr(.ChannelWidth)
                End If

                ' Contractions is a plain list selection with no units, so it is set directly.
                CMB_NumContractions.AFTListSetSelectedItem(.NumContractions)

                Changed = Change_ComboBox_ListIndex(CMB_UpstreamBottomElevation, .UpstreamBottomElevationUnits)
                If Changed Then
                    TXT_UpstreamBottomElevation.Text = CStr(.UpstreamBottomElevation)
                End If

                Changed = Change_ComboBox_ListIndex(CMB_UpstreamWeirHeightUnits, .UpstreamWeirHeightUnits)
                ' A zero or negative upstream weir height is never written, so the box keeps its
                ' previous text.
                If Changed And .UpstreamWeirHeight > 0 Then
                    TXT_UpstreamWeirHeight.Text = CStr(.UpstreamWeirHeight)
                End If

                ' Only 0 and 1 are mapped; any other value leaves both upstream option buttons as
                ' they were.
                Select Case .UseUpstreamAreaData
                    Case 0 'Constant.
                        OPT_UpstreamArea_Constant.Checked = True
                    Case 1 'Variable.
                        OPT_UpstreamArea_Variable.Checked = True
                End Select

                Changed = Change_ComboBox_ListIndex(CMB_UpstreamAreaUnits, .UpstreamAreaUnits)
                If Changed Then
                    ' Any value other than 0 takes the grid path, so a variable area fills
                    ' GRD_UpstreamArea and the single text box stays untouched.
                    If .UseUpstreamAreaData = 0 Then
                        TXT_UpstreamArea.Text = CStr(.UpstreamArea)
                    Else
                        .UpstreamAreaData.LoadDataIntoGrid(GRD_UpstreamArea)
                    End If
                End If

                Changed = Change_ComboBox_ListIndex(CMB_DownstreamBottomElevation, .DownstreamBottomElevationUnits)
                If Changed Then
                    TXT_DownstreamBottomElevation.Text = CStr(.DownstreamBottomElevation)
                End If

                ' Downstream adds -1 (infinite) to the constant and variable choices that upstream
                ' offers.
                Select Case .UseDownstreamAreaData
                    Case -1 'Infinite.
                        OPT_DownstreamArea_Infinite.Checked = True
                    Case 0 'Constant.
                        OPT_DownstreamArea_Constant.Checked = True
                    Case 1 'Variable.
                        OPT_DownstreamArea_Variable.Checked = True
                End Select

                Changed = Change_ComboBox_ListIndex(CMB_DownstreamAreaUnits, .DownstreamAreaUnits)
                If Changed Then
                    If .UseDownstreamAreaData = 0 Then
                        TXT_DownstreamArea.Text = CStr(.DownstreamArea)
                    ' For an infinite downstream area the text box is blanked rather than showing
                    ' a stored number.
                    ElseIf .UseDownstreamAreaData = -1 Then
                        TXT_DownstreamArea.Text = ""
                    Else
                        .DownstreamAreaData.LoadDataIntoGrid(GRD_DownstreamArea)
                    End If
                End If

                ' Blanked up front so the box stays empty unless the reference pressure block
                ' below loads a value.
                TXT_ReferencePressure.Text = ""
                ' CBool makes any non-zero flag check the box, but units and value are loaded only
                ' when the flag is exactly -1.
                SetCheckBox(CHK_ReferencePressure, CBool(.UseReferencePressure))
                If .UseReferencePressure = -1 Then
                    ' The reference pressure is stored as a liquid height, which is why this combo
                    ' is filled with length units in Load_Units.
                    Changed = Change_ComboBox_ListIndex(CMB_ReferencePressureUnits, .ReferenceLiquidUpHeightUnits)
                    If Changed Then
                        TXT_ReferencePressure.Text = CStr(.ReferenceLiquidUpHeight)
                    End If
                End If

                ' Index 0 is the global or custom case, where SetGlblEdt has already set the pipe
                ' labels to "None".
                If CurrentJctIndex > 0 Then
                    SetConnectedPipeLabels()
                End If

                'Setup the transient data tab if needed.
                LoadTransientGridHeaders()
                For I = 0 To 1
                    Select Case I
                        Case 0
                            ' The grid is sized to the stored point count before rows 1 to
                            ' NumDataPoints are written; with zero points the inner loop does not
                            ' run.
                            ResetMaxGridRowsOnDataLoad(GRD_TransientData_FirstTransient, .TransientData(I).NumDataPoints, 1, True)
                            With .TransientData(I)
                                'The first row of this table is reserved for Duration.
                                For J = 1 To .NumDataPoints
                                    ' Times already in the user's preferred time units are shown
                                    ' raw; otherwise they are scaled and formatted, e.g. an X of 2
                                    ' with a conversion factor of 60 shows as the formatted 120.
                                    If ParameterData.PreferredUnits(UNIT_TYPE_TIME) = .XUnits Then
                                        GRD_TransientData_FirstTransient.TextMatrix(J, 1) = CStr(.XValue(J))
                                    Else
                                        GRD_TransientData_FirstTransient.TextMatrix(J, 1) = FormatStandard(.XValue(J) * GetConversionFactor(UNIT_TYPE_TIME, .XUnits, ParameterData.PreferredUnits(UNIT_TYPE_TIME)), True)
                                    End If
                                    ' Y values at or below the threshold from
                                    ' GetSpecialOutputFlags(0, True) are shown as empty cells
                                    ' rather than numbers.
                                    If .YValue(J, 1) > GetSpecialOutputFlags(0, True) Then
                                        GRD_TransientData_FirstTransient.TextMatrix(J, 2) = CStr(.YValue(J, 1))
                                    Else
                                        GRD_TransientData_FirstTransient.TextMatrix(J, 2) = ""
                                    End If
                                Next J
                            End With
                            SetCheckBox(CHK_RepeatTransient_FirstTransient, FormJctObj.JWeir.RepeatTransient(I))
                        Case 1
                            ResetMaxGridRowsOnDataLoad(GRD_TransientData_SecondTransient, .TransientData(I).NumDataPoints, 1, True)
                            With .TransientData(I)
                                'The first row of this table is reserved for Duration.
                                For J = 1 To .NumDataPoints
                                    ' Same time conversion as the first table, applied to the
                                    ' second transient's X values.
                                    If ParameterData.PreferredUnits(UNIT_TYPE_TIME) = .XUnits Then
                                        GRD_TransientData_SecondTransient.TextMatrix(J, 1) = CStr(.XValue(J))
                                    Else
                                        GRD_TransientData_SecondTransient.TextMatrix(J, 1) = FormatStandard(.XValue(J) * GetConversionFactor(UNIT_TYPE_TIME, .XUnits, ParameterData.PreferredUnits(UNIT_TYPE_TIME)), True)
                                    End If
                                    ' Same empty-cell threshold as the first table.
                                    If .YValue(J, 1) > GetSpecialOutputFlags(0, True) Then
                                        GRD_TransientData_SecondTransient.TextMatrix(J, 2) = CStr(.YValue(J, 1))
                                    Else
                                        GRD_TransientData_SecondTransient.TextMatrix(J, 2) = ""
                                    End If
                                Next J
                            End With
                            SetCheckBox(CHK_RepeatTransient_SecondTransient, FormJctObj.JWeir.RepeatTransient(I))
                    End Select
                Next I

                ' All three option frames are cleared first, so a stored code outside the cases
                ' below leaves no button checked instead of a stale one.
                ClearOptions(FRM_TransientData)
                ClearOptions(FRM_ApplyTransient)
                ClearOptions(FRM_Event)
                Select Case .PctDependentValues
                    Case 0 'Means values are absolute.
                        OPT_AbsoluteTransient_Absolute.Checked = True
                    Case 1 'Means values are percentage based.
                        OPT_AbsoluteTransient_Relative.Checked = True
                End Select

                ' Codes 0 to 3 pick the start mode; the event section below depends on this same
                ' value.
                Select Case .AbsoluteTime
                    Case 0 'Means start transient at the elapsed time.
                        OPT_StartTransient_Time.Checked = True
                    Case 1 'Means start transient after a stagnant condition..
                        OPT_StartTransient_Single.Checked = True
                    Case 2 'Means start transient repeatedly with duration, when the event is true.
                        OPT_StartTransient_DualCyclic.Checked = True
                    Case 3 'Means start transient repeatedly with duration, when the event is true or false.
                        OPT_StartTransient_DualSequential.Checked = True
                End Select

                'The event part.
                For J = 0 To 1
                    Select Case J
                        Case 0 'First transient.
                            ' The first event is loaded for any event-driven start mode (codes 1
                            ' to 3); pure elapsed-time mode (0) skips it.
                            If .AbsoluteTime >= 1 Then
                                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                                ' A negative stored parameter means no event is defined, so the
                                ' combos keep their freshly loaded state.
                                If .EventParameter(J) >= 0 Then
                                    'Set the parameter
                                    I = CMB_EventParameter_FirstEvent.AFTListGetIndex(.EventParameter(J))
                                    ' AFTListGetIndex results below zero are ignored, so a stored
                                    ' value missing from the list leaves the current selection.
                                    If I >= 0 Then CMB_EventParameter_FirstEvent.SelectedIndex = I
                                    ' List position 0 marks a multi-condition event; its ID is "M"
                                    ' plus the operator padded to three digits, e.g. operator 7
                                    ' gives "M007".
                                    If I = 0 Then
                                        'This is a multi condition event.
                                        CType(FRM_EventTab_FirstEvent.Tag, EventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(J), "000")
                                    End If
                                    'Set the operator
                                    I = CMB_EventOperator_FirstEvent.AFTListGetIndex(.EventOperator(J))
                                    If I >= 0 Then CMB_EventOperator_FirstEvent.SelectedIndex = I
                                    'Set the value/units
                                    Changed = Change_ComboBox_ListIndex(CMB_EventValueUnits_FirstEvent, .EventValueUnits(J))
                                    ' The event value text follows the same rule as the other
                                    ' fields: written only when the units combo call returns True.
                                    If Changed Then
                                        TXT_EventValue_FirstEvent.Text = CStr(.EventValue(J))
                                    End If
                                    'Set the pipe values.
                                    I = CMB_EventFirstLocation_FirstEvent.AFTListGetIndex(.EventFirstLocation(J))
                                    ' The first and second location/object pairs are each restored
                                    ' only when their stored value is found in the list.
                                    If I >= 0 Then CMB_EventFirstLocation_FirstEvent.SelectedIndex = I
                                    I = CMB_EventFirstObject_FirstEvent.AFTListGetIndex(.EventFirstObject(J))
                                    If I >= 0 Then CMB_EventFirstObject_FirstEvent.SelectedIndex = I
                                    'Set the pipe values.
                                    I = CMB_EventSecondLocation_FirstEvent.AFTListGetIndex(.EventSecondLocation(J))
                                    If I >= 0 Then CMB_EventSecondLocation_FirstEvent.SelectedIndex = I
                                    I = CMB_EventSecondObject_FirstEvent.AFTListGetIndex(.EventSecondObject(J))
                                    If I >= 0 Then CMB_EventSecondObject_FirstEvent.SelectedIndex = I
                                End If
                            End If
                        Case 1 'Second transient.
                            ' The second event exists only in the two dual start modes (codes 2
                            ' and 3), so it is skipped for codes 0 and 1.
                            If .AbsoluteTime >= 2 Then
                                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                                ' The second event follows the same lookups as the first, with
                                ' index 1 of the event arrays.
                                If .EventParameter(J) >= 0 Then
                                    'Set the parameter
                                    I = CMB_EventParameter_SecondEvent.AFTListGetIndex(.EventParameter(J))
                                    If I >= 0 Then CMB_EventParameter_SecondEvent.SelectedIndex = I
                                    ' Multi-condition handling matches the first event, using the
                                    ' second event tab's control.
                                    If I = 0 Then
                                        'This is a multi condition event.
                                        CType(FRM_EventTab_SecondEvent.Tag, EventMultiCondition_UC).EventMultiConditionCurrentID = "M" & Format(.EventOperator(J), "000")
                                    End If
                                    'Set the operator
                                    I = CMB_EventOperator_SecondEvent.AFTListGetIndex(.EventOperator(J))
                                    If I >= 0 Then CMB_EventOperator_SecondEvent.SelectedIndex = I
                                    'Set the value/units
                                    Changed = Change_ComboBox_ListIndex(CMB_EventValueUnits_SecondEvent, .EventValueUnits(J))
                                    If Changed Then
                                        TXT_EventValue_SecondEvent.Text = CStr(.EventValue(J))
                                    End If
                                    'Set the pipe values.
                                    I = CMB_EventFirstLocation_SecondEvent.AFTListGetIndex(.EventFirstLocation(J))
                                    If I >= 0 Then CMB_EventFirstLocation_SecondEvent.SelectedIndex = I
                                    I = CMB_EventFirstObject_SecondEvent.AFTListGetIndex(.EventFirstObject(J))
                                    If I >= 0 Then CMB_EventFirstObject_SecondEvent.SelectedIndex = I
                                    'Set the pipe values.
                                    I = CMB_EventSecondLocation_SecondEvent.AFTListGetIndex(.EventSecondLocation(J))
                                    If I >= 0 Then CMB_EventSecondLocation_SecondEvent.SelectedIndex = I
                                    I = CMB_EventSecondObject_SecondEvent.AFTListGetIndex(.EventSecondObject(J))
                                    If I >= 0 Then CMB_EventSecondObject_SecondEvent.SelectedIndex = I
                                End If
                            End If
                    End Select
                Next J

            End With

            ' Common junction data is loaded after the weir-specific data.
            LoadCommonJctData(Me)

            ' Both tab checks run last because they read the states of controls set above.
            CheckTransientOnTab()
            CheckOptionalDataOnTab()

        End With

    End Sub

    ''' <summary>
    ''' The text is trimmed before padding, so repeated calls do not keep adding spaces.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()
        'This routine checks whether optional data exists and if so highlights the optional tab for visual access.

        On Error Resume Next

        With TAB_Optional
            ' Optional data counts as present when any special condition other than None is chosen
            ' or reference pressure is checked.
            If OPT_SpecialCondition_None.Checked = False Or CHK_ReferencePressure.CheckState = CheckState.Checked Then
                ' With data present, image 4 is shown and the text gets trailing spaces only;
                ' without it there is no image and the text is padded on both sides.
                .ImageIndex = 4
                .Text = TAB_Optional.Text.Trim() & "  "
            Else
                .ImageIndex = -1
                .Text = "  " & TAB_Optional.Text.Trim() & "  "
            End If
        End With

    End Sub

    ''' <summary>
    ''' Transfer_Weir_Data(False) runs before the status list is filled, so the list is built from
    ''' whatever that call leaves in FormJctObj.
    ''' </summary>
    Private Sub UpdateStatusList()

        If EXE_Mode Then On Error Resume Next

        Transfer_Weir_Data(False)
        FormJctObj.ShowSpecWindowStatus(LST_Undefined)

    End Sub

    ''' <summary>
    ''' Must run before Load_WeirData, whose unit combo lookups need these lists to exist.
    ''' </summary>
    Private Sub Load_Units()

        'This loads all the combo boxes with units.

        Call Load_Pressure_Units(CMB_SurfacePressureUnits)
        Call Load_Length_Units(CMB_NotchElevation)
        Call Load_Length_Units(CMB_NotchWidthUnits)
        Call Load_Length_Units(CMB_ChannelWidthUnits)
        Call Load_Length_Units(CMB_UpstreamBottomElevation)
        Call Load_Length_Units(CMB_UpstreamWeirHeightUnits)
        Call Load_Length_Units(CMB_DownstreamBottomElevation)
        Call Load_Temperature_Units(CMB_InitialTemperatureUnits)
        Call Load_Area_Units(CMB_UpstreamAreaUnits)
        Call Load_Area_Units(CMB_DownstreamAreaUnits)
        Call Load_Length_Units(CMB_ReferencePressureUnits)

        ' The area grid headers read the area combo text, so they must follow the area unit loads
        ' above.
        Call LoadAreaGridHeaders(GRD_UpstreamArea, CMB_UpstreamAreaUnits.Text)
        Call LoadAreaGridHeaders(GRD_DownstreamArea, CMB_DownstreamAreaUnits.Text)

    End Sub

    ''' <summary>
    ''' Checked means the outlet elevation matches the inlet, so the outlet box is disabled,
    ''' coloured like the form and emptied.
    ''' </summary>
    Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged

        With TXT_ElevationOut
            Select Case CHK_ElevationSame.CheckState
                Case CheckState.Checked
                    .Enabled = False
                    .Cursor = Me.Cursor
                    .BackColor = Me.BackColor
                    TXT_ElevationOut.Text = ""
                ' Unchecking enables the outlet box, copies the inlet text as a starting value,
                ' and focuses it only if it can take focus.
                Case CheckState.Unchecked
                    .Enabled = True
                    .Cursor = Cursors.IBeam
                    .BackColor = TXT_Elevation.BackColor
                    TXT_ElevationOut.Text = TXT_Elevation.Text
                    If .Enabled And .Visible Then .Focus()
            End Select
        End With

    End Sub

    ''' <summary>
    ''' The reference pressure frame is enabled exactly when the box is checked, and unchecking
    ''' discards the typed value.
    ''' </summary>
    Private Sub CHK_ReferencePressure_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ReferencePressure.CheckStateChanged

        EnableControlsInContainer(Me, FRM_ReferencePressure, CHK_ReferencePressure.CheckState = CheckState.Checked, False, True)

        If CHK_ReferencePressure.CheckState = CheckState.Unchecked Then TXT_ReferencePressure.Text = ""
        ' Highlighting is refreshed only when it is on; ToggleHighlightTwice does nothing while
        ' LoadFlag is set.
        If HighlightOn Then ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Order matters: copy the junction, load units and lists, load data, apply read-only rules,
    ''' then clear LoadFlag and apply highlighting.
    ''' </summary>
    Private Sub New_JctLoad()

        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim J As Integer

        BTN_Cancel.Enabled = True

        'Set the load flag true so the change event associated with the open/closed status combobox does not fire.
        LoadFlag = True
        'Initialize the popup variable to false.
        Popup = 0
        'Check to see if this is a global function.
        If CurrentJctIndex = 0 Then
            ' Index 0 is the global or custom-review case, where there is no single junction
            ' number or connected pipes.
            SetGlblEdt()
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                ' A custom junction review copies everything from JctObj(0); other index-0 uses
                ' copy only the icon settings here.
                FormJctObj.CopyMeFrom(JctObj(0), 1) 'Copy generic data as well.
            Else
                With FormJctObj
                    .IconIndex = JctObj(0).IconIndex
                    .IconRotation = JctObj(0).IconRotation
                End With
                If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                    ' For a global edit a pipe entry is added to both JctObj(0) and FormJctObj
                    ' before the full copy below.
                    JctObj(0).AddPipe(0, 0, False)
                    FormJctObj.AddPipe(0, 0, False)
                End If
            End If
            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                FormJctObj.CopyMeFrom(JctObj(0), 1) 'Copy generic data as well.
            End If
        Else
            ' The connected pipes are refreshed on the stored junction before it is copied into
            ' FormJctObj.
            I = JctObj(CurrentJctIndex).SetConnectedPipes(True)
            'Get the data from junction array and display it.
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)

            'Load value before using.
            TXT_JctNumber.Text = CStr(FormJctObj.Number)
            ' FormJctObj records which array slot it came from; the specific type stores the
            ' negated index, e.g. index 5 gives -5.
            FormJctObj.JctIndex = CurrentJctIndex
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
        End If

        'Load the combo boxes with the available units and initialize the data arrays.
        Call Load_Units()

        ' Both lists are loaded after Load_Units and before Load_WeirData; 28 is passed unchanged
        ' to both calls.
        Call LoadCustomData(Me.CMB_CustomList, 28)
        Call LoadJctsIntoCombo(CMB_SameAs, 28, False, FormJctObj.Number, False, False, True, False)

        'Add the parent directors data at the top of the combo box.
        I = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        ' When the scenario has a parent junction, it is offered as the first Same As entry with
        ' its array index as item data, but left unselected.
        If I > 0 Then
            CMB_SameAs.AFTListInsert(0, "Parent Junction Data", I)
            CMB_SameAs.SelectedIndex = -1
        End If

        FillGrid = -1

        'Load the form up with data from the JctArrays.
        Call Load_WeirData()

        ' Review usages and read-only scenarios lock the form; NormalNoJump only disables the Jump
        ' button.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            Call SetupReadOnly()
        ElseIf ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
            Call SetupReadOnly()
        ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            BTN_Jump.Enabled = False
        End If

        'Select the entire junction number.
        TXT_JctNumber.SelectionStart = 0
        ' The whole junction number is selected so typing replaces it.
        TXT_JctNumber.SelectionLength = TXT_JctNumber.Text.Length

        'Reset the load flag so the change event associated with the lgnSate combobox fire.
        LoadFlag = False

        'Reset the close form flag to false so that the form will not close until the ok button is pressed.
        CloseFormFlag = False

        ' HighlightOn is set before the simulated F2 key, which is the same key
        ' ToggleHighlightTwice sends to flip highlighting.
        HighlightOn = CheckHighlight()
        Call WeirForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

        'Load the elevation independent of the properties also loaded from elevation.
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then
            ' Applied only when loading left the elevation empty, so stored elevations are never
            ' overwritten.
            SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
        End If

        ' Restores the normal cursor once loading finishes.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' In a global edit there is no single junction, so its number and pipe labels are blanked and
    ''' disabled.
    ''' </summary>
    Private Sub SetGlblEdt()

        'If this is a global edit, disable the junction number and associated controls.

        With Me
            .TXT_JctNumber.Text = ""
            .TXT_JctNumber.Enabled = False
            .LBL_JctNumber.Enabled = False
            .BTN_Jump.Enabled = False
            .LBL_UpstreamPipe.Enabled = False
            .LBL_DownstreamPipe.Enabled = False
            .LBL_ConnectedPipe_Upstream.Text = "None"
            .LBL_ConnectedPipe_Upstream.Enabled = False
            .LBL_ConnectedPipe_Downstream.Text = "None"
            .LBL_ConnectedPipe_Downstream.Enabled = False
        End With
    End Sub

    ''' <summary>
    ''' Guarded by LoadFlag so check-box events raised while New_JctLoad is loading do not toggle
    ''' highlighting; New_JctLoad applies it once at the end.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        'This un-does the highlight and then redoes it (so the form shows the correct result)

        If Not LoadFlag Then
            ' Two F2 presses turn highlighting off and back on, leaving the state as it was but
            ' repainted.
            Call WeirForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
            Call WeirForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        End If
    End Sub

End Class
