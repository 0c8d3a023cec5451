' Defines the input handlers for a scaling form. The form holds a grid of flow and pressure points
' with a flow-regime column, plus option buttons and combo boxes that pick the graph's parameters
' and units, and pipe material, size, type and inner-diameter inputs. ArrangeForm lays out the
' grid and fills defaults, then SetConstantGridHeaders rebuilds the header row from the parameter
' chosen in row 1. The shared LoadFlag is saved, raised while lists are rebuilt and restored, so
' the SelectedIndexChanged handlers load unit lists but skip UpdateGraph during a load. Any change
' to grid data or a diameter text clears the series in GRA_Curve, so an old curve is never left on
' show.
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class NSLScalingForm
    Inherits System.Windows.Forms.Form

#Region "Form Initialization"

    ''' <summary>
    ''' Rebuilds the three-line header of the flow and pressure columns: the heading, the parameter
    ''' name found from the text in row 1, and the units row text in parentheses. It runs at the end
    ''' of ArrangeForm and after every combo change in the grid, so the header always matches the
    ''' parameter and units rows.
    ''' </summary>
    Private Sub SetConstantGridHeaders()
        ' In EXE_Mode, errors inside this routine are skipped and the next line runs. In other
        ' modes they are raised to the caller.
        If EXE_Mode Then On Error Resume Next
        ' Row 1 holds the parameter text. The JUNCTION helpers turn that text back into a
        ' parameter type, and the type picks the header label.
        Dim FlowType As Integer = JUNCTION.GetFlowTypeFromText(GRD_Data.Cell(CellPropertySettings.flexcpText, 1, DataColumns.colFlow))
        Dim PressureType As Integer = JUNCTION.GetPressureTypeFromText(GRD_Data.Cell(CellPropertySettings.flexcpText, 1, DataColumns.colPressureHead))
        With GRD_Data
            .TextMatrix(0, DataColumns.colFlow) = "Flow" & vbCrLf & FlowParameterText(FlowType, 2) & vbCrLf & _
                            "(" & GRD_Data.Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, DataColumns.colFlow) & ")"
            ' This replaces the "Pressure" header that ArrangeForm writes earlier with
            ' "Head/Pressure".
            .TextMatrix(0, DataColumns.colPressureHead) = "Head/Pressure" + vbCrLf + PressureParameterText(PressureType, 2, 2, False) + vbCrLf + _
                             "(" + GRD_Data.Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, DataColumns.colPressureHead) + ")"
        End With
    End Sub

    ''' <summary>
    ''' Arranges final form details
    ''' </summary>
    Private Sub ArrangeForm()
        'Arrange form objects
        'Arrange form objects
        If EXE_Mode Then On Error Resume Next
        ' Lays out the grid as four columns: fixed labels, flow, pressure/head and flow regime. It
        ' fills header and default text, then resets the graph options and sizes the grid.
        SetFormStyles(Me, 0)

        Dim I As Integer
        Dim J As Long
        With GRD_Data
            .Cols = 4
            ' Rows 0 and 1 stay in view when scrolling. Row 0 keeps its 45-pixel height for the
            ' three-line header, while the loop below sets every other row to 17.
            .FrozenRows = 2
            .RowHeight(0) = 45
            .ColWidth(DataColumns.colFixed) = 60
            .FixedAlignment(DataColumns.colFixed) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(DataColumns.colFixed) = AlignmentSettings.flexAlignCenterBottom
            .TextMatrix(DataRows.rowParameter, DataColumns.colFixed) = "Parameter"
            .TextMatrix(DataRows.rowParameterUnits, DataColumns.colFixed) = "Units"
            ' Numbers the data rows from 1. For example, row 3 shows 1 and row 4 shows 2, because
            ' rows 0 to 2 are the header, parameter and units rows.
            For I = 3 To .Rows - 1
                .TextMatrix(I, DataColumns.colFixed) = I - 2
            Next I
            .FixedAlignment(DataColumns.colFlow) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(DataColumns.colFlow) = AlignmentSettings.flexAlignRightBottom
            For J = 1 To (.Rows - 1)
                .RowHeight(J) = 17
            Next J

            'FLOW & PRESSURE HEAD COLUMNS
            For I = DataColumns.colFlow To DataColumns.colPressureHead
                ' The parameter and units cells of both value columns get data 1 and left
                ' alignment, while their data rows stay right-aligned.
                .Cell(CellPropertySettings.flexcpData, DataRows.rowParameter, I) = 1
                .Cell(CellPropertySettings.flexcpData, DataRows.rowParameterUnits, I) = 1
                .Cell(CellPropertySettings.flexcpAlignment, DataRows.rowParameter, I) = AlignmentSettings.flexAlignLeftCenter
                .Cell(CellPropertySettings.flexcpAlignment, DataRows.rowParameterUnits, I) = AlignmentSettings.flexAlignLeftCenter
                .FixedAlignment(I) = AlignmentSettings.flexAlignCenterBottom
                .ColAlignment(I) = AlignmentSettings.flexAlignRightBottom
                .ColWidth(I) = 120
            Next I

            'Flow Regime
            .ColWidth(DataColumns.colFlowRegime) = 94
            .FixedAlignment(DataColumns.colFlowRegime) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(DataColumns.colFlowRegime) = AlignmentSettings.flexAlignRightBottom

            'Headers
            Dim UseHeaderDefault As Boolean = False
            Dim UseUnitHeaderDefault As Boolean = False
            ' The default flow parameter is velocity, in the preferred velocity units. The default
            ' pressure parameter below is head gradient, in the preferred head-gradient units.
            .Cell(CellPropertySettings.flexcpText, DataRows.rowParameter, DataColumns.colFlow) = _
              FlowParameterText(ParameterEnum.FlowVelocity, 2)
            .Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, DataColumns.colFlow) = ParameterData.PreferredUnits(UNIT_TYPE_VELOCITY)

            ' The header text written here is only provisional. SetConstantGridHeaders, called
            ' near the end of this routine, overwrites it from the row 1 text.
            .TextMatrix(0, DataColumns.colFlow) = "Flow" & vbCrLf & _
                            FlowParameterText(ParameterEnum.FlowVelocity, 1) & vbCrLf & _
                            AddParen(GRD_Data.Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, DataColumns.colFlow), False)

            .Cell(CellPropertySettings.flexcpText, DataRows.rowParameter, DataColumns.colPressureHead) = _
              PressureParameterText(ParameterEnum.Head_Gradient, 2, 2, False)
            .Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, DataColumns.colPressureHead) = ParameterData.PreferredUnits(UNIT_TYPE_HEAD_GRADIENT)


            .TextMatrix(0, DataColumns.colPressureHead) = "Pressure" & vbCrLf & _
                            PressureParameterText(ParameterEnum.Head_Gradient, 2, 2, False) & vbCrLf & _
                            AddParen(GRD_Data.Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, _
                                                   DataColumns.colPressureHead), False)

            'Flow Regime Defaults
            .Cell(CellPropertySettings.flexcpText, 0, DataColumns.colFlowRegime) = "Flow" & vbCrLf & "Regime" & vbCrLf
            ' The regime column has no parameter or units, so those two cells are only shaded.
            .Cell(CellPropertySettings.flexcpBackColor, DataRows.rowParameter, DataColumns.colFlowRegime) = SystemColors.ButtonFace
            .Cell(CellPropertySettings.flexcpBackColor, DataRows.rowParameterUnits, DataColumns.colFlowRegime) = SystemColors.ButtonFace

            ' Every data row starts with the regime "Laminar" and data value 1 in the regime
            ' column.
            For J = 3 To (.Rows - 1)
                .Cell(CellPropertySettings.flexcpData, J, DataColumns.colFlowRegime) = 1
                .Cell(CellPropertySettings.flexcpAlignment, J, DataColumns.colFlowRegime) = AlignmentSettings.flexAlignLeftCenter
                .Cell(CellPropertySettings.flexcpText, J, DataColumns.colFlowRegime) = "Laminar"
            Next J
        End With

        ' The graph starts as a linear plot with default curve styles.
        Call ClearOptions(TAB_Graph)
        OPT_GraphType_Linear.Checked = True

        With GRA_Curve
            .SetDefaultStyle(True, Nothing, Nothing)
            .SetDefaultLinesStyle(-1, 0)
        End With

        Call ClearOptions(FRM_ScaleupPlots)
        Call ClearOptions(FRM_CrossPlotCorrelation)
        ' Setting each check box True and then False makes it end unchecked, and raises at least
        ' one CheckedChanged event whatever its starting state.
        CHK_CrossPlotCorrelation.Checked = True
        CHK_CrossPlotCorrelation.Checked = False
        CHK_ScaleupPlots.Checked = True
        CHK_ScaleupPlots.Checked = False

        ' This runs after the defaults above, so the final header comes from the row 1 parameter
        ' and row 2 units.
        SetConstantGridHeaders()

        ' The grid is sized last, once all header and cell text is in place.
        Call SizeGridGeneric(GRD_Data, 10, 0, False, False)

    End Sub
#End Region

    ''' <summary>
    ''' Runs when a grid combo closes. It commits the chosen text, keeps the units row in step with
    ''' a new flow or pressure parameter, and hands a regime change in a data row to
    ''' AllTurbulentAfterFirstTurbulent. It ends by rebuilding the headers.
    ''' </summary>
    Private Sub GRD_Data_ComboCloseUp(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Data.ComboCloseUp
        If EXE_Mode Then On Error Resume Next
        'Purpose: Respond after a combobox item has been selected
        Dim LastSelectedText As String

        ' The series is cleared before the no-change test, so even closing a combo on the same
        ' value removes the plotted curve.
        GRA_Curve.Series.Clear()
        With GRD_Data
            ' If nothing changed, the handler returns here, so the focus reset and the header
            ' rebuild are skipped.
            If .EditText = .TextMatrix(e.Row, e.Col) Then Exit Sub
            LastSelectedText = .EditText
            ' The edit text is written into the cell first, because the lookups below read the
            ' cell text, not the editor.
            .TextMatrix(e.Row, e.Col) = .EditText

            Select Case e.Row
                Case DataRows.rowParameter
                    'Was a parameter selected in the combobox?
                    Select Case e.Col

                        'Changes based on whether Flow Parameter is Mass Flow rate, Volumetric Flow Rate, or Velocity
                        Case DataColumns.colFlow

                            ' Each flow type sets its matching preferred units in the units row.
                            ' Reduced velocity uses the first inverse-time unit. A text that
                            ' matches none of these cases leaves the units unchanged.
                            Select Case JUNCTION.GetFlowTypeFromText(.Cell(CellPropertySettings.flexcpText, e.Row, e.Col))
                                Case ParameterEnum.MassFlowRate
                                    .Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, e.Col) = _
                                      ParameterData.PreferredUnits(UNIT_TYPE_FLOW_RATE_MASS)
                                Case ParameterEnum.FlowVelocity
                                    .Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, e.Col) = _
                                      ParameterData.PreferredUnits(UNIT_TYPE_VELOCITY)
                                Case ParameterEnum.VolumetricFlowrate
                                    .Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, e.Col) = _
                                      ParameterData.PreferredUnits(UNIT_TYPE_FLOW_RATE_VOL)
                                Case ParameterEnum.ReducedVelocity
                                    .Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, e.Col) = _
                                      TimeInverseUnits(0)
                            End Select

                        ' Pressure works the same way. Head gradient, pressure gradient and
                        ' absolute pressure each set their own preferred units.
                        Case DataColumns.colPressureHead
                            'Changes based on whether Pressure Parameter is Pressure Gradient or Absolute Pressure
                            Select Case JUNCTION.GetPressureTypeFromText(.Cell(CellPropertySettings.flexcpText, e.Row, e.Col))
                                Case ParameterEnum.Head_Gradient
                                    .Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, e.Col) = _
                                      ParameterData.PreferredUnits(UNIT_TYPE_HEAD_GRADIENT)
                                Case ParameterEnum.Pressure_Gradient
                                    .Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, e.Col) = _
                                      ParameterData.PreferredUnits(UNIT_TYPE_DP_DL)
                                Case ParameterEnum.Pressure_Absolute
                                    .Cell(CellPropertySettings.flexcpText, DataRows.rowParameterUnits, e.Col) = _
                                      ParameterData.PreferredUnits(UNIT_TYPE_PRES_ABS)
                            End Select

                    End Select

                ' Rows below the units row are data rows. There, only the regime column reacts.
                Case Is > DataRows.rowParameterUnits
                    'Was a regime selected in the combobox
                    Select Case e.Col
                        Case DataColumns.colFlowRegime

                            Call AllTurbulentAfterFirstTurbulent()

                    End Select
            End Select

            .Refresh()

        End With

        ' Clears the stored focus cell to row 0, column 0 after the grid is updated.
        RowOnFocus = 0
        ColOnFocus = 0

        ' The headers are rebuilt here so they show the new parameter and units.
        SetConstantGridHeaders()
    End Sub

    ''' <summary>
    ''' Checks typed values only in the data rows of the flow and pressure columns. An empty entry
    ''' is accepted. For example, "12.5" passes, while "abc" shows a message and sets e.Cancel so
    ''' the editor stays open.
    ''' </summary>
    Private Sub GRD_Data_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_Data.ValidateEdit
        'Purpose: Respond after you edit a cell in a grid and then move off the cell.
        Dim CancelEdit As Boolean

        With GRD_Data
            If e.Row > DataRows.rowParameterUnits And (e.Col = DataColumns.colFlow Or e.Col = DataColumns.colPressureHead) Then

                If String.IsNullOrEmpty(.EditText) Then
                    'Only numeric values are allowed in the columns
                ElseIf Not IsNumeric(.EditText) Then
                    COMMON.ShowMessage("Only real numbers are allowed. Please enter a new value.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing)
                    CancelEdit = True
                    e.Cancel = CancelEdit
                    Exit Sub
                End If
                CancelEdit = False
            End If
        End With
    End Sub

#Region "User Preferences Options"


    ''' <summary>
    ''' Runs only when this option becomes checked. It reduces the flow list to velocity and the
    ''' pressure list to head gradient, selects both, and then redraws unless a load is in progress.
    ''' </summary>
    Private Sub OPT_GraphParameter_Jm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_GraphParameter_Jm.CheckedChanged
        If OPT_GraphParameter_Jm.Checked = False Then Exit Sub

        Dim LastFlagValue As Boolean
        ' The caller's LoadFlag is kept so a load already in progress stays one after the lists
        ' are rebuilt.
        LastFlagValue = LoadFlag

        With CMB_SlurryFlowParameter
            ' LoadFlag is True while the list is rebuilt, so the SelectedIndexChanged handlers
            ' skip UpdateGraph.
            LoadFlag = True
            .BindStart()
            .AFTListAdd(JUNCTION.FlowParameterText(ParameterEnum.FlowVelocity, 0), -1)
            .BindEnd()
            ' The flag is restored before the item is selected, so any handler that the selection
            ' triggers sees the caller's flag.
            LoadFlag = LastFlagValue
            .AFTListSetSelectedItem(JUNCTION.FlowParameterText(ParameterEnum.FlowVelocity, 0), True)
        End With

        With CMB_SlurryPressureParameter
            LoadFlag = True
            .BindStart()
            .AFTListAdd(JUNCTION.PressureParameterText(ParameterEnum.Head_Gradient, 2, 0, False), 1)
            .BindEnd()
            .BindEnd()
            LoadFlag = LastFlagValue
            .AFTListSetSelectedItem(JUNCTION.PressureParameterText(ParameterEnum.Head_Gradient, 2, 0, False), True)
        End With

        If LoadFlag Then Exit Sub

        UpdateGraph()
    End Sub

    ''' <summary>
    ''' Offers the full lists: four flow parameters and three pressure parameters. The defaults are
    ''' velocity and head gradient.
    ''' </summary>
    Private Sub OPT_GraphParameter_Other_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_GraphParameter_Other.CheckedChanged
        If OPT_GraphParameter_Other.Checked = False Then Exit Sub

        Dim LastFlagValue As Boolean
        LastFlagValue = LoadFlag

        With CMB_SlurryFlowParameter
            LoadFlag = True
            .BindStart()
            .AFTListAdd(JUNCTION.FlowParameterText(ParameterEnum.MassFlowRate, 0), -1)
            .AFTListAdd(JUNCTION.FlowParameterText(ParameterEnum.FlowVelocity, 0), -1)
            .AFTListAdd(JUNCTION.FlowParameterText(ParameterEnum.VolumetricFlowrate, 0), -1)
            .AFTListAdd(JUNCTION.FlowParameterText(ParameterEnum.ReducedVelocity, 0), -1)
            .BindEnd()
            LoadFlag = LastFlagValue
            .AFTListSetSelectedItem(JUNCTION.FlowParameterText(ParameterEnum.FlowVelocity, 0), True)
        End With

        With CMB_SlurryPressureParameter
            LoadFlag = True
            .BindStart()
            .AFTListAdd(JUNCTION.PressureParameterText(ParameterEnum.Head_Gradient, 2, 0, False), -1)
            .AFTListAdd(JUNCTION.PressureParameterText(ParameterEnum.Pressure_Gradient, 2, 0, False), -1)
            .AFTListAdd(JUNCTION.PressureParameterText(ParameterEnum.Pressure_Absolute, 2, 0, False), -1)
            .BindEnd()
            LoadFlag = LastFlagValue
            .AFTListSetSelectedItem(JUNCTION.PressureParameterText(ParameterEnum.Head_Gradient, 2, 0, False), True)
        End With

        If LoadFlag Then Exit Sub

        UpdateGraph()

    End Sub

    ''' <summary>
    ''' Limits the lists to reduced velocity and absolute pressure, and selects both.
    ''' </summary>
    Private Sub OPT_GraphParameter_Tau_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_GraphParameter_Tau.CheckedChanged
        If OPT_GraphParameter_Tau.Checked = False Then Exit Sub

        Dim LastFlagValue As Boolean
        LastFlagValue = LoadFlag

        With CMB_SlurryFlowParameter
            LoadFlag = True
            .BindStart()
            .AFTListAdd(JUNCTION.FlowParameterText(ParameterEnum.ReducedVelocity, 0), -1)
            .BindEnd()
            LoadFlag = LastFlagValue
            .AFTListSetSelectedItem(JUNCTION.FlowParameterText(ParameterEnum.ReducedVelocity, 0), True)
        End With

        With CMB_SlurryPressureParameter
            LoadFlag = True
            .BindStart()
            .AFTListAdd(JUNCTION.PressureParameterText(ParameterEnum.Pressure_Absolute, 2, 0, False), -1)
            .BindEnd()
            LoadFlag = LastFlagValue
            .AFTListSetSelectedItem(JUNCTION.PressureParameterText(ParameterEnum.Pressure_Absolute, 2, 0, False), True)
        End With

        If LoadFlag Then Exit Sub

        UpdateGraph()
    End Sub

    ''' <summary>
    ''' Loads the Y-axis unit list that matches the chosen pressure parameter. An unrecognized text
    ''' leaves CMB_YUnits as it was.
    ''' </summary>
    Private Sub CMB_SlurryPressureParameter_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_SlurryPressureParameter.SelectedIndexChanged
        Select Case JUNCTION.GetPressureTypeFromText(CMB_SlurryPressureParameter.Text)
            Case ParameterEnum.Head_Gradient
                Load_HeadGradient_Units(CMB_YUnits)
            Case ParameterEnum.Pressure_Gradient
                Load_PressureGradient_Units(CMB_YUnits)
            Case ParameterEnum.Pressure_Absolute
                Load_PressureAbsolute_Units(CMB_YUnits)
        End Select

        ' While LoadFlag is set, the unit list is still loaded, but the graph is not redrawn.
        If LoadFlag Then Exit Sub

        UpdateGraph()
    End Sub

    ''' <summary>
    ''' Loads the X-axis unit list for the chosen flow parameter. Reduced velocity gets inverse-time
    ''' units.
    ''' </summary>
    Private Sub CMB_SlurryFlowParameter_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_SlurryFlowParameter.SelectedIndexChanged
        Select Case JUNCTION.GetFlowTypeFromText(CMB_SlurryFlowParameter.Text)
            Case ParameterEnum.MassFlowRate
                Load_MassFlowRate_Units(CMB_XUnits)
            Case ParameterEnum.FlowVelocity
                Load_Velocity_Units(CMB_XUnits)
            Case ParameterEnum.VolumetricFlowrate
                Load_VolumetricFlowRate_Units(CMB_XUnits)
            Case ParameterEnum.ReducedVelocity
                Load_Time_Inverse_Units(CMB_XUnits)
        End Select

        If LoadFlag Then Exit Sub

        UpdateGraph()
    End Sub

#End Region

#Region "Graph Options"

    ''' <summary>
    ''' Checks the inner diameter when the box loses focus. A blank box is left alone.
    ''' </summary>
    Private Sub TXT_InnerDiameter_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_InnerDiameter.LostFocus
        If EXE_Mode Then On Error Resume Next
        Err.Clear()
        Dim CancelEdit As Boolean

        If String.IsNullOrWhiteSpace(TXT_InnerDiameter.Text) Then Exit Sub

        ' The call is asked to require a value greater than 0. CancelEdit is read back afterwards
        ' to learn whether the value failed.
        Call CheckParameterMagnitude(TXT_InnerDiameter, "Diameter", 0, MagnitudeValueTypeEnum.MUST_BE_GREATER_THAN, 0, MagnitudeValueTypeEnum.AND_THIS_VALUE, CancelEdit, False)
        If CancelEdit Then
            Dim SGL As Single
            With TXT_InnerDiameter
                ' On failure, text that is not a number is cleared. A number that fails the range
                ' check, such as "-3", is kept, and the box is refocused with all of its text
                ' selected so the user can retype it.
                If Not Single.TryParse(.Text, SGL) Then .Text = ""
                If .Enabled And .Visible Then .Focus()
                .Select(0, .Text.Length)
            End With
        End If
    End Sub

    ''' <summary>
    ''' When a catalog type is selected and its combo is enabled, clicking the box collapses the
    ''' selection to the start instead of selecting the text.
    ''' </summary>
    Private Sub TXT_InnerDiameter_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TXT_InnerDiameter.MouseUp
        If CMB_Type.SelectedIndex >= 0 And CMB_Type.Enabled Then TXT_InnerDiameter.Select(0, 0)
    End Sub

    ''' <summary>
    ''' A new diameter makes the plotted curve out of date, so the series is removed.
    ''' </summary>
    Private Sub TXT_InnerDiameter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_InnerDiameter.TextChanged
        GRA_Curve.Series.Clear()
    End Sub

    ''' <summary>
    ''' Applies the same rules to the graph diameter: blank is ignored, the value must be greater
    ''' than 0, and on failure text that is not a number is cleared and the box is refocused.
    ''' </summary>
    Private Sub TXT_GraphID_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_GraphID.LostFocus
        If EXE_Mode Then On Error Resume Next
        Err.Clear()
        Dim CancelEdit As Boolean

        If String.IsNullOrWhiteSpace(TXT_GraphID.Text) Then Exit Sub

        Call CheckParameterMagnitude(TXT_GraphID, "Diameter", 0, MagnitudeValueTypeEnum.MUST_BE_GREATER_THAN, 0, MagnitudeValueTypeEnum.AND_THIS_VALUE, CancelEdit, False)
        If CancelEdit Then
            Dim SGL As Single
            With TXT_GraphID
                If Not Single.TryParse(.Text, SGL) Then .Text = ""
                If .Enabled And .Visible Then .Focus()
                .Select(0, .Text.Length)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Collapses the selection in the same way, but this time tied to the graph's pipe type combo.
    ''' </summary>
    Private Sub TXT_GraphID_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TXT_GraphID.MouseUp
        If CMB_GraphPipeType.SelectedIndex >= 0 And CMB_GraphPipeType.Enabled Then TXT_GraphID.Select(0, 0)

    End Sub

    Private Sub TXT_GraphID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_GraphID.TextChanged
        GRA_Curve.Series.Clear()
    End Sub
#End Region

    ''' <summary>
    ''' Restores the last material, size and type into the given combos. If that fails, it falls
    ''' back to the default material, or to "(User Specified)". The caller's LoadFlag is put back at
    ''' the end on every path.
    ''' </summary>
    Private Sub SetLastMaterialData(ByVal LocalMaterial As AFTComboBox, ByVal LocalSize As AFTComboBox, ByVal LocalType As AFTComboBox)
        'Purpose: Set the last material, size and type returned by on the enddata form
        Dim ChangeFound As Boolean
        Dim LoadFlagValue As Boolean
        LoadFlagValue = LoadFlag
        ChangeFound = False

        ' Each level is tried only when the one before it was found: first material, then size
        ' within that material, then type within that size.
        If ParameterData.UseLastPipeAsDefault AndAlso Not EmptyString(ParameterData.LastMaterial) Then
            ' Material and size are set with LoadFlag raised, so their handlers run in load mode.
            LoadFlag = True
            If Change_ComboBox_ListIndex(LocalMaterial, ParameterData.LastMaterial, False, False, False) Then         'Last material available?
                If Change_ComboBox_ListIndex(LocalSize, ParameterData.LastSize, False, False, False) Then             'Last size available for this material?
                    LoadFlag = False ' Reset the LoadFlag because it is modified in the next line...
                    ' The type index is cleared first, so picking the previous type again is still
                    ' a change of index.
                    LocalType.SelectedIndex = -1
                    If Change_ComboBox_ListIndex(LocalType, ParameterData.LastType, False, False, False) Then   'Last type available for this size?
                        ChangeFound = True
                    End If
                End If

            End If
        End If

        'Put back the flag value
        If Not ChangeFound Then
            ' The fallback runs with LoadFlag cleared, so the handlers for the default material
            ' and size run fully.
            LoadFlag = False
            If Not EmptyString(ParameterData.DefaultMaterial) Then
                If Change_ComboBox_ListIndex(LocalMaterial, ParameterData.DefaultMaterial, False, False, False) Then      'Go back to the default material because last material is unavailable 
                    ' Only the "Steel - ANSI" default also gets a fixed default size.
                    If ParameterData.DefaultMaterial = "Steel - ANSI" Then Change_ComboBox_ListIndex(LocalSize, "1 inch", False, False, False) 'Set default size
                End If
            Else
                Change_ComboBox_ListIndex(LocalMaterial, "(User Specified)", False, False, False) 'Go back to (User Specified)
            End If
        End If
        LoadFlag = LoadFlagValue
    End Sub
    ''' <summary>
    ''' Switches the pipe inputs between a typed diameter for "(User Specified)" and catalog sizes
    ''' for any other material.
    ''' </summary>
    Private Sub CMB_Material_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Material.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next

        Dim Material As Integer

        Dim Units As String
        Dim ValidChange As Boolean
        ' With no selected item, for example while the list is being rebuilt, the handler does
        ' nothing.
        If CMB_Material.SelectedItem Is Nothing Then Exit Sub

        ' For a user-specified material, the size and type lists are emptied and disabled, and the
        ' diameter box is enabled and cleared.
        If CMB_Material.Text = "(User Specified)" Then
            With CMB_Size
                .BindStart()
                .BindEnd()
                .Enabled = False
            End With

            With CMB_Type
                .BindStart()
                .BindEnd()
                .Enabled = False
            End With

            LBL_Size.Enabled = False
            LBL_Type.Enabled = False

            EnableTextBox(TXT_InnerDiameter, True, False, False)
            TXT_InnerDiameter.Text = ""

            ' The current units text is saved before the units list is reloaded, and reselected
            ' afterwards if it is still in the new list.
            Units = CMB_InnerDiameterUnits.Text
            Load_Diameter_Units(CMB_InnerDiameterUnits)

            ValidChange = Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, Units, False, False, False)

        Else
            Dim EmptyListFlag As Integer
            Material = CMB_Material.SelectedItem.value
            LBL_Size.Enabled = True
            CMB_Size.Enabled = True
            ' For a catalog material, size is enabled but type is not. The diameter text and its
            ' units list are emptied.
            LBL_Type.Enabled = False
            CMB_Type.Enabled = False

            TXT_InnerDiameter.Text = ""
            CMB_InnerDiameterUnits.BindStart()
            CMB_InnerDiameterUnits.BindEnd()

            ' Fills the size list for the selected material. Then the first size is selected and
            ' the type handler is run directly if the type list has entries.
            Load_User_PipeSizes(CMB_Material, CMB_Size)

            ' EmptyListFlag becomes -1 when either the size list or the type list is empty. In that case the
            ' material falls back to the user-specified entry.
            EmptyListFlag = 0
            If CMB_Size.AFTList.Count > 0 Then
                CMB_Size.SelectedItem = CMB_Size.AFTList(0)
            Else
                EmptyListFlag = -1
            End If

            If CMB_Type.AFTList.Count > 0 Then
                CMB_Type_SelectedIndexChanged(CMB_Type, New EventArgs())
            Else
                EmptyListFlag = -1
            End If

            ' If a list was empty, the material is set to "(User Specified)". If that change
            ' raises SelectedIndexChanged, this handler runs again and takes the user-specified
            ' branch.
            If EmptyListFlag = -1 Then
                Change_ComboBox_ListIndex(CMB_Material, "(User Specified)", False, False, False)
            End If

        End If

    End Sub

End Class
'Variable Dictionary (alphabetically)
' CMB_GraphPipeType - Type of pipe
