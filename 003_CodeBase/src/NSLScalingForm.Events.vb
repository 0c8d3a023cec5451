Imports DevExpress.XtraCharts
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraEditors
Partial Friend Class NSLScalingForm
	Inherits System.Windows.Forms.Form

    Private Sub BTN_AllLaminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_AllLaminar.Click

        SetLaminarRows()

    End Sub

    ''' <summary>
    ''' Rows 0 to 2 are header rows, so data starts at row 3. The regime column is written by index
    ''' 3.
    ''' </summary>
    Private Sub SetLaminarRows(Optional ByVal startrow As Integer = 3)

        With GRD_Data
            For i As Int64 = startrow To .Rows - 1
                .TextMatrix(i, DataColumns.colFlowRegime) = "Laminar"
            Next i
        End With

        ' Any regime change invalidates the plotted curve, so the series are cleared.
        GRA_Curve.Series.Clear()

    End Sub

    Private Sub BTN_CopyXYData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CopyXYData.Click

        CopyGraphData(GRA_Curve, Nothing)

    End Sub

	Private Sub BTN_CustomGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CustomGraph.Click

        ' The flag is set before the designer opens, so it stays True even if the designer is
        ' closed without changes.
        GraphHasBeenCustomizedHere = True
        Dim graphdesigner As New Designer.ChartDesigner(GRA_Curve)
        graphdesigner.ShowDialog()

	End Sub

	Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click

        Dim message As String
        Dim LocalRowIndex As Integer
        Dim NumValidRows As Integer

        ' Zero turbulent points is allowed. Only exactly one blocks acceptance.
        If NumTurbulent = 1 Then
            message = "Cannot have a single turbulent data point because turbulent interpolation cannot be performed with a single point. " & _
            "Either add more turbulent data points are make the turbulent point laminar."
            ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        'check for valid inner diameter
        If Common.CSingle(TXT_InnerDiameter.Text, False, False) <= 0! Then
            ' Zero, negative or unparsable diameters are rejected here.
            message = "Data not entered for Test Pipe Diameter. Cannot accept test data."
            ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
            Exit Sub
        End If

        'Check for valid number of data points

        With GRD_Data
            NumValidRows = 0

            ' A row counts as valid when both flow and pressure drop hold text. The text is not
            ' checked as numeric here.
            For LocalRowIndex = 3 To .Rows - 1
                If String.IsNullOrEmpty(.TextMatrix(LocalRowIndex, DataColumns.colFlow)) = True Or String.IsNullOrEmpty(.TextMatrix(LocalRowIndex, DataColumns.colPressureHead)) = True Then
                    Continue For
                End If
                Incr(NumValidRows)
                If NumValidRows >= 2 Then Exit For 'don't waste time counting the rest
            Next

            ' With fewer than two counted rows the form stays open.
            If NumValidRows <= 1 Then
                message = "At least two valid test data points are needed."
                ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                Exit Sub
            End If

        End With

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

	End Sub

    Private Sub BTN_PrintGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PrintGraph.Click
        ' Printing errors are ignored and the dialog stays usable.
        On Error Resume Next
        PrintGeneralGraph(GRA_Curve, ExportEnum.none)
    End Sub

    Private Sub CHK_CrossPlotCorrelation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_CrossPlotCorrelation.CheckedChanged

        If CHK_CrossPlotCorrelation.Checked = False Then
            ' Unchecking disables the frame and clears its option choices.
            EnableControlsInContainer(Me, FRM_CrossPlotCorrelation, False, False, True)
            ClearOptions(FRM_CrossPlotCorrelation)

        Else
            EnableControlsInContainer(Me, FRM_CrossPlotCorrelation, True, False, True)

            ' When the box is checked and no correlation is chosen, Power is the default.
            If OPT_CrossPlotCorrelation_Power.Checked = False And OPT_CrossPlotCorrelation_Bingham.Checked = False Then
                OPT_CrossPlotCorrelation_Power.Checked = True
            End If

        End If

    End Sub

    Private Sub CHK_ScaleupPlots_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_ScaleupPlots.CheckedChanged

        ' The graph is cleared on both check and uncheck, because the plot set changes either way.
        GRA_Curve.Series.Clear()

        If CHK_ScaleupPlots.Checked Then
            EnableControlsInContainer(Me, FRM_ScaleupPlots, True, False, False)

            If OPT_PlotScaleUp_Multiple.Checked = False And OPT_PlotScaleUp_Single.Checked = False Then
                OPT_PlotScaleUp_Single.Checked = True
            End If

        Else
            ' Options are cleared before the frame is disabled.
            ClearOptions(FRM_ScaleupPlots)
            EnableControlsInContainer(Me, FRM_ScaleupPlots, False, False, False)

            'if user earlier used table to enter D2,material, and e/D, then he decided to unclick the masterpipe so the graph can be plotted from tabl values, reset the graphID back to blank
            If CMB_GraphPipeMaterial.Text = "(User Specified)" Then
                TXT_GraphID.Text = ""
            End If
        End If

    End Sub

    Private Sub CHK_Turbulent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_Turbulent.CheckedChanged

        AllTurbulentAfterFirstTurbulent()

        GRA_Curve.Series.Clear()

    End Sub

    Private Sub CMB_InnerDiameterUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_InnerDiameterUnits.SelectedIndexChanged
        'this sub is parallel to similar subs in Check Meter and OrferPlate for its respective length units combos
        With CMB_InnerDiameterUnits
            ' Errors are skipped only in EXE_Mode. Otherwise they surface.
            If EXE_Mode Then
                On Error Resume Next
            End If

            ' Unknown units leave the method before the Tag update below, so the last known units
            ' stay as the prior value for the next conversion.
            If Not UnitsExist(.Text) Then Exit Sub

            If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then

                ' Converts only when the units combo text is non-empty and not "(User Specified)".
                If IsMSTSelected(CMB_InnerDiameterUnits) Then

                    Dim NewUnits As String = .Text 'new value
                    Dim PriorUnits As String = CStr(.Tag) 'prior value
                    Dim PriorNumber As Single = Common.CSingle(TXT_InnerDiameter.Text, False, False)

                    If Not String.IsNullOrEmpty(PriorUnits) And Not String.IsNullOrEmpty(NewUnits) Then 'there is valid data
                        ' Converts through feet, so both factors must come from the same UNITS
                        ' table. For example, 6 in gives 0.5 ft, which gives 152.4 mm.
                        Dim NewNumber As Single = PriorNumber * UNITS.Convert_To_Feet(PriorUnits) * UNITS.Convert_From_Feet(NewUnits)
                        TXT_InnerDiameter.Text = CStr(NewNumber)
                    Else
                        ' Without a prior unit there is no base to convert from, so the diameter
                        ' is blanked rather than relabelled.
                        TXT_InnerDiameter.Text = ""
                    End If

                End If

            End If

            'update current index to be the prior value for the next time
            .Tag = .Text
        End With
    End Sub

    Private Sub CMB_XUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_XUnits.SelectedIndexChanged
        'nothing  happens here because graph just "sees" linear scale like the meters from a flow perspective.
        'conversion is only done on data entry.. say meters to feet.. the feet is a unit conversion of the meters

    End Sub

    Private Sub CMB_YUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_YUnits.SelectedIndexChanged
        'nothing happens here because graph just "sees" linear scale like the meters from a flow perspective.
        'conversion is only done on data entry.. say meters to feet.. the feet is a unit conversion of the meters

    End Sub

    Private Sub GRD_Data_AfterEdit(sender As Object, e As RowColEventArgs) Handles GRD_Data.AfterEdit
        'event is fired after each cell edited

        ColOnFocus = 0
        ' Focus tracking is reset and the graph cleared after every cell edit, since any new value
        ' makes the curve stale.
        RowOnFocus = 0

        GRA_Curve.Series.Clear()

    End Sub

    Private Sub GRD_Data_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_Data.BeforeMouseDown
        ' Right-click opens the edit menu where the click happened.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            ' Cancelling stops the grid from also handling the right-click itself.
            e.Cancel = True
        End If
    End Sub


    Private Sub GRD_Data_SetupEditor(sender As Object, e As RowColEventArgs) Handles GRD_Data.SetupEditor
        'this event is called before the editor is shown. we must assign the gridmenu here, right before the editor is shown
        GRD_Data.Editor.ContextMenuStrip = mEditGrid

    End Sub

 
    Private Sub GRD_Data_BeforeEdit(sender As Object, e As RowColEventArgs) Handles GRD_Data.BeforeEdit
        'this event not use to copy current cell data to prior cell data, rather is used to switch the cell combo list
        'based on the selection from a prior cell. also used to disable cell entry
        'this routine complements the one in calcs.InitGrid

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim CancelEdit As Boolean

        With GRD_Data
            ' The list is reset on every edit so that a list from a previously edited cell never
            ' carries over into this one.
            .ComboList = ""
            CancelEdit = False

            'these cells are never editable
            If e.Col = CInt(DataColumns.colFixed) Or e.Row = 0 Then
                CancelEdit = True
                Return
            End If

            'first line cells
            If e.Col = CInt(DataColumns.colFlowRegime) And (e.Row = DataRows.rowParameter Or e.Row = DataRows.rowParameterUnits) Then
                CancelEdit = True
                Return
            End If

            'second line cells
            Select Case e.Row
                Case 1
                    Select Case e.Col
                        Case CInt(DataColumns.colFlow)
                            ' Row 1 picks which quantity the column holds, and row 2 below offers
                            ' units for that choice.
                            .ComboList = FlowParameterText(ParameterEnum.MassFlowRate, 2) & "|" & FlowParameterText(ParameterEnum.FlowVelocity, 2) & "|" & FlowParameterText(ParameterEnum.VolumetricFlowrate, 2) & "|" & FlowParameterText(ParameterEnum.ReducedVelocity, 2)

                        Case CInt(DataColumns.colPressureHead)
                            .ComboList = PressureParameterText(ParameterEnum.Head_Gradient, 2, 2, False) & "|" & PressureParameterText(ParameterEnum.Pressure_Absolute, 2, 2, False) & "|" & PressureParameterText(ParameterEnum.Pressure_Gradient, 2, 2, False)

                    End Select

                    If CancelEdit = True Then
                        Exit Sub
                    End If

                Case 2
                    Select Case e.Col
                        Case CInt(DataColumns.colFlow)
                            ' The unit list follows the parameter text chosen in row 1. If that
                            ' text matches none of the four cases, the cell gets no list.
                            Select Case GetFlowTypeFromText(.TextMatrix(1, CInt(DataColumns.colFlow)))
                                Case ParameterEnum.FlowVelocity
                                    .ComboList = GetAllUnitString(UNIT_TYPE_VELOCITY)
                                Case ParameterEnum.MassFlowRate
                                    .ComboList = GetAllUnitString(UNIT_TYPE_FLOW_RATE_MASS)
                                Case ParameterEnum.VolumetricFlowrate
                                    .ComboList = GetAllUnitString(UNIT_TYPE_FLOW_RATE_VOL)
                                Case ParameterEnum.ReducedVelocity
                                    .ComboList = Join(TimeInverseUnits, "|")
                            End Select

                        Case CInt(DataColumns.colPressureHead)

                            Select Case GetPressureTypeFromText(.TextMatrix(1, CInt(DataColumns.colPressureHead)))
                                Case ParameterEnum.Head_Gradient
                                    .ComboList = GetAllUnitString(UNIT_TYPE_HEAD_GRADIENT)
                                Case ParameterEnum.Pressure_Gradient
                                    .ComboList = GetAllUnitString(UNIT_TYPE_DP_DL)
                                Case ParameterEnum.Pressure_Absolute
                                    .ComboList = GetAllUnitString(UNIT_TYPE_PRES_ABS)

                            End Select
                    End Select

                    If CancelEdit = True Then
                        Exit Sub
                    End If

                Case Else
                    If e.Col = CInt(DataColumns.colFlowRegime) Then
                        ' In data rows only the regime column gets a fixed list. Flow and pressure
                        ' drop are typed freely.
                        .ComboList = "Laminar|Turbulent"

                        If CancelEdit = True Then
                            Exit Sub
                        End If
                    End If


            End Select

        End With
    End Sub

    Private Sub BTN_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Cancel.Click

        ' Cancel sets its result explicitly before closing.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

	Private Sub BTN_Graph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Graph.Click

        UpdateGraph()
        TAB_Data.SelectedTab = TAB_Graph

	End Sub

	Private Sub BTN_UpdateGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UpdateGraph.Click
        UpdateGraph()
	End Sub

    Private Sub BTN_Help_Click(sender As Object, e As EventArgs) Handles BTN_Help.Click
        Get_Help(5004)
    End Sub

    Private Sub OPT_CrossPlotCorrelation_Bingham_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_CrossPlotCorrelation_Bingham.CheckedChanged

        ' Skips redraws while the form is loading.
        If LoadFlag Then Exit Sub

        ' CheckedChanged also fires on the option being unchecked. This guard leaves one redraw
        ' per switch.
        If OPT_CrossPlotCorrelation_Bingham.Checked = False Then Exit Sub

        'always updates the graph here, even if user is on the data tab
        UpdateGraph()

    End Sub

    Private Sub OPT_CrossPlotCorrelation_Power_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_CrossPlotCorrelation_Power.CheckedChanged

        If LoadFlag Then Exit Sub

        If OPT_CrossPlotCorrelation_Power.Checked = False Then Exit Sub

        'always updates the graph here, even if user is on the data tab
        UpdateGraph()

    End Sub

    Private Sub OPT_GraphType_Linear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_GraphType_Linear.CheckedChanged

        If LoadFlag Then Exit Sub

        If OPT_GraphType_Linear.Checked = False Then Exit Sub

        CHK_CrossPlotCorrelation.Enabled = True
        ' Re-enables the correlation frame only if its checkbox is already checked.
        EnableControlsInContainer(Me, FRM_CrossPlotCorrelation, IsCheckBoxChecked(CHK_CrossPlotCorrelation), False, True)

        'always updates the graph here, even if user is on the data tab
        UpdateGraph()

    End Sub

    Private Sub OPT_GraphType_Log_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_GraphType_Log.CheckedChanged

        If LoadFlag Then Exit Sub

        If OPT_GraphType_Log.Checked = False Then Exit Sub

        'if in log log, correlation equation only has one criteria, the goal seek value
        EnableControlsInContainer(Me, FRM_CrossPlotCorrelation, False, False, True)
        CHK_CrossPlotCorrelation.Enabled = False

        'always updates the graph here, even if user is on the data tab
        UpdateGraph()
    End Sub

    Private Sub OPT_PlotScaleUp_Multiple_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_PlotScaleUp_Multiple.CheckedChanged

        ' The second-material frame is disabled and the graph ID reset before the LoadFlag check,
        ' so this also applies while loading.
        If not OPT_PlotScaleUp_Multiple.Checked then exit Sub
        EnableControlsInContainer(Me, FRM_SecondMaterial, False, False, False)

        'if user earlier used table to enter D2,material, and e/D, then he decided to update the graph from the table instead, reset the graphID back to blank
        if CMB_GraphPipeMaterial.Text = "(User Specified)" Then
            TXT_GraphID.Text = ""
        End If

        If LoadFlag Then Exit Sub

        GRA_Curve.Series.Clear()

    End Sub

    Private Sub OPT_PlotScaleUp_Single_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_PlotScaleUp_Single.CheckedChanged

        If not OPT_PlotScaleUp_Single.Checked Then Exit Sub
        ' The frame is enabled before the LoadFlag check, so a loaded Single setting restores its
        ' enabled state.
        EnableControlsInContainer(Me, FRM_SecondMaterial, True, False, False)
        If LoadFlag Then Exit Sub

        GRA_Curve.Series.Clear()

    End Sub

    ''' <summary>
    ''' Returns False for an empty combo or for "(User Specified)", and True for anything else.
    ''' </summary>
    Private Function IsMSTSelected(localcombo As AFTComboBox) As Boolean
        Dim retval As Boolean
        'Purpose: True when combo box is selected and does not have the string "(User Specified)"

        If String.IsNullOrEmpty(localcombo.Text) Or localcombo.Text = "(User Specified)" Then retval = False Else retval = True

        Return retval
    End Function

    ''' <summary>
    ''' Clicking the chart redraws it from the current data.
    ''' </summary>
    Private Sub GRA_Curve_Click(sender As Object, e As EventArgs) Handles GRA_Curve.Click
        UpdateGraph()

    End Sub

    Private Sub BTN_EditGrid_Click(sender As Object, e As EventArgs) Handles BTN_EditGrid.Click
        ' Opens the menu just below the button.
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    Private Sub ClearGrid()
        With GRD_Data
            ' Clears flow and pressure drop text from the first data row down. Header rows 0 to 2
            ' keep their parameter and unit choices.
            .Cell(CellPropertySettings.flexcpText, 3, DataColumns.colFlow, .Rows - 1, DataColumns.colPressureHead) = ""
        End With

        ' Calls the handler directly so every data row goes back to Laminar and the stale graph is
        ' dropped.
        BTN_AllLaminar_Click(BTN_AllLaminar, New EventArgs)
        GRA_Curve.Series.Clear()

    End Sub



End Class
