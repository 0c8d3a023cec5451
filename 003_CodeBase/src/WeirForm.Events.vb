' Handles the user events of the weir junction form: the area and transient grids with their
' shared context menu, the constant, variable and infinite area options, the transient start
' modes, the paired event and transient tabs, the connected-pipe labels and the weir type layout.
' Option Compare Text makes the string comparisons here case-insensitive, so a label reading
' "none" also matches "None". PreviousType holds the last transient start mode (0 time, 1 single,
' 2 dual cyclic, 3 dual sequential), so a switch rebuilds only the event frames the old mode
' lacked. LoadFlag stops focus moves while the form is being filled, and HighlightOn makes each
' layout change end with ToggleHighlightTwice. The one menu mEditGrid serves all four grids; the
' handler that opens it sets mAddTime's visibility and, for area grids, its Tag, and
' mEditGrid_ItemClicked then picks the target grid from the selected tab and that Tag.
Option Compare Text

Imports RENVEVIA.RTF
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports System.ComponentModel

Partial Friend Class WeirForm
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform, iOverrideCustomJctEditForm
#Region "Form Events"

    Private Sub BTN_ShowGraph_SecondTransient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_ShowGraph_SecondTransient.Click
        ' Index 1 selects the second transient's graph, the same 0/1 numbering that
        ' LoadFieldsforEvent receives for the first and second events.
        UpdateTransGraph(1)
    End Sub

    Private Sub BTN_ShowGraph_FirstTransient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_ShowGraph_FirstTransient.Click
        UpdateTransGraph(0)
    End Sub

    ''' <summary>
    ''' The edit buttons of the transient grids open the grid menu with its time offset item, which
    ''' the area grids hide. The menu acts on the transient grid that is shown.
    ''' </summary>
    Private Sub BTN_EditTransGrid_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_EditTransGrid_FirstTransient.Click, BTN_EditTransGrid_SecondTransient.Click
        mAddTime.Visible = True
        ' The menu opens at x 0 and y equal to the button's height, so it drops down just below
        ' the button. Its Tag is not set here, because for the transient tab mEditGrid_ItemClicked
        ' ignores the Tag and picks whichever transient grid is visible.
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    ''' <summary>
    ''' Row 0 of the area and transient grids holds the units that the graph and the data transfer
    ''' read, and column 0 the row numbers, so neither is edited.
    ''' </summary>
    Private Sub GRD_Data_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_UpstreamArea.BeforeEdit, GRD_DownstreamArea.BeforeEdit, GRD_TransientData_FirstTransient.BeforeEdit, GRD_TransientData_SecondTransient.BeforeEdit
        ' Or evaluates both tests. A click on row 0, column 3 (a units cell) or on row 4, column 0
        ' (a row number) is cancelled before the editor opens.
        If e.Row < 1 Or e.Col < 1 Then
            e.Cancel = True
            Exit Sub
        End If
        ' The cell that passed the check is kept in the form's shared RowOnFocus and ColOnFocus
        ' fields.
        RowOnFocus = e.Row
        ColOnFocus = e.Col
    End Sub

    ''' <summary>
    ''' Only real numbers go into the tables; an empty cell is allowed, and its row is left out when
    ''' the table is read. Cancelling keeps the edit open on the cell.
    ''' </summary>
    Private Sub GRD_Data_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_UpstreamArea.ValidateEdit, GRD_DownstreamArea.ValidateEdit, GRD_TransientData_FirstTransient.ValidateEdit, GRD_TransientData_SecondTransient.ValidateEdit
        Dim EditText As String = CType(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).EditText
        ' EditText is the editor's pending text, not yet the cell value. "2.5" and an empty cell
        ' pass; "abc" shows the message and is rejected.
        If Not String.IsNullOrEmpty(EditText) AndAlso Not IsNumeric(EditText) Then
            ShowMessage("Only real numbers are allowed. Please enter a new value.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            e.Cancel = True
        End If
    End Sub

    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
        ' Unchecked means a custom size, so the label and the combo are enabled together; checking
        ' the box greys both and keeps the combo's current selection.
        LBL_IconSize.Enabled = CHK_DefaultIconSize.CheckState = CheckState.Unchecked
        CMB_IconSize.Enabled = LBL_IconSize.Enabled
        If LBL_IconSize.Enabled Then
            Try
                ' The workspace's junction icon size is preselected; on a failure the selection
                ' stays as it is.
                CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
            Catch ex As System.Exception
            End Try
        End If
    End Sub

    ''' <summary>The list of undefined items only displays them: a selection is cleared at once.</summary>
    Private Sub LST_Undefined_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            ' The guard skips the reset when the list has no entries, since there is nothing to
            ' deselect.
            If .AFTList.Count > 0 Then .SelectedIndex = -1
        End With
    End Sub

    Private Sub TAB_Specs_SelectedPageChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TAB_Specs.SelectedPageChanged
        ' The status list is rebuilt only when its page becomes the selected one, while both
        ' checks run on every page change.
        If TAB_Status.IsSelected Then UpdateStatusList()
        CheckOptionalDataOnTab()
        CheckTransientOnTab()
    End Sub

    Private Sub CMB_EventParameter_FirstEvent_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_EventParameter_FirstEvent.SelectedIndexChanged
        With CMB_EventParameter_FirstEvent
            ' An index of -1 means the combo has no selection, and then the event frame is left as
            ' it is.
            If .SelectedIndex >= 0 Then
                'Set appropriate options for a given event for first transient
                LoadFieldsforEvent(CType(.AFTListSelectedValue, eventEnum), FRM_EventTab_FirstEvent, Me, 0)
            End If
        End With
    End Sub

    Private Sub CMB_EventParameter_SecondEvent_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_EventParameter_SecondEvent.SelectedIndexChanged
        With CMB_EventParameter_SecondEvent
            If .SelectedIndex >= 0 Then
                'Set appropriate options for a given event for second transient
                LoadFieldsforEvent(CType(.AFTListSelectedValue, eventEnum), FRM_EventTab_SecondEvent, Me, 1)
            End If
        End With
    End Sub

    Private Sub OPT_UpstreamArea_Constant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UpstreamArea_Constant.CheckedChanged

        ' CheckedChanged fires both when an option is checked and when it is unchecked. Each area
        ' handler acts only for the option that became checked, so a switch lays out the controls
        ' once, for the new mode.
        If OPT_UpstreamArea_Constant.Checked = False Then Exit Sub

        ' Constant mode uses the single text value, so the table and its edit button are disabled.
        ' The units combo stays enabled in both modes because it applies to the value and to the
        ' table.
        EnableTextBox(TXT_UpstreamArea, True, False, False)
        CMB_UpstreamAreaUnits.Enabled = True
        EnableGrid(GRD_UpstreamArea, False, False)
        BTN_EditUpstreamAreaGrid.Enabled = False

        ' Focus moves only when the user changes the option, not while LoadFlag marks the form as
        ' loading its data.
        If LoadFlag = False Then
            With TXT_UpstreamArea
                If .Enabled And .Visible Then .Focus()
            End With
        End If

        ' Highlighting is refreshed only when it is on, after the enabled states above have
        ' changed.
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub
    Private Sub OPT_UpstreamArea_Variable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_UpstreamArea_Variable.CheckedChanged

        If OPT_UpstreamArea_Variable.Checked = False Then Exit Sub

        EnableTextBox(TXT_UpstreamArea, False, True, True)
        CMB_UpstreamAreaUnits.Enabled = True
        EnableGrid(GRD_UpstreamArea, True, False)
        BTN_EditUpstreamAreaGrid.Enabled = True

        If LoadFlag = False Then
            With GRD_UpstreamArea
                If .Enabled And .Visible Then
                    ' Cell (1,1) is the first editable cell, since row 0 holds the units and
                    ' column 0 the row numbers, which GRD_Data_BeforeEdit refuses to edit.
                    .Row = 1
                    .Col = 1
                    .Focus()
                End If
            End With
        End If

        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub
    Private Sub OPT_DownstreamArea_Constant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DownstreamArea_Constant.CheckedChanged

        If OPT_DownstreamArea_Constant.Checked = False Then Exit Sub

        EnableTextBox(TXT_DownstreamArea, True, False, False)
        CMB_DownstreamAreaUnits.Enabled = True
        EnableGrid(GRD_DownstreamArea, False, False)
        BTN_EditDownstreamAreaGrid.Enabled = False
        ' A finite area gives the elevation check box and the downstream pipe back, which an
        ' infinite area takes.
        CHK_ElevationSame.Enabled = True
        ' The pipe labels are refreshed only when CurrentJctIndex is positive.
        If CurrentJctIndex > 0 Then
            SetConnectedPipeLabels()
        End If

        If LoadFlag = False Then
            With TXT_DownstreamArea
                If .Enabled And .Visible Then .Focus()
            End With
        End If
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub
    Private Sub OPT_DownstreamArea_Variable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DownstreamArea_Variable.CheckedChanged

        If OPT_DownstreamArea_Variable.Checked = False Then Exit Sub

        EnableTextBox(TXT_DownstreamArea, False, True, True)
        CMB_DownstreamAreaUnits.Enabled = True
        EnableGrid(GRD_DownstreamArea, True, False)
        BTN_EditDownstreamAreaGrid.Enabled = True
        ' The elevation check box is enabled again here because the infinite option disables it.
        CHK_ElevationSame.Enabled = True
        If CurrentJctIndex > 0 Then
            SetConnectedPipeLabels()
        End If

        If LoadFlag = False Then
            With GRD_DownstreamArea
                If .Enabled And .Visible Then
                    .Row = 1
                    .Col = 1
                    .Focus()
                End If
            End With
        End If
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    Private Sub OPT_DownstreamArea_Infinite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_DownstreamArea_Infinite.CheckedChanged

        If OPT_DownstreamArea_Infinite.Checked = False Then Exit Sub

        ' An infinite area needs no value, units or table, so all three are disabled. The
        ' elevation box is checked before it is disabled, which locks it in the checked state for
        ' as long as this option is chosen.
        EnableTextBox(TXT_DownstreamArea, False, True, True)
        CMB_DownstreamAreaUnits.Enabled = False
        EnableGrid(GRD_DownstreamArea, False, False)
        BTN_EditDownstreamAreaGrid.Enabled = False
        CHK_ElevationSame.CheckState = CheckState.Checked
        CHK_ElevationSame.Enabled = False

        If LoadFlag = False Then
            With TXT_DownstreamArea
                If .Enabled And .Visible Then .Focus()
            End With
        End If
        If HighlightOn Then
            ToggleHighlightTwice()
        End If

        ' Here the pipe labels are refreshed after the focus and highlight steps, whereas the
        ' constant and variable options refresh them first.
        If CurrentJctIndex > 0 Then
            SetConnectedPipeLabels()
        End If
    End Sub

    Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_AbsoluteTransient_Absolute.CheckedChanged
        ' Both timing options rebuild the transient grid headers, so the headers follow whichever
        ' of absolute or relative time is chosen.
        LoadTransientGridHeaders()
    End Sub

    Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_AbsoluteTransient_Relative.CheckedChanged
        LoadTransientGridHeaders()
    End Sub

    Private Sub OPT_StartTransient_DualCyclic_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_StartTransient_DualCyclic.CheckedChanged

        ' Nothing is rebuilt when the mode is already dual cyclic. Coming from time (0), both
        ' event frames are rebuilt. Coming from single (1), only the second frame is rebuilt and
        ' the first frame's fields stay. Coming from dual sequential (3), no frame is rebuilt and
        ' only the tabs are shown and renamed.
        If PreviousType <> 2 Then

            If PreviousType = 0 Then
                'If coming from time based start make the combo visible
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                'show the modes load events in each combo
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True

            End If
            ' Modes 0 and 1 have no second event, so its frame is cleared and its combo is
            ' refilled.
            If PreviousType <= 1 Then
                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                'show the modes load events in each combo
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True

            End If

            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event_SecondEvent.TabVisible = True
            ' The second transient data tab is shown because both dual modes carry two transients.
            TAB_TransientData_SecondTransient.TabVisible = True

            'Chage the text on the Tabs from the defaults
            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"
            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"

            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
            TAB_Event.Visible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If
        ' The mode is recorded after the layout, so the next switch can tell which frames already
        ' exist.
        PreviousType = 2
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    Private Sub OPT_StartTransient_DualSequential_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_StartTransient_DualSequential.CheckedChanged

        ' Dual sequential shares this layout with dual cyclic: going between the two rebuilds no
        ' frame, while time or single rebuilds what they lack.
        If PreviousType <> 3 Then

            If PreviousType = 0 Then
                'if coming from Time based then show the combo in the event frame
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True

            End If
            If PreviousType <= 1 Then
                'if coming from Single 
                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True

            End If

            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = True
            TAB_TransientData_SecondTransient.TabVisible = True

            'Chage the text on the Tabs from the defaults
            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"
            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"

            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
            TAB_Event.Visible = True
        End If
        PreviousType = 3
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    Private Sub OPT_StartTransient_Single_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_StartTransient_Single.CheckedChanged

        ' Single keeps only the first event. Coming from time (0), its frame is rebuilt; coming
        ' from a dual mode, the first frame stays and the second tabs are hidden.
        If PreviousType <> 1 Then

            If PreviousType = 0 Then
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If

            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = False
            TAB_TransientData_SecondTransient.TabVisible = False
            ' With one transient the tabs drop "First" from their captions; the dual handlers put
            ' the numbered captions back.
            TAB_TransientData_FirstTransient.Text = "Transient"
            TAB_Event_FirstEvent.Text = "Event"
            TAB_Event.Visible = True
        End If
        PreviousType = 1
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    Private Sub OPT_StartTransient_Time_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_StartTransient_Time.CheckedChanged
        ' Time-based start uses no events, so the whole event tab control is hidden along with the
        ' second transient tab. The handler has no Checked or PreviousType test, so it runs on
        ' every change of this option.
        TAB_Event.Visible = False
        TAB_TransientData_SecondTransient.TabVisible = False
        TAB_TransientData_FirstTransient.Text = "Transient"

        ' Setting 0 makes the next event-based mode rebuild the first event frame, and the second
        ' frame when that mode is dual.
        PreviousType = 0
        If HighlightOn Then
            ToggleHighlightTwice()
        End If
    End Sub

    Private Sub OPT_InitialPressure_Head_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        ' The first argument picks the unit family: 0 for head and 1 for pressure, as the head and
        ' pressure handlers pass.
        Call LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
    End Sub

    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        Call LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
    End Sub

    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked

        Me.Cursor = Cursors.WaitCursor

        'Insure we are modifying the correct grid
        Dim g As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim UnitString As String
        ' On the weir model tab, the menu's Tag, set by the area grid that opened it, chooses
        ' upstream or downstream together with the units text for that grid. On the transient tab,
        ' the visible transient grid is the target.
        If TAB_Specs.SelectedTab Is TAB_WeirModel Then
            'Weir Model info tab selected
            If CType(sender, ContextMenuStrip).Tag = "Upstream" Then
                g = GRD_UpstreamArea
                UnitString = CMB_UpstreamAreaUnits.Text
            Else
                g = GRD_DownstreamArea
                UnitString = CMB_DownstreamAreaUnits.Text
            End If
        ElseIf TAB_Specs.SelectedTab Is TAB_Transient Then
            'Transients info tab selected
            If GRD_TransientData_FirstTransient.Visible Then
                g = GRD_TransientData_FirstTransient
            Else
                g = GRD_TransientData_SecondTransient
            End If
        End If

        mEditGrid.Hide()

        ' Process Menu Click Operation from the mEditGrid Context Menu (spreadsheet like menu)
        Select Case e.ClickedItem.Name
            Case mPaste.Name
                Call SpecWindowPasteMultipliers(g)
            Case mClear.Name
                ' Clearing the content also wipes row 0 and column 0, so the headers are rebuilt
                ' next. Area grids get their units from the matching combo's text, and transient
                ' grids from LoadTransientGridHeaders.
                g.Clear(Global.C1.Win.C1FlexGrid.ClearFlags.Content)
                If TAB_Specs.SelectedTab Is TAB_WeirModel Then
                    'Weir Model info tab selected
                    Call LoadAreaGridHeaders(g, UnitString)
                ElseIf TAB_Specs.SelectedTab Is TAB_Transient Then
                    'Transients info tab selected
                    Call LoadTransientGridHeaders()
                End If

            Case mImport.Name
                Dim mode As Integer '0 for weir
                ' mode is never assigned here, so it is passed with its default Integer value of
                ' 0.
                Call SpecWindowImportMultipliers(g, mode)
            Case mCopy.Name
                'copy to clip board as tab separated, formatted to display string


                Dim IncludeHeaders As Boolean = False
                ' With IncludeHeaders false, the copy omits the header cells.
                Call SpecWindowCopyMultipliers(g, IncludeHeaders, False) '2nd false is for NoRTF


            Case mAddTime.Name
                'Add time offset to allow time shifrint with No comp time data
                Call SpecWindowAddTimeOffset(g, Me)
            ' This item runs for the transient grid shown or for the area grid named by the Tag,
            ' as selected above.
            Case mChangeMaxDataPoints.Name
                'Just like Add time but also changes the max number of compdata points
                Call ChangeMaxAllowedDataPoints(g, Me)
        End Select

        ' The default cursor returns once the chosen action has finished.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TAB_TransientData_FirstTransient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TAB_TransientData_FirstTransient.Click
        ' Only the frame of the clicked transient tab is enabled, so input goes to one transient
        ' at a time; the event tab handlers below do the same for the event frames.
        FRM_TransientTab_FirstTransient.Enabled = True
        FRM_TransientTab_SecondTransient.Enabled = False
    End Sub

    Private Sub TAB_TransientData_SecondTransient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TAB_TransientData_SecondTransient.Click
        FRM_TransientTab_FirstTransient.Enabled = False
        FRM_TransientTab_SecondTransient.Enabled = True
    End Sub

    Private Sub TAB_Event_FirstEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TAB_Event_FirstEvent.Click
        FRM_EventTab_FirstEvent.Enabled = True
        FRM_EventTab_SecondEvent.Enabled = False
    End Sub

    Private Sub TAB_Event_SecondEvent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TAB_Event_SecondEvent.Click
        FRM_EventTab_FirstEvent.Enabled = False
        FRM_EventTab_SecondEvent.Enabled = True
    End Sub

    ''' <summary>
    ''' The event tabs and transient data tabs are kept paired, first with first and second with
    ''' second. Any other case falls back to the first pair.
    ''' </summary>
    Private Sub TAB_Event_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TAB_Event.Click
        'Set the Transient Data to match the Event TAB
        If TAB_Event_FirstEvent.IsSelected Then
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        ElseIf TAB_Event_SecondEvent.IsSelected Then
            TAB_TransientData.SelectedTab = TAB_TransientData_SecondTransient
        Else
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        End If
    End Sub

    ''' <summary>
    ''' This is the mirror of TAB_Event_Click, so selecting in either tab control brings the other
    ''' to the matching transient.
    ''' </summary>
    Private Sub TAB_TransientData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TAB_TransientData.Click
        'Set the Event TAB to match the Transient Data TAB
        If TAB_TransientData_FirstTransient.IsSelected Then
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        ElseIf TAB_TransientData_SecondTransient.IsSelected Then
            TAB_Event.SelectedTab = TAB_Event_SecondEvent
        Else
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If
    End Sub

    Private Sub GRD_TransientData_FirstTransient_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_TransientData_FirstTransient.BeforeMouseDown
        ' A right press opens the shared menu at the pointer. Setting e.Cancel stops the grid from
        ' handling the press itself, so the click does not also move the selection or start an
        ' edit.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The area grids' menus hide the time offset item, which the transient tables use.
            mAddTime.Visible = True
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = 1
        End If
    End Sub

    Private Sub GRD_TransientData_FirstTransient_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.SetupEditor
        ' The grid's editor gets the same menu, so a right-click inside a cell being edited shows
        ' the grid menu too.
        GRD_TransientData_FirstTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_TransientData_SecondTransient_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_TransientData_SecondTransient.BeforeMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The second transient grid opens the menu in the same way as the first, leaving the
            ' Tag unchanged, since transient targets are chosen by visibility.
            mAddTime.Visible = True
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = 1
        End If
    End Sub

    Private Sub GRD_TransientData_SecondTransient_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.SetupEditor
        GRD_TransientData_SecondTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_UpstreamVolume_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_UpstreamArea.BeforeMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            'Don't show pressure data points allowed
            mAddTime.Visible = False
            'Indicate this is the upstream vol grid
            mEditGrid.Tag = "Upstream"
            'show grid menu
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = 1
        End If
    End Sub

    Private Sub GRD_UpstreamVolume_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_UpstreamArea.SetupEditor
        'Creates the same right click menu for the grid editor
        GRD_UpstreamArea.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_DownstreamVolume_BeforeMouseDown(sender As Object, e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_DownstreamArea.BeforeMouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            'Don't show pressure data points allowed
            mAddTime.Visible = False
            'Indicate this is the downstream vol grid
            mEditGrid.Tag = "Downstream"
            'show grid menu
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = 1
        End If
    End Sub

    Private Sub GRD_DownstreamVolume_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_DownstreamArea.SetupEditor
        'Creates the same right click menu for the grid editor
        GRD_DownstreamArea.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub CMB_Equation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The controls are rearranged only outside loading, unlike CMB_WeirType's handler, which
        ' always does.
        If LoadFlag = False Then ArrangeControlStates()
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(sender As Object, e As EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        'on double click jump to the pipe
        If LBL_ConnectedPipe_Downstream.Text = "None" Then Exit Sub
        ' The label shows the pipe's tag number, which PipeIndexFromTag maps to an index; the jump
        ' itself reuses the jump button's click handler with that index stored in JumpToPipeIndex.
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text, False))
        Call BTN_Jump_Click(BTN_Jump, New System.EventArgs)
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(sender As Object, e As EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        'on double click jump to the pipe
        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))
        Call BTN_Jump_Click(BTN_Jump, New System.EventArgs)
    End Sub

#End Region

    Private Sub LBL_DownstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
        'If right click show the popup data
        If e.Button = Windows.Forms.MouseButtons.Right Then
            'Show popup data
            Try
                Dim AttachedPipeIndex As Integer
                ' When the label reads "None", the conversion throws, and the empty Catch leaves
                ' no popup.
                AttachedPipeIndex = CType(LBL_ConnectedPipe_Downstream.Text, Integer)

                ' The popup shows the attached pipe's data for as long as the right button is
                ' held; the matching MouseUp hides it.
                globalToolTipShow(objtypesEnum.objtypePipe, AttachedPipeIndex, LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If

    End Sub

    Private Sub LBL_DownstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
        'Hide the PopUp Data
        If e.Button = Windows.Forms.MouseButtons.Right Then globalToolTip.Hide()
    End Sub

    Private Sub LBL_UpstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
        'If right click show the popup data
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Dim AttachedPipeIndex As Integer
                AttachedPipeIndex = CType(LBL_ConnectedPipe_Upstream.Text, Integer)

                globalToolTipShow(objtypesEnum.objtypePipe, AttachedPipeIndex, LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub LBL_UpstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
        'Hide the PopUp Data
        If e.Button = Windows.Forms.MouseButtons.Right Then globalToolTip.Hide()
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
        'If right click show the popup data
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                ' CInt also throws on "None", so a label without a connected pipe gives no popup.
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
        'Hide the PopUp Data
        If e.Button = Windows.Forms.MouseButtons.Right Then globalToolTip.Hide()
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
        'If right click show the popup data
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                ' The upstream connected-pipe label uses the same press-to-show, release-to-hide
                ' popup as the downstream one.
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If

    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
        'Hide the PopUp Data
        If e.Button = Windows.Forms.MouseButtons.Right Then globalToolTip.Hide()
    End Sub
#Region "WeirForm Code"

    ''' <summary>
    ''' The weir type chooses the schematic image from IML_WeirTypes (0 rectangular, 1 V-notch, 2
    ''' suppressed rectangular), the meaning of the notch field and its units, and whether
    ''' contractions can be set. A type not listed in the Select Case leaves the controls as they
    ''' are.
    ''' </summary>
    Private Sub ArrangeControlStates()
        '   This subroutine will arrange the controls
        '   based on what type of weir was selected.

        Select Case CMB_WeirType.AFTListSelectedValue

            Case WEIRC.WeirTypes.RECT
                'Show correct image for weir
                IMG_WeirSchematic.Image = IML_WeirTypes.Images(0)

                ' Change notch width label, clear combobox, update units
                LBL_NotchWidth.Text = "Notch Width (L):"
                ' For both rectangular types the notch field is a width, so the combo is filled
                ' with length units.
                Load_Length_Units(CMB_NotchWidthUnits)

                ' Enable combobox, for contractions
                LBL_NumContractions.Enabled = True
                CMB_NumContractions.Enabled = True
                LBL_NumContractEx.Enabled = True

            Case WEIRC.WeirTypes.VTRI
                'Show correct image for weir
                IMG_WeirSchematic.Image = IML_WeirTypes.Images(1)
                ' Change notch width label, clear combobox, indicate angle
                LBL_NotchWidth.Text = "Notch Angle (Θ):"
                With CMB_NotchWidthUnits
                    ' For the V-notch the field is an angle, so the combo is refilled between
                    ' BindStart and BindEnd with the single entry "Degrees", value 0.
                    .BindStart()
                    .AFTListAdd("Degrees", 0)
                    .BindEnd()
                End With

                ' Disable contractions, set to zero
                LBL_NumContractions.Enabled = False
                ' Contractions stay enabled only for the plain rectangular type; the V-notch and
                ' suppressed types disable the label, the combo and the example label.
                CMB_NumContractions.Enabled = False
                LBL_NumContractEx.Enabled = False
            Case WEIRC.WeirTypes.SUPPRESSED_RECT
                'Show correct image for weir
                IMG_WeirSchematic.Image = IML_WeirTypes.Images(2)

                ' Change notch width label, clear combobox, update units
                LBL_NotchWidth.Text = "Notch Width (L):"
                Load_Length_Units(CMB_NotchWidthUnits)

                ' Disable contractions, set to zero
                LBL_NumContractions.Enabled = False
                CMB_NumContractions.Enabled = False
                LBL_NumContractEx.Enabled = False
        End Select
    End Sub

    Private Sub CMB_WeirType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_WeirType.SelectedIndexChanged
        'Call Sub to arrange the state of controls
        Call ArrangeControlStates()
    End Sub

    Private Sub LBL_TankHeightExplanation_Click(sender As Object, e As EventArgs) Handles LBL_TankHeightExplanation.Click

    End Sub


    Private Sub ArrangeForm()
        'Nothing on this form is changes with degasification
        FRM_ReferencePressure.Visible = False
        CHK_ReferencePressure.Visible = False
    End Sub

#End Region
End Class
