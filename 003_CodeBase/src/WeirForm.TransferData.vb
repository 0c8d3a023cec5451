Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class WeirForm
    Inherits System.Windows.Forms.Form
    Implements JUNCTION.iCommonJunctionForm, JUNCTION.iCommonJunctionTransientform, JUNCTION.iOverrideCustomJctEditForm

    ''' <summary>
    ''' Takes the values of the form's controls into FormJctObj, the reverse of Load_WeirData.
    ''' ChangeTag is handed to the common junction data, as JetPumpForm does.
    ''' </summary>
    Private Sub Transfer_Weir_Data(ByVal ChangeTag As Boolean)
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim Row As Integer
        Dim Grid As C1FlexGridClassic
        Dim EventParameter As AFTComboBox
        Dim EventOperator As AFTComboBox
        Dim EventValue As TextBox
        Dim EventValueUnits As AFTComboBox
        Dim EventFirstLocation As AFTComboBox
        Dim EventFirstObject As AFTComboBox
        Dim EventSecondLocation As AFTComboBox
        Dim EventSecondObject As AFTComboBox

        XferCommonJctData(Me, ChangeTag)

        With FormJctObj.JWeir
            .WeirType = CMB_WeirType.AFTListSelectedValue
            .NumContractions = CMB_NumContractions.AFTListSelectedValue
            .SurfacePressure = CSingle(TXT_SurfacePressure.Text, False, False)
            .SurfacePressureUnits = CMB_SurfacePressureUnits.Text
            .NotchElevation = CSingle(TXT_NotchElevation.Text, False, False)
            .NotchElevationUnits = CMB_NotchElevation.Text
            .NotchWidth = CSingle(TXT_NotchWidth.Text, False, False)
            .NotchWidthUnits = CMB_NotchWidthUnits.Text
            .ChannelWidth = CSingle(TXT_ChannelWidth.Text, False, False)
            .ChannelWidthUnits = CMB_ChannelWidthUnits.Text
            .UpstreamBottomElevation = CSingle(TXT_UpstreamBottomElevation.Text, False, False)
            .UpstreamBottomElevationUnits = CMB_UpstreamBottomElevation.Text
            .UpstreamWeirHeight = CSingle(TXT_UpstreamWeirHeight.Text, False, False)
            .UpstreamWeirHeightUnits = CMB_UpstreamWeirHeightUnits.Text
            .DownstreamBottomElevation = CSingle(TXT_DownstreamBottomElevation.Text, False, False)
            .DownstreamBottomElevationUnits = CMB_DownstreamBottomElevation.Text

            ' 0 is the constant area of the text box, 1 the height/area table of the grid.
            .UseUpstreamAreaData = If(OPT_UpstreamArea_Variable.Checked, 1, 0)
            .UpstreamAreaUnits = CMB_UpstreamAreaUnits.Text
            .UpstreamArea = CSingle(TXT_UpstreamArea.Text, False, False)
            TransferAreaData(.UpstreamAreaData, GRD_UpstreamArea)

            ' -1 is an infinite downstream area, which has no value.
            If OPT_DownstreamArea_Infinite.Checked Then
                .UseDownstreamAreaData = -1
            Else
                .UseDownstreamAreaData = If(OPT_DownstreamArea_Variable.Checked, 1, 0)
            End If
            .DownstreamAreaUnits = CMB_DownstreamAreaUnits.Text
            .DownstreamArea = CSingle(TXT_DownstreamArea.Text, False, False)
            TransferAreaData(.DownstreamAreaData, GRD_DownstreamArea)

            ' A checked reference pressure is -1, the value Load_WeirData reads the height for.
            .UseReferencePressure = If(CHK_ReferencePressure.CheckState = CheckState.Checked, -1, 0)
            .ReferenceLiquidUpHeight = CSingle(TXT_ReferencePressure.Text, False, False)
            .ReferenceLiquidUpHeightUnits = CMB_ReferencePressureUnits.Text

            ' The transient tables: the rows whose time and value both are numbers, in the units
            ' of the header row.
            For I = 0 To 1
                Grid = If(I = 0, GRD_TransientData_FirstTransient, GRD_TransientData_SecondTransient)
                .ClearAllTransientData(I, False)
                For Row = 1 To Grid.Rows - 1
                    If IsNumeric(Grid.TextMatrix(Row, 1)) AndAlso IsNumeric(Grid.TextMatrix(Row, 2)) Then
                        .AddTransientData(I, CSingle(Grid.TextMatrix(Row, 1), False, False), CSingle(Grid.TextMatrix(Row, 2), False, False))
                    End If
                Next Row
                .TransientData(I).XUnits = Grid.TextMatrix(0, 1)
                .TransientData(I).YUnits(1) = Grid.TextMatrix(0, 2)
            Next I
            .RepeatTransient(0) = CHK_RepeatTransient_FirstTransient.CheckState = CheckState.Checked
            .RepeatTransient(1) = CHK_RepeatTransient_SecondTransient.CheckState = CheckState.Checked

            .PctDependentValues = If(OPT_AbsoluteTransient_Relative.Checked, 1, 0)
            If OPT_StartTransient_Single.Checked Then
                .AbsoluteTime = 1
            ElseIf OPT_StartTransient_DualCyclic.Checked Then
                .AbsoluteTime = 2
            ElseIf OPT_StartTransient_DualSequential.Checked Then
                .AbsoluteTime = 3
            Else
                .AbsoluteTime = 0
            End If

            ' The events: the first is used from start mode 1 up, the second by the dual modes;
            ' an unused event is stored as -1.
            For I = 0 To 1
                If I = 0 Then
                    EventParameter = CMB_EventParameter_FirstEvent : EventOperator = CMB_EventOperator_FirstEvent
                    EventValue = TXT_EventValue_FirstEvent : EventValueUnits = CMB_EventValueUnits_FirstEvent
                    EventFirstLocation = CMB_EventFirstLocation_FirstEvent : EventFirstObject = CMB_EventFirstObject_FirstEvent
                    EventSecondLocation = CMB_EventSecondLocation_FirstEvent : EventSecondObject = CMB_EventSecondObject_FirstEvent
                Else
                    EventParameter = CMB_EventParameter_SecondEvent : EventOperator = CMB_EventOperator_SecondEvent
                    EventValue = TXT_EventValue_SecondEvent : EventValueUnits = CMB_EventValueUnits_SecondEvent
                    EventFirstLocation = CMB_EventFirstLocation_SecondEvent : EventFirstObject = CMB_EventFirstObject_SecondEvent
                    EventSecondLocation = CMB_EventSecondLocation_SecondEvent : EventSecondObject = CMB_EventSecondObject_SecondEvent
                End If
                If .AbsoluteTime > I AndAlso EventParameter.SelectedIndex >= 0 Then
                    .EventParameter(I) = EventParameter.AFTListSelectedValue
                    .EventOperator(I) = If(EventOperator.SelectedIndex >= 0, EventOperator.AFTListSelectedValue, -1)
                    .EventValue(I) = CSingle(EventValue.Text, False, False)
                    .EventValueUnits(I) = EventValueUnits.Text
                    .EventFirstLocation(I) = If(EventFirstLocation.SelectedIndex >= 0, EventFirstLocation.AFTListSelectedValue, -1)
                    .EventFirstObject(I) = If(EventFirstObject.SelectedIndex >= 0, EventFirstObject.AFTListSelectedValue, -1)
                    .EventSecondLocation(I) = If(EventSecondLocation.SelectedIndex >= 0, EventSecondLocation.AFTListSelectedValue, -1)
                    .EventSecondObject(I) = If(EventSecondObject.SelectedIndex >= 0, EventSecondObject.AFTListSelectedValue, -1)
                Else
                    .EventParameter(I) = -1
                End If
            Next I
        End With

        ' A custom junction whose weir data no longer match the custom data is no longer custom.
        If Not EmptyString(FormJctObj.CustomName) AndAlso Not String.IsNullOrEmpty(OriginalCustomData) Then
            If FormJctObj.JWeir.BuildJctTypeData(True) <> OriginalCustomData Then FormJctObj.CustomName = "None"
        End If
    End Sub

    ''' <summary>Reads an area grid into its table: heights in the weir height units, areas in the grid's area units.</summary>
    Private Sub TransferAreaData(ByVal AreaData As CRawDataSet, ByVal Grid As C1FlexGridClassic)
        With AreaData
            .ResetNumYGroups(1)
            .XUnits = Grid.TextMatrix(0, 1)
            .YUnits(1) = Grid.TextMatrix(0, 2)
            .TransferDataFromGrid(Grid, 1, 1, 1, 0)
        End With
    End Sub

    ''' <summary>
    ''' Sets up an area grid: row 0 holds the units, the upstream weir height units for the height
    ''' column and AreaUnits for the area column; column 0 numbers the rows.
    ''' </summary>
    Private Sub LoadAreaGridHeaders(ByVal Grid As C1FlexGridClassic, ByVal AreaUnits As String)
        SetupDataGrid(Grid)
        Grid.TextMatrix(0, 1) = CMB_UpstreamWeirHeightUnits.Text
        Grid.TextMatrix(0, 2) = AreaUnits
    End Sub

    ''' <summary>
    ''' Sets up both transient grids: row 0 holds the preferred time units and the units of the
    ''' surface pressure, or "Percent" for values relative to the steady state.
    ''' </summary>
    Private Sub LoadTransientGridHeaders()
        For Each Grid As C1FlexGridClassic In {GRD_TransientData_FirstTransient, GRD_TransientData_SecondTransient}
            SetupDataGrid(Grid)
            Grid.TextMatrix(0, 1) = ParameterData.PreferredUnits(ParameterEnum.TimeLarge)
            Grid.TextMatrix(0, 2) = If(OPT_AbsoluteTransient_Relative.Checked, "Percent", CMB_SurfacePressureUnits.Text)
        Next
    End Sub

    ''' <summary>Two data columns after the row-number column, one header row; rows are numbered.</summary>
    Private Sub SetupDataGrid(ByVal Grid As C1FlexGridClassic)
        Dim Row As Integer
        With Grid
            If .Cols <> 3 Then .Cols = 3
            If .Rows < 2 Then .Rows = 2
            .FixedRows = 1
            .FixedCols = 1
            .Editable = EditableSettings.flexEDKbdMouse
            For Row = 1 To .Rows - 1
                .TextMatrix(Row, 0) = CStr(Row)
            Next Row
        End With
    End Sub

End Class

''' <summary>The weir types as the weir editor names them; their values are those of WeirTypeEnum.</summary>
Friend Module WEIRC
    Friend Enum WeirTypes As Integer
        RECT = WeirTypeEnum.RectangularSharp
        VTRI = WeirTypeEnum.VNotchSharp
        SUPPRESSED_RECT = WeirTypeEnum.Cipolletti
    End Enum
End Module
